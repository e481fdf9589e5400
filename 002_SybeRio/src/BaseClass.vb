' Gathers reflection and XML helpers, a serializable color value, a base type for regions of
' interest, and fixed sets of measurement test points. ReflectionFunctions scans loaded assemblies
' for types by base class or by name. It filters those assemblies through a module-wide ignore
' list whose behavior two module flags switch. ReadXML rebuilds an object from an XML document by
' matching child elements to properties, recursing through fillGenericList and fillGenericArray
' for collections. RegionOfInterest leaves geometry, color and drawing to subclasses while keeping
' location, units, labels and pens, and passes pixel and sum work to ROIs_method. TestPoints
' subclasses compute positions in millimeters from a measurement's center and size, then turn them
' into square regions whose colors can be listed or averaged.
Option Strict On
Option Explicit On

Imports SybeRio.RegionOfInterest
Imports Xceed.Chart.Core
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Reflection
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.Serialization
Imports SybeRio.RadiantEnumerations


#Region "ReflectionFunctions"

''' <summary>
''' Module-level fields hold the ignore list and the mode flags, so every caller in the process
''' shares one setting, and changing IgnoreCustomDLLNamesListOnly changes the result of each
''' type-list scan below.
''' </summary>
Public Module ReflectionFunctions
    ''' <summary>
    ''' Pairs a base type with a list of child types; mClassLists holds instances of it.
    ''' </summary>
    Private Class RZtypeList
        Public Sub New()
        End Sub
        Public Property BaseClassType As Type
        Public Property ChildList As List(Of Type)
    End Class
    Friend Enum ColorFormat
        NamedColor
        ARGBColor
    End Enum
    ''' <summary>
    ''' These flags limit a reflection lookup to members declared on the type itself, public and
    ''' non-public instance members alike, so inherited members are not returned when they are
    ''' passed.
    ''' </summary>
    Public Const c_bf As BindingFlags = BindingFlags.DeclaredOnly Or BindingFlags.[Instance] Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.CreateInstance
    ''' <summary>
    ''' Starts empty; DLLNamesToIgnore appends it after the fixed names, or returns it alone when
    ''' IgnoreCustomDLLNamesListOnly is True.
    ''' </summary>
    Private _CustomDLLNamesToIgnore As New List(Of String)
    Private _IgnoreCustomDLLNamesListOnly As Boolean = False
    Private _IgnoreAllButCustomDLLNamesList As Boolean = False
    ''' <summary>
    ''' Builds the list through ListOfTypeToListOfListItems and copies it into an array of the same
    ''' length; an empty type list gives a zero-length array because the upper bound is -1.
    ''' </summary>
    Public Function ListOfTypeToArrayOfListItems(TypeList As List(Of Type)) As ListItem()
        Dim myListOfListItems As List(Of ListItem) = ReflectionFunctions.ListOfTypeToListOfListItems(TypeList)
        Dim myListItemArray(myListOfListItems.Count - 1) As ListItem
        For i As Integer = 0 To myListOfListItems.Count - 1
            myListItemArray(i) = myListOfListItems(i)
        Next
        Return myListItemArray

    End Function
    Public Function ListOfTypeToListOfListItems(TypeList As List(Of Type)) As List(Of ListItem)
        Dim myReturnList As New List(Of ListItem)
        ' Each item uses the type's simple Name for both constructor arguments, so two types with
        ' the same name in different namespaces produce identical items.
        For i = 0 To TypeList.Count - 1
            myReturnList.Add(New ListItem(TypeList(i).Name, TypeList(i).Name))
        Next
        Return myReturnList
    End Function

    ''' <summary>
    ''' Returns each type from the scanned assemblies that derives, directly or through other
    ''' classes, from BaseClassType, leaving out the types listed in InheritedTypesToIgnore.
    ''' IsSubclassOf is False for BaseClassType itself, so the base never appears in the result.
    ''' </summary>
    Public Function GetTypeListofChildren(BaseClassType As Type, InheritedTypesToIgnore As List(Of Type)) As List(Of Type)

        'ignore all previously listed classes entered in InheritedTypesToIgnore
        Dim myReturnList As List(Of Type) = New List(Of Type)
        ' The scan first uses the combined ignore list; when IgnoreCustomDLLNamesListOnly is set,
        ' the scan runs again with CustomDLLNamesToIgnore and its result replaces the first one.
        Dim TypesFromLoadedModules As List(Of Type) = GetTypeListFromLoadedModules(DLLNamesToIgnore)

        If IgnoreCustomDLLNamesListOnly Then
            TypesFromLoadedModules = GetTypeListFromLoadedModules(CustomDLLNamesToIgnore)
        End If

        ' Exclusion compares exact Type objects, so a type listed in InheritedTypesToIgnore is
        ' dropped but its own subclasses are still returned.
        For Each myType As Type In TypesFromLoadedModules
            If InheritedTypesToIgnore.Contains(myType) = False Then
                If myType.IsSubclassOf(BaseClassType) Then
                    myReturnList.Add(myType)
                End If
            End If
        Next
        Return myReturnList

    End Function

    ''' <summary>
    ''' Works like GetTypeListofChildren without an exclusion list: each scanned type that is a
    ''' strict subclass of BaseClassType is returned, in the order the scan produced them.
    ''' </summary>
    Public Function GetTypeListofAllChildren(BaseClassType As Type) As List(Of Type)

        Dim myReturnList As List(Of Type) = New List(Of Type)
        Dim TypesFromLoadedModules As List(Of Type) = GetTypeListFromLoadedModules(DLLNamesToIgnore)

        If IgnoreCustomDLLNamesListOnly Then
            TypesFromLoadedModules = GetTypeListFromLoadedModules(CustomDLLNamesToIgnore)
        End If


        For Each myType As Type In TypesFromLoadedModules
            If myType.IsSubclassOf(BaseClassType) Then
                myReturnList.Add(myType)
            End If
        Next
        Return myReturnList

    End Function

    ''' <summary>
    ''' With IgnoreCustomDLLNamesListOnly False the result is a new list of the fixed names followed
    ''' by the custom ones, so callers may change it freely. With the flag True the stored custom
    ''' list instance itself is returned, and changing it alters the module state.
    ''' </summary>
    Public Function DLLNamesToIgnore() As List(Of String)
        'these are names of auto-generated DLLs used by the Measurement Studio that contain many of the type in the default LoadedModules
        'these modules are not used to generate MySections or OptionNodes
        If IgnoreCustomDLLNamesListOnly Then
            Return _CustomDLLNamesToIgnore
        End If
        Dim myNamesToIgnore As New List(Of String)(New String() {"i", "o", "h", "l", "s", "p", "v", "e", "y", "x", "Chart", "Xceed", "System", "ExceptionClasses"})
        myNamesToIgnore.AddRange(_CustomDLLNamesToIgnore)
        Return myNamesToIgnore
    End Function

    ''' <summary>
    ''' The setter stores the reference, so a list passed in stays shared with the caller. If it is
    ''' set to Nothing, AddRange in DLLNamesToIgnore throws ArgumentNullException.
    ''' </summary>
    Public Property CustomDLLNamesToIgnore As List(Of String)
        Get
            Return _CustomDLLNamesToIgnore
        End Get
        Set(value As List(Of String))
            _CustomDLLNamesToIgnore = value
        End Set
    End Property

    ''' <summary>
    ''' When True, all four type-list scans use CustomDLLNamesToIgnore in place of the combined
    ''' list, including the overloads that receive their own ignore list.
    ''' </summary>
    Public Property IgnoreCustomDLLNamesListOnly As Boolean
        Get
            Return _IgnoreCustomDLLNamesListOnly
        End Get
        Set(value As Boolean)
            _IgnoreCustomDLLNamesListOnly = value
        End Set
    End Property

    Public Property IgnoreAllButCustomDLLNamesList As Boolean
        Get
            Return _IgnoreAllButCustomDLLNamesList
        End Get
        Set(value As Boolean)
            _IgnoreAllButCustomDLLNamesList = value
        End Set
    End Property

    ''' <summary>
    ''' Same as the two-argument overload, but the caller supplies the ignore list; inside this body
    ''' the parameter hides the module's DLLNamesToIgnore function. IgnoreCustomDLLNamesListOnly
    ''' still overrides the supplied list.
    ''' </summary>
    Public Function GetTypeListofChildren(BaseClassType As Type, InheritedTypesToIgnore As List(Of Type), ByVal DLLnamesToIgnore As List(Of String)) As List(Of Type)
        'ignore all previously listed classes entered in InheritedTypesToIgnore
        Dim myReturnList As List(Of Type) = New List(Of Type)
        Dim TypesFromLoadedModules As List(Of Type) = GetTypeListFromLoadedModules(DLLnamesToIgnore)
        If IgnoreCustomDLLNamesListOnly Then
            TypesFromLoadedModules = GetTypeListFromLoadedModules(CustomDLLNamesToIgnore)
        End If


        For Each myType As Type In TypesFromLoadedModules
            If InheritedTypesToIgnore.Contains(myType) = False Then
                If myType.IsSubclassOf(BaseClassType) Then
                    myReturnList.Add(myType)
                End If
            End If
        Next
        Return myReturnList

    End Function

    ''' <summary>
    ''' Caller-supplied ignore list version of GetTypeListofAllChildren; the module flag can still
    ''' replace that list with CustomDLLNamesToIgnore.
    ''' </summary>
    Public Function GetTypeListofAllChildren(BaseClassType As Type, ByVal DLLnamesToIgnore As List(Of String)) As List(Of Type)

        Dim myReturnList As List(Of Type) = New List(Of Type)
        Dim TypesFromLoadedModules As List(Of Type) = GetTypeListFromLoadedModules(DLLnamesToIgnore)

        If IgnoreCustomDLLNamesListOnly Then
            TypesFromLoadedModules = GetTypeListFromLoadedModules(CustomDLLNamesToIgnore)
        End If

        For Each myType As Type In TypesFromLoadedModules
            If myType.IsSubclassOf(BaseClassType) Then
                myReturnList.Add(myType)
            End If
        Next
        Return myReturnList

    End Function

    ''' <summary>
    ''' Searches the assemblies of the current AppDomain in the order GetAssemblies lists them, and
    ''' returns the first type whose name matches. Assembly.GetType needs a namespace-qualified
    ''' name, and an assembly not yet loaded is not searched. Returns Nothing when no assembly has
    ''' the type.
    ''' </summary>
    Public Function GetTypeByStringName(ByVal stringNameOfType As String) As Type
        'This function will usually be called by a subclass.
        'Therefore, in order for this to work correctly you must 
        'preload any custom modules that are not loaded by default.
        Dim myDLL As String = Nothing
        For Each obj As Assembly In AppDomain.CurrentDomain.GetAssemblies
            Dim BaseType As Type = obj.GetType(stringNameOfType)
            If BaseType IsNot Nothing Then
                Return BaseType
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' With IgnoreAllButCustomDLLNamesList True, only assemblies whose simple name contains one
    ''' of the listed names are searched. Otherwise assemblies whose simple name contains any of
    ''' the listed names are skipped. In the first mode an empty name list returns Nothing
    ''' without searching.
    ''' </summary>
    Public Function GetTypeByStringName(ByVal stringNameOfType As String, ByVal DLLnamesToIgnore As List(Of String), IgnoreAllButCustomDLLNamesList As Boolean) As Type
        'This function will usually be called by a subclass.
        'Therefore, in order for this to work correctly you must 
        'preload any custom modules that are not loaded by default.
        Dim myDLL As String = Nothing
        ' In this mode the outer loop runs over the names, so with names "A" and "B" every
        ' assembly is tried for "A" before any is tried for "B", and the first type found wins.
        If IgnoreAllButCustomDLLNamesList Then
            For Each DLLName As String In DLLnamesToIgnore
                For Each obj As Assembly In AppDomain.CurrentDomain.GetAssemblies
                    ' The name compared below is cut from the assembly's full name, read from the
                    ' file at obj.Location: the text is split with SeparateString at vbComma and
                    ' then at vbEqualChar, and the last piece of the first part is kept.
                    myDLL = SeparateString(SeparateString(System.Reflection.AssemblyName.GetAssemblyName(obj.Location).FullName, vbComma).First, vbEqualChar).Last
                    ' String.Contains is a case-sensitive substring test, so a short entry matches
                    ' every assembly whose name includes it anywhere.
                    If myDLL.Contains(DLLName) Then
                        Dim BaseType As Type = obj.GetType(stringNameOfType)
                        If BaseType IsNot Nothing Then
                            Return BaseType
                        End If
                    End If
                Next


            Next
        Else
            For Each obj As Assembly In AppDomain.CurrentDomain.GetAssemblies
                myDLL = SeparateString(SeparateString(System.Reflection.AssemblyName.GetAssemblyName(obj.Location).FullName, vbComma).First, vbEqualChar).Last

                ' An assembly is searched only if no ignore entry is a substring of its name, so
                ' an empty ignore list searches every assembly.
                If DLLnamesToIgnore.Any(Function(DLLName) myDLL.Contains(DLLName)) = False Then
                    Dim BaseType As Type = obj.GetType(stringNameOfType)
                    If BaseType IsNot Nothing Then
                        Return BaseType
                    End If
                End If
            Next
        End If


        Return Nothing

    End Function
    ''' <summary>
    ''' Reads the linker timestamp of a PE file. The 32-bit value at offset 60 of the DOS header
    ''' gives the position of the PE signature, and the timestamp lies 8 bytes after that position,
    ''' as seconds from the Unix epoch.
    ''' </summary>
    Private Function RetrieveLinkerTimestamp(ByVal filePath As String) As DateTime

        Const PEHeaderOffset As Integer = 60, LinkerTimestampOffset As Integer = 8
        Dim myBuffer(1023) As Byte
        Dim myReturnDate As DateTime

        Using fileStream As New FileStream(filePath, FileMode.Open, FileAccess.Read)
            ' Only the first 1000 bytes are read, so headerPos plus 12 must stay inside the
            ' 1024-byte buffer or BitConverter throws. The DateTime built here has Unspecified
            ' kind, although the count is taken from the UTC epoch.
            Dim myStream = fileStream.Read(myBuffer, 0, 1000)
            Dim headerPos As Integer = BitConverter.ToInt32(myBuffer, PEHeaderOffset)
            Dim secondsSince1970 As Integer = BitConverter.ToInt32(myBuffer, headerPos + LinkerTimestampOffset)
            myReturnDate = New DateTime(1970, 1, 1, 0, 0, 0).AddSeconds(secondsSince1970)
        End Using
        Return myReturnDate

    End Function
    ''' <summary>
    ''' Selects the properties ReadXML may set: those ChildClassType reports minus those its base
    ''' type reports. Of these it keeps the ones with no custom attributes, and the ones whose first
    ''' attribute from GetCustomAttributes is not a DescriptionAttribute. For example, a property
    ''' carrying only a Description attribute is left out.
    ''' </summary>
    Private Function GetChildPropertyListForXML(ChildClassType As Type) As List(Of PropertyInfo)
        Dim myReturnList As New List(Of PropertyInfo)
        Dim myAncestorsList As New List(Of PropertyInfo)
        Dim myChildList As List(Of PropertyInfo) = ChildClassType.GetProperties.ToList
        Dim myAttributes As Object()

        If ChildClassType.BaseType IsNot Nothing Then
            myAncestorsList = ChildClassType.BaseType.GetProperties.ToList
        End If


        'remove ancestor properties
        myChildList = CollectionClass.RemoveEnumerableElements(myChildList, myAncestorsList)

        For i As Integer = 0 To myChildList.Count - 1
            ' GetProperties yields only PropertyInfo objects, so this test and the casts below
            ' always succeed.
            If myChildList(i).MemberType = MemberTypes.Property Then


                myAttributes = CType(myChildList(i), PropertyInfo).GetCustomAttributes(False)


                If myAttributes.Count = 0 Then
                    myReturnList.Add(CType(myChildList(i), PropertyInfo))
                Else
                    Dim MyDescription As DescriptionAttribute = TryCast(myAttributes(0), DescriptionAttribute)


                    If MyDescription Is Nothing Then
                        myReturnList.Add(CType(myChildList(i), PropertyInfo))
                    End If
                End If


            End If
        Next

        Return myReturnList
    End Function

    ''' <summary>
    ''' Resolves ChildClassName with the one-argument GetTypeByStringName, so the name must be
    ''' namespace-qualified. Activator.CreateInstance needs a public parameterless constructor, and
    ''' an unresolved name passes Nothing, which CreateInstance rejects with ArgumentNullException.
    ''' </summary>
    Public Function GetChildInstanceByClassName(Of T)(ChildClassName As String) As T

        Dim myClassType As Type = ReflectionFunctions.GetTypeByStringName(ChildClassName)
        Dim myReturnObject As Object = Activator.CreateInstance(myClassType)
        Return CType(myReturnObject, T)

    End Function

    Private mSaveReflectionClassLists As Boolean = False
    Private mClassLists As New List(Of RZtypeList)

    Public Property SaveReflectionClassLists As Boolean
        Get
            Return mSaveReflectionClassLists
        End Get
        Set(value As Boolean)
            mSaveReflectionClassLists = value
        End Set
    End Property
    ''' <summary>
    ''' Loads the reader's current node into a fresh XmlDocument and passes it to the document
    ''' overload, so each item that fillGenericList or fillGenericArray hands over is parsed as its
    ''' own document. ReadNode moves the reader past that node.
    ''' </summary>
    Public Function ReadXML(Of T)(reader As XmlReader) As T

        Dim myNode As Xml.XmlNode
        Dim myDoc As New Xml.XmlDocument()
        myNode = myDoc.ReadNode(reader)
        myDoc.AppendChild(myNode)

        Return ReadXML(Of T)(myDoc)

    End Function
    ''' <summary>
    ''' Rebuilds an object of type T from a document whose third child node supplies, through its
    ''' Value, the type name to look up. Each child element of that node is matched by name to a
    ''' property of the named type. Elements that match no property from GetChildPropertyListForXML
    ''' are skipped. With ReadAttribute True nothing is parsed, and the default of T is returned.
    ''' </summary>
    Public Function ReadXML(Of T)(RootXmlDoc As XmlDocument, Optional ReadAttribute As Boolean = False) As T

        Dim myTypeName As String = CStr(RootXmlDoc.ChildNodes(2).Value)
        Dim myType As Type = GetTypeByStringName(myTypeName)
        Dim myChildPropertyInfoList As List(Of PropertyInfo) = GetChildPropertyListForXML(myType)
        ' SelectSingleNode with a bare name matches only a ChildProperties element directly under
        ' the document, so without one these two lines throw. Attribute text that is not an
        ' integer fails in CType.
        Dim myELineIndex As Integer = CType(RootXmlDoc.SelectSingleNode("ChildProperties").Attributes(0).Value, Integer)
        Dim myResultsIndex As Integer = CType(RootXmlDoc.SelectSingleNode("ChildProperties").Attributes(1).Value, Integer)
        ' T needs a public parameterless constructor. The created instance must also be of the
        ' named type or derived from it, because SetValue below uses that type's PropertyInfo on
        ' it.
        Dim myReturnObject As T = Activator.CreateInstance(Of T)()
        Dim myMinorRepairObject As Object = Nothing
        Dim myMethod As MethodInfo = Nothing
        Dim myGenericMethod As MethodInfo = Nothing
        Dim myUnderlyingType As Type = Nothing
        Dim myObject As Object = Nothing
        Dim myGenericType As Type = Nothing
        Dim myEnumType As Type = Nothing
        Dim myDefaultValueString As String = Nothing
        Dim myTypeValue As Object = Nothing
        Dim myTypeTC As TypeConverter = Nothing
        Dim myTypeObject As Type = Nothing



        If ReadAttribute = False Then
            With RootXmlDoc.ChildNodes(2)

                For i As Integer = 0 To .ChildNodes.Count - 1
                    If myChildPropertyInfoList.Contains(myType.GetProperty(.ChildNodes(i).Name)) Then

                        ' The attribute layout decides how an element is read. With no attributes,
                        ' the text is converted using the property's own type name. Otherwise the
                        ' third attribute tags collections and enums, the first names a type, and
                        ' the second holds a value.
                        Select Case .ChildNodes(i).Attributes.Count
                            Case Is > 0
                                ' "Array" and "List" are compared case-sensitively here, while
                                ' "enum" further down is lowercased before the comparison.
                                If .ChildNodes(i).Attributes.Count > 2 AndAlso (.ChildNodes(i).Attributes.Item(2).Value = "Array" OrElse .ChildNodes(i).Attributes.Item(2).Value = "List") Then
                                    If .ChildNodes(i).Attributes.Item(2).Value = "List" Then

                                        myUnderlyingType = myType.GetProperty(.ChildNodes(i).Name).PropertyType.UnderlyingSystemType
                                        ' The helper is found by its name string, so renaming
                                        ' fillGenericList or fillGenericArray breaks this lookup
                                        ' without a compile error. Module members are Shared,
                                        ' which the Static flag matches.
                                        myGenericMethod = GetType(ReflectionFunctions).GetMethod("fillGenericList", (BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.[Public]))
                                        ' The item type is the property's first generic argument;
                                        ' for example, a List(Of ROILabel) property calls
                                        ' fillGenericList(Of ROILabel) with this element.
                                        myMethod = myGenericMethod.MakeGenericMethod(myUnderlyingType.GetGenericArguments.First)
                                        myObject = DirectCast(myMethod.Invoke(Nothing, New Object() {.ChildNodes(i)}), IEnumerable)
                                        ' The new list replaces whatever value the property had
                                        ' after T's constructor ran.
                                        myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, myObject, Nothing)


                                    Else


                                        myUnderlyingType = myType.GetProperty(.ChildNodes(i).Name).PropertyType.UnderlyingSystemType
                                        myGenericMethod = GetType(ReflectionFunctions).GetMethod("fillGenericArray", (BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.[Public]))
                                        ' For an array property the item type comes from
                                        ' GetElementType, and the returned T() is passed through
                                        ' Convert.ChangeType to the property type before it is
                                        ' assigned.
                                        myMethod = myGenericMethod.MakeGenericMethod(myUnderlyingType.GetElementType)
                                        myObject = DirectCast(myMethod.Invoke(Nothing, New Object() {.ChildNodes(i)}), IEnumerable)
                                        myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, Convert.ChangeType(myObject, myUnderlyingType), Nothing)


                                    End If

                                ElseIf myChildPropertyInfoList.Contains(myType.GetProperty(.ChildNodes(i).Name)) AndAlso FunctionsCS.IsKnownType(myType.GetProperty(.ChildNodes(i).Name).PropertyType) Then

                                    ' This branch reads a fourth attribute, lowercased; a tag
                                    ' other than "array" or "list" leaves myObject as an earlier
                                    ' element set it.
                                    Select Case .ChildNodes(i).Attributes.Item(3).Value.ToLower
                                        Case "array"
                                            myObject = DirectCast(Activator.CreateInstance(DirectCast(Activator.CreateInstance(myType.GetProperty(.ChildNodes(i).Name).PropertyType), Type), myType.GetProperty(.ChildNodes(i).Name).PropertyType, myType.GetProperty(.ChildNodes(i).Name).PropertyType.GetElementType), System.[Object])

                                        Case "list"
                                            myObject = DirectCast(Activator.CreateInstance(DirectCast(Activator.CreateInstance(myType.GetProperty(.ChildNodes(i).Name).PropertyType), Type), myType.GetProperty(.ChildNodes(i).Name).PropertyType, myType.GetProperty(.ChildNodes(i).Name).PropertyType.GetElementType), System.[Object])
                                    End Select

                                    myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, myObject, Nothing)
                                ElseIf myChildPropertyInfoList.Contains(myType.GetProperty(.ChildNodes(i).Name)) AndAlso .ChildNodes(i).Attributes.Count > 2 AndAlso .ChildNodes(i).Attributes.Item(2).Value = "PixelTypeEnum" Then

                                    ' PixelTypeEnum elements are parsed from their inner text by
                                    ' an EnumConverter built for the enum type that FunctionsCS
                                    ' resolves, so the text must name a member of that enum.
                                    myEnumType = FunctionsCS.GetTypeFromInterfaceString("PixelTypeEnums", "PixelTypeEnum")
                                    myDefaultValueString = myType.GetProperty(.ChildNodes(i).Name).PropertyType.ToString
                                    myTypeValue = FunctionsCS.GetTypeFromInterfaceString(myEnumType.Name, myDefaultValueString)
                                    myTypeTC = New System.ComponentModel.EnumConverter(myEnumType)
                                    myTypeValue = myTypeTC.ConvertFrom(.ChildNodes(i).InnerText)
                                    myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, myTypeValue, Nothing)


                                ElseIf .ChildNodes(i).Attributes.Count > 2 AndAlso .ChildNodes(i).Attributes.Item(2).Value.ToLower = "enum" Then

                                    ' For general enums, the first attribute is the enum's type
                                    ' name and the second the member text, both passed to
                                    ' FunctionsCS.GetTypeFromInterfaceString; the element's inner
                                    ' text is not used.
                                    myEnumType = GetTypeByStringName(.ChildNodes(i).Attributes.Item(0).Value)
                                    myDefaultValueString = .ChildNodes(i).Attributes.Item(1).Value
                                    myTypeValue = FunctionsCS.GetTypeFromInterfaceString(myEnumType.Name, myDefaultValueString)
                                    myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, myTypeValue, Nothing)

                                Else
                                    ' Any other element with attributes: the first attribute names
                                    ' the target type, and the inner text goes through
                                    ' Convert.ChangeType. That conversion uses the current
                                    ' culture, so "1.5" is read differently under a culture that
                                    ' uses a decimal comma.
                                    myTypeObject = GetTypeByStringName(.ChildNodes(i).Attributes.Item(0).Value)
                                    myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, Convert.ChangeType(.ChildNodes(i).InnerText, myTypeObject), Nothing)
                                End If
                            Case Else
                                ' An element with no attributes takes its value from the text of
                                ' its first child, resolved by the property type's simple Name. An
                                ' empty element has no first child, and reading its Value throws.
                                myGenericType = myType.GetProperty(.ChildNodes(i).Name).PropertyType.UnderlyingSystemType
                                myTypeValue = FunctionsCS.GetTypeFromInterfaceString(myGenericType.Name, .ChildNodes(i).FirstChild.Value)
                                myType.GetProperty(.ChildNodes(i).Name).SetValue(myReturnObject, myTypeValue, Nothing)


                        End Select

                    End If
                Next

            End With


            'create refinedObject

            myReturnObject = CType(Convert.ChangeType(myReturnObject, GetType(T)), T)

            Return myReturnObject

        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Expects the collection element's first child to be a wrapper element whose children are the
    ''' items; each item is read as a standalone document by ReadXML(Of T)(XmlReader). If that first
    ''' child is text or another non-element node the list comes back empty. If there is no child at
    ''' all, parentNode becomes Nothing and NodeType throws.
    ''' </summary>
    Private Function fillGenericList(Of T)(ByVal parentNode As XmlNode) As List(Of T)

        Dim returnList As New List(Of T)
        Dim thisObj As T

        parentNode = CType(parentNode.FirstChild, XmlNode)

        Select Case parentNode.NodeType

            Case XmlNodeType.Element

                ' Items are added in document order, and each ReadXML call can recurse into this
                ' helper again, so nested collections are read depth first.
                For Each node As XmlNode In parentNode.ChildNodes
                    Dim reader As New XmlNodeReader(node)
                    thisObj = ReadXML(Of T)(reader)
                    returnList.Add(thisObj)
                Next

        End Select

        Return returnList

    End Function
    ''' <summary>
    ''' Same reading as fillGenericList, but the items are returned as an array in document order.
    ''' </summary>
    Private Function fillGenericArray(Of T)(ByVal parentNode As XmlNode) As T()

        Dim returnList As New List(Of T)
        Dim thisObj As T

        parentNode = CType(parentNode.FirstChild, XmlNode)

        Select Case parentNode.NodeType

            Case XmlNodeType.Element

                For Each node As XmlNode In parentNode.ChildNodes
                    Dim reader As New XmlNodeReader(node)
                    thisObj = ReadXML(Of T)(reader)
                    returnList.Add(thisObj)
                Next

        End Select

        Return returnList.ToArray

    End Function
    ''' <summary>
    ''' The base class is CustomType itself when it derives directly from Object, and otherwise
    ''' its immediate base. The result is the position of the type named ClassName in the list
    ''' of that base class's children, or -1 when none matches.
    ''' </summary>
    Public Function GetIndexInChildTypeListByClassName(CustomType As Type, ClassName As String) As Integer
        Dim myBaseClasstype As Type
        Dim myPTconstituents As New List(Of Type)


        ' Example: for C inheriting B, which inherits Object, the subclasses of B are listed, and
        ' C is looked for among them. For B itself, its own subclasses are listed.
        If CustomType.BaseType Is GetType(Object) Then
            myBaseClasstype = CustomType
        Else
            myBaseClasstype = CustomType.BaseType
        End If

        For Each ptp As Type In GetTypeListofAllChildren(myBaseClasstype)
            myPTconstituents.Add(ptp)
        Next

        Dim MyBaseClasstypeName As String = myBaseClasstype.Name


        ' Matches on the simple Name only and returns the first hit, so the index depends on the
        ' order in which the assembly scan lists types; -1 means no listed subclass has that name.
        Dim MyIndex As Integer = myPTconstituents.FindIndex(Function(childType) childType.Name = ClassName)

        Return MyIndex

    End Function
    ''' <summary>
    ''' Adds the '#' that ColorTranslator.FromHtml needs for hex text, so "FF8000" becomes
    ''' "#FF8000". An empty string fails on HexColor(0).
    ''' </summary>
    Private Function HexToColor(HexColor As String) As Color
        If Not HexColor(0) = "#"c Then
            HexColor = "#" & HexColor
        End If
        Return ColorTranslator.FromHtml(HexColor)
    End Function
    Private Function IsKnownColor(ColorName As String) As Boolean
        Dim col As Color = ColorTranslator.FromHtml(ColorName)
        Return col.IsKnownColor
    End Function

    ''' <summary>
    ''' Known color names go through GetColorTranslator, and any other text is treated as hex. The
    ''' name test runs FromHtml on the raw text before any '#' is added.
    ''' </summary>
    Friend Function GetColorFromName(colorName As String) As Color
        If ReflectionFunctions.IsKnownColor(colorName) Then
            Return GetColorTranslator(colorName)
        End If

        Return ReflectionFunctions.HexToColor(colorName)
    End Function
    ''this is used to highlight types such as Prot types and PTConstituent types
    Public Sub MakeTypePropertyBrowsable(ByVal type As Type, ByVal propertyName As String, ByVal browsable As Boolean)
        ' Get an attribute from the property.
        Dim attributes As AttributeCollection = TypeDescriptor.GetProperties(type) _
                                                .Item(propertyName).Attributes
        ' The BrowsableAttribute comes from the TypeDescriptor cache for the type, and its private
        ' "browsable" field is overwritten through reflection. The change therefore shows in later
        ' TypeDescriptor lookups, such as a PropertyGrid, without a new attribute being attached,
        ' and any other member holding the same attribute instance changes with it. If
        ' propertyName is not found, Item returns Nothing and the first statement throws.
        Dim descriptorAttribute As BrowsableAttribute = _
          CType(attributes(GetType(BrowsableAttribute)), BrowsableAttribute)

        ' Get the field in the descriptor cache where this value is stored.
        Dim fieldInfo As FieldInfo = descriptorAttribute.GetType() _
            .GetField("browsable", BindingFlags.NonPublic Or _
                                   BindingFlags.Instance Or _
                                   BindingFlags.SetField Or _
                                   BindingFlags.GetField)
        ' Set the value for the attribute field in the cached attribute.
        fieldInfo.SetValue(descriptorAttribute, browsable)
    End Sub


End Module
#End Region

''' <summary>
''' Stores a color as four integer channels so XmlSerializer can write it; Color, PatternColorType
''' and Description are derived from them and marked XmlIgnore.
''' </summary>
<Serializable()>
Public Class PatternColor
    ''' <summary>
    ''' A is public, so XmlSerializer writes and reads it with R, G and B; XML without it keeps
    ''' the 255 set by New(). Binary serialization, enabled by Serializable, includes it too.
    ''' </summary>
    Public Property A As Integer
    ''' <summary>
    ''' Standard colors recognized by PatternColorType; Custom covers every other value.
    ''' </summary>
    Enum PatternColorTypeEnum
        White
        Black
        Red
        Green
        Blue
        Gray
        Custom
    End Enum
    ''' <summary>
    ''' Copies only the four channels, so a named color such as Color.Red keeps its values but loses
    ''' its name.
    ''' </summary>
    Public Sub New(Color As Color)

        Me.A = Color.A
        Me.R = Color.R
        Me.G = Color.G
        Me.B = Color.B

    End Sub
    ''' <summary>
    ''' Chains to the Color constructor, so a new instance is opaque white with all four channels at
    ''' 255.
    ''' </summary>
    Public Sub New()
        'required for XML serialization
        Me.New(Color.White)
    End Sub

    ''' <summary>
    ''' Both operands must be non-Nothing because each reads .Color. Both colors are built with
    ''' FromArgb, so equality comes down to equal A, R, G and B.
    ''' </summary>
    Public Shared Operator =(PatternColor1 As PatternColor, PatternColor2 As PatternColor) As Boolean
        Return PatternColor1.Color = PatternColor2.Color
    End Operator
    Public Shared Operator <>(PatternColor1 As PatternColor, PatternColor2 As PatternColor) As Boolean
        Return PatternColor1.Color <> PatternColor2.Color
    End Operator


    ''' <summary>
    ''' Channel values are not range-checked when set; the Color property throws ArgumentException
    ''' from FromArgb for any channel outside 0 to 255.
    ''' </summary>
    Public Property R As Integer
    Public Property G As Integer
    Public Property B As Integer
    <XmlIgnoreAttribute()>
    Public ReadOnly Property PatternColorType As PatternColorTypeEnum
        Get
            Dim myPatternColorType As PatternColorTypeEnum

            ' Only fully opaque colors can be standard, and anything with A below 255 is Custom.
            ' The match uses the System.Drawing definitions, so (0,128,0) is Green and
            ' (128,128,128) is Gray, while (0,255,0) is Custom.
            If Me.A = 255 Then
                Select Case Me.Color.ToArgb

                    Case Color.White.ToArgb
                        myPatternColorType = PatternColorTypeEnum.White

                    Case Color.Black.ToArgb
                        myPatternColorType = PatternColorTypeEnum.Black

                    Case Color.Red.ToArgb
                        myPatternColorType = PatternColorTypeEnum.Red

                    Case Color.Green.ToArgb
                        myPatternColorType = PatternColorTypeEnum.Green

                    Case Color.Blue.ToArgb
                        myPatternColorType = PatternColorTypeEnum.Blue

                    Case Color.Gray.ToArgb
                        myPatternColorType = PatternColorTypeEnum.Gray

                    Case Else
                        myPatternColorType = PatternColorTypeEnum.Custom

                End Select
            Else
                myPatternColorType = PatternColorTypeEnum.Custom
            End If

            Return myPatternColorType
        End Get
    End Property

    <XmlIgnoreAttribute()>
    Public ReadOnly Property Color As Color
        Get
            Return Color.FromArgb(Me.A, Me.R, Me.G, Me.B)
        End Get
    End Property

    <XmlIgnoreAttribute()>
    Public ReadOnly Property Description As String
        Get
            Dim myDescription As String = ""

            ' Standard colors get fixed text; a Custom value lists its channels, so
            ' half-transparent red reads "A=128, R=255, G=0, B=0".
            Select Case Me.PatternColorType


                Case PatternColorTypeEnum.White
                    myDescription = "Std White"

                Case PatternColorTypeEnum.Black
                    myDescription = "Std Black"

                Case PatternColorTypeEnum.Red
                    myDescription = "Std Red"

                Case PatternColorTypeEnum.Green
                    myDescription = "Std Green"

                Case PatternColorTypeEnum.Blue
                    myDescription = "Std Blue"

                Case PatternColorTypeEnum.Gray
                    myDescription = "Std Gray"

                Case Else
                    myDescription = "A=" & Me.Color.A & ", " &
                                    "R=" & Me.Color.R & ", " &
                                    "G=" & Me.Color.G & ", " &
                                    "B=" & Me.Color.B


            End Select


            Return myDescription
        End Get

    End Property
End Class

''' <summary>
''' Holds the text, color, optional font and pixel position of a label drawn with a region. It is a
''' reference type, and RegionOfInterest clones share instances of it.
''' </summary>
Public Class ROILabel

    Private mLabel As String
    Private mLabelColor As Color
    Private mLabelFont As Font
    Private mLabelLocation As Point

    Public Property Label As String
        Get
            Return mLabel
        End Get
        Set(value As String)
            mLabel = value
        End Set
    End Property

    Public Property LabelColor As Color
        Get
            Return mLabelColor
        End Get
        Set(value As Color)
            mLabelColor = value
        End Set
    End Property

    Public Property LabelFont As Font
        Get
            Return mLabelFont
        End Get
        Set(value As Font)
            mLabelFont = value
        End Set
    End Property

    Public Property LabelLocation As Point
        Get
            Return mLabelLocation
        End Get
        Set(value As Point)
            mLabelLocation = value
        End Set
    End Property
    Public Sub New(NewLabel As String, NewColor As Color, Optional NewFont As Font = Nothing)
        Me.Label = NewLabel
        Me.LabelColor = NewColor
        Me.LabelFont = NewFont
    End Sub
    ''' <summary>
    ''' Runs the three-argument constructor first, then sets LabelLocation; with the first
    ''' constructor alone, LabelLocation stays Point.Empty.
    ''' </summary>
    Public Sub New(NewLabel As String, NewColor As Color, PixelLocation As Point, Optional NewFont As Font = Nothing)
        Me.new(NewLabel, NewColor, NewFont)
        Me.LabelLocation = PixelLocation
    End Sub
End Class
''' <summary>
''' Base for regions of interest on a measurement. Subclasses supply the rectangle, center, size,
''' color, hit test, clone and drawing for a given MeasurementBase. This class keeps the location,
''' distance scales and units, pen, brush, labels and Eval array. The region's size and its location
''' each carry their own scale and unit.
''' </summary>
Public MustInherit Class RegionOfInterest

    ''' <summary>
    ''' Region scale and unit, exposed as DistanceScale and DistanceUnit; the location pair below is
    ''' separate and is converted only by the ChangeLocation methods.
    ''' </summary>
    Protected mRegionDistanceScale As DistanceScaleType
    Protected mRegionDistanceUnit As DistanceUnitType
    Protected mLocationDistanceScale As DistanceScaleType
    Protected mLocationDistanceUnit As DistanceUnitType
    Protected mLocation As PointF
    Protected mT As Transformation
    Private mPen As Pen
    Private mBackgroundBrush As Brush

    ''' <summary>
    ''' Default property, so roi(m) returns the region's pixel rectangle on measurement m; PixelList
    ''' clips against it.
    ''' </summary>
    Default Public MustOverride ReadOnly Property Rectangle(m As MeasurementBase) As Rectangle
    Public MustOverride Function GetColor(m As MeasurementBase) As CIEColor
    Public MustOverride Function GetThresholdedColor(m As MeasurementBase, Threshold As Single, Optional Absolute As Boolean = False) As CIEColor
    Public MustOverride ReadOnly Property Sizemm(m As MeasurementBase) As Single
    Public MustOverride ReadOnly Property SizePixels(m As MeasurementBase) As Integer
    Public MustOverride Property Center(m As MeasurementBase) As PointF
    Public MustOverride Function IsPointInside(Point As Point, m As MeasurementBase) As Boolean
    Public MustOverride Function Clone(Optional includeLables As Boolean = True) As RegionOfInterest
    Public MustOverride Sub Draw(g As Graphics, Pen As Pen, ViewRect As Rectangle, Scale As PointF, m As MeasurementBase)

    ''' <summary>
    ''' Collects, on every layer of m, the pixels inside the region's bounding rectangle that pass
    ''' the threshold. Abs keeps |v| &gt;= Threshold, Ceiling keeps v &lt;= Threshold, and Floor
    ''' keeps v &gt;= Threshold. Pixels are tested against Me.Rectangle(m) only, not IsPointInside,
    ''' so for a non-rectangular subclass every passing pixel of the bounding box is returned.
    ''' </summary>
    Public ReadOnly Property PixelList(m As MeasurementBase, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Dim areaPointsList As New List(Of Point)

            ' The branch depends on whether the runtime type of m.PixelType is
            ' PixelTypeEnums.PixelTypeEnum. Each branch casts layers with TryCast to its own
            ' service type, so a layer of another type gives Nothing and the next line throws.
            If m.PixelType.GetType Is GetType(PixelTypeEnums.PixelTypeEnum) Then
                Dim v As BasicPixelValueService(Of Single)
                Dim mx As Pixel2DService(Of Single)
                Dim raster As ImageSliceService(Of Single)


                For i = 0 To m.Layers - 1

                    mx = TryCast(m(i), Pixel2DService(Of Single))
                    raster = mx.GetRasterData
                    v = raster.PixelValues
                    Dim x As Integer, y As Integer
                    Dim pixelValue As Single = 0.0F
                    Dim rectContainsCount As Integer = 0

                    Dim rect As Rectangle
                    Dim potentialPointList As New List(Of Point)

                    rect = Me.Rectangle(m)

                    'Return points inside this region
                    'determine how many points are inside the rectangle
                    '(should be enough to hold the array)
                    rectContainsCount = rect.Height * rect.Width

                    ' x runs over columns in the outer loop and y over rows in the inner one, so
                    ' points come out column by column. Coordinates outside the pixel size are
                    ' skipped; for example, a rectangle starting at x=-2 with width 5 tests only
                    ' x=0, 1 and 2.
                    For x0 As Integer = rect.Left To rect.Right - 1
                        x = x0
                        If x >= 0 AndAlso x < m.PixelSize.Width Then

                            For y0 As Integer = rect.Top To rect.Bottom - 1
                                y = y0
                                If y >= 0 AndAlso y < m.PixelSize.Height Then

                                    ' Raster values are indexed row first, so y comes before x.
                                    pixelValue = v(y, x)


                                    Select Case ThresholdType

                                        Case ImageProcess.ThresholdType.Abs
                                            If Math.Abs(pixelValue) >= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If

                                        Case ImageProcess.ThresholdType.Ceiling
                                            If pixelValue <= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If

                                        Case ImageProcess.ThresholdType.Floor
                                            If pixelValue >= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If
                                    End Select

                                End If


                            Next


                        End If

                    Next

                    ' Union keeps the order of first appearance and drops duplicates, so a pixel
                    ' that passes on layers 0 and 2 is listed once, at its layer-0 position.
                    areaPointsList = areaPointsList.Union(potentialPointList).ToList

                Next i

            Else
                ' Same scan as above for the other pixel representation; here the pixel values are
                ' PixelTypeEnum and are compared with the Single threshold.
                Dim v As PixelTypeEnums.PixelTypeEnum(,)
                Dim mx As Pixel2D(Of Single)
                Dim raster As ImageSlice(Of Single)

                For i = 0 To m.Layers - 1
                    mx = TryCast(m(i), Pixel2D(Of Single))
                    raster = mx.GetRasterData
                    v = raster.PixelValues

                    Dim x As Integer, y As Integer
                    Dim pixelValue As PixelTypeEnums.PixelTypeEnum
                    Dim rectContainsCount As Integer = 0
                    Dim rect As Rectangle
                    Dim potentialPointList As New List(Of Point)

                    rect = Me.Rectangle(m)

                    'Return points inside this region
                    'determine how many points are inside the rectangle
                    '(should be enough to hold the array)
                    rectContainsCount = rect.Height * rect.Width

                    For x0 As Integer = rect.Left To rect.Right - 1
                        x = x0
                        If x >= 0 AndAlso x < m.PixelSize.Width Then

                            For y0 As Integer = rect.Top To rect.Bottom - 1
                                y = y0
                                If y >= 0 AndAlso y < m.PixelSize.Height Then

                                    pixelValue = v(y, x)


                                    Select Case ThresholdType

                                        Case ImageProcess.ThresholdType.Abs
                                            If Math.Abs(pixelValue) >= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If

                                        Case ImageProcess.ThresholdType.Ceiling
                                            If pixelValue <= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If

                                        Case ImageProcess.ThresholdType.Floor
                                            If pixelValue >= Threshold Then
                                                potentialPointList.Add(New Point(x, y))
                                            End If
                                    End Select

                                End If


                            Next


                        End If


                    Next

                    areaPointsList = areaPointsList.Union(potentialPointList).ToList
                Next

            End If

            Return areaPointsList
        End Get
    End Property
    ''' <summary>
    ''' These overloads pass the work to ROIs_method and are Overridable, so a subclass can replace
    ''' the pixel selection for each measurement type; the MeasurementBase version with a threshold
    ''' is not Overridable.
    ''' </summary>
    Public Overridable ReadOnly Property PixelList(m As Measurement, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Return ROIs_method.GetPixelList(Me, m, Threshold, ThresholdType)
        End Get
    End Property
    Public Overridable ReadOnly Property PixelList(m As MeasurementF, Threshold As Single, Optional ThresholdType As ImageProcess.ThresholdType = ImageProcess.ThresholdType.Floor) As List(Of Point)
        Get
            Return ROIs_method.GetPixelList(Me, m, Threshold, ThresholdType)
        End Get
    End Property
    Public Overridable ReadOnly Property PixelList(m As MeasurementBase) As List(Of Point)
        Get
            Return ROIs_method.GetPixelList(Me, m)
        End Get
    End Property

    ''' <summary>
    ''' PixelCount is ByRef, so ROIs_method can pass a count back to the caller along with the color
    ''' sum.
    ''' </summary>
    Public Overridable Function GetPixelSum(m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return ROIs_method.GetPixelSum(Me, m, PixelCount)
    End Function
    Public Overridable Function GetABSPixelSum(m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return ROIs_method.GetABSPixelSum(Me, m, PixelCount)
    End Function


    ''' <summary>
    ''' Location is read in LocationDistanceScale and LocationDistanceUnit. Setting it converts
    ''' nothing, so change the units first, or use the ChangeLocation methods.
    ''' </summary>
    Public Property Location As PointF
        Get
            Return mLocation
        End Get
        Set(value As PointF)
            mLocation = value
        End Set
    End Property

    Public Property LocationDistanceScale As DistanceScaleType
        Get
            Return mLocationDistanceScale
        End Get
        Set(value As DistanceScaleType)
            mLocationDistanceScale = value
        End Set
    End Property

    Public Property LocationDistanceUnit As DistanceUnitType
        Get
            Return mLocationDistanceUnit
        End Get
        Set(value As DistanceUnitType)
            mLocationDistanceUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Converts Location when the scale differs, with L taken from Measurement_method.GetSizeF.
    ''' Each micron branch multiplies by L/1000 and then by 1000/L, so X=3 with L=2000 goes 3, then
    ''' 6, then 3; the SourceDio branch also sets the unit to Millimeters. Otherwise Location is
    ''' multiplied by 1000 and then by 1000/L, so X=2 with L=4000 goes 2, then 2000, then 500, and
    ''' the unit ends as Millimeters. LocationDistanceScale is not assigned here.
    ''' </summary>
    Public Sub ChangeLocationDistanceScaleType(DistanceScale As DistanceScaleType, m As MeasurementBase)
        Dim LengthMicrons As Single

        If Me.LocationDistanceScale <> DistanceScale Then
            If Me.LocationDistanceUnit = DistanceUnitType.Microns Then
                If Me.LocationDistanceScale = DistanceScaleType.SourceDio Then


                    'convert to microns (currently in microns)
                    LengthMicrons = Measurement_method.GetSizeF(m, False, m.SizeMicrons.Width)
                    'convert to mm
                    Me.Location = New PointF(Me.Location.X * LengthMicrons / 1000, Me.Location.Y * LengthMicrons / 1000)
                    'convert to new units (currently in new scale) and return
                    Me.LocationDistanceUnit = DistanceUnitType.Millimeters
                    ' If L is zero, the Single division yields Infinity or NaN instead of
                    ' throwing.
                    Me.Location = New PointF(Me.Location.X * 1000 / LengthMicrons, Me.Location.Y * 1000 / LengthMicrons)

                Else


                    LengthMicrons = Measurement_method.GetSizeF(m, False, m.SizeMicrons.Width)
                    'convert to mm
                    Me.Location = New PointF(Me.Location.X * LengthMicrons / 1000, Me.Location.Y * LengthMicrons / 1000)
                    'convert to new units (currently in new scale) and return
                    Me.LocationDistanceUnit = DistanceUnitType.Microns
                    Me.Location = New PointF(Me.Location.X * 1000 / LengthMicrons, Me.Location.Y * 1000 / LengthMicrons)
                End If


            Else
                'convert to microns (currently in millimeters)
                'convert to microns (currently in microns)
                LengthMicrons = Measurement_method.GetSizeF(m, False, m.SizeMicrons.Width)

                Me.LocationDistanceUnit = DistanceUnitType.Microns
                Me.Location = New PointF(Me.Location.X * 1000, Me.Location.Y * 1000)
                'convert to new units (currently in new scale) and return
                Me.LocationDistanceUnit = DistanceUnitType.Millimeters
                Me.Location = New PointF(Me.Location.X * 1000 / LengthMicrons, Me.Location.Y * 1000 / LengthMicrons)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Treats the current unit as either Microns or anything else. From Microns it divides by 1000,
    ''' so 2500 becomes 2.5; from any other unit it multiplies by 1000, so 2.5 becomes 2500. The new
    ''' unit is stored even when no conversion ran.
    ''' </summary>
    Public Sub ChangeLocationDistanceUnitType(DistanceUnit As DistanceUnitType)

        If Me.LocationDistanceUnit <> DistanceUnit Then
            If Me.LocationDistanceUnit = DistanceUnitType.Microns Then
                Me.Location = New PointF(Me.Location.X / 1000, Me.Location.Y / 1000)
            Else
                Me.Location = New PointF(Me.Location.X * 1000, Me.Location.Y * 1000)
            End If
        End If

        Me.LocationDistanceUnit = DistanceUnit

    End Sub
    Protected Function GetCCDLocation(m As MeasurementBase) As Point
        Return ROIs_method.GetLocation(Me, m)
    End Function
    Protected Function GetCCDLocationF(m As MeasurementBase, Location As PointF) As PointF
        Return ROIs_method.GetLocationF(Me, m, Location)
    End Function
    ''' <summary>
    ''' Holds a Pen despite the name; the clone helpers read its Color and Width, so cloning a
    ''' region whose pen is Nothing fails.
    ''' </summary>
    Public Property PenColor As Pen
        Get
            Return mPen
        End Get
        Set(value As Pen)
            mPen = value
        End Set
    End Property

    Public Property BackgroundBrush As Brush
        Get
            Return mBackgroundBrush
        End Get
        Set(value As Brush)
            mBackgroundBrush = value
        End Set
    End Property

    Public Property Transformation As Transformation
        Get
            Return mT
        End Get
        Set(value As Transformation)
            mT = value
        End Set
    End Property


    ''' <summary>
    ''' A region built without arguments measures both its size and its location in CCD pixels.
    ''' </summary>
    Public Sub New()
        mRegionDistanceScale = DistanceScaleType.CCD
        mRegionDistanceUnit = DistanceUnitType.Pixels
        mLocationDistanceScale = DistanceScaleType.CCD
        mLocationDistanceUnit = DistanceUnitType.Pixels
    End Sub
    ''' <summary>
    ''' Initializes an ROI with a defined DistanceScale
    ''' </summary>
    ''' <param name="DistanceScale">the ROI's distance scale</param>
    ''' <remarks></remarks>
    Public Sub New(DistanceScale As DistanceScaleType)
        ' Only the region's own scale takes the argument; the location stays in CCD pixels.
        mRegionDistanceScale = DistanceScale
        mRegionDistanceUnit = DistanceUnitType.Pixels
        mLocationDistanceScale = DistanceScaleType.CCD
        mLocationDistanceUnit = DistanceUnitType.Pixels
    End Sub
    ''' <summary>
    ''' Initializes an ROI with a defined DistanceUnit
    ''' </summary>
    ''' <param name="DistanceUnit">the ROI's distance unit</param>
    ''' <remarks></remarks>
    Public Sub New(DistanceUnit As DistanceUnitType)
        ' The unit applies to both the region and its location, while both scales stay CCD.
        mRegionDistanceScale = DistanceScaleType.CCD
        mRegionDistanceUnit = DistanceUnit
        mLocationDistanceScale = DistanceScaleType.CCD
        mLocationDistanceUnit = DistanceUnit

    End Sub

    Public Property Label As ROILabel
        Get
            Return mLabel
        End Get
        Set(value As ROILabel)
            mLabel = value
        End Set
    End Property

    Public Property LabelList As ROILabel()
        Get
            Return mLabelList
        End Get
        Set(value As ROILabel())
            mLabelList = value
        End Set
    End Property

    Protected mLabel As ROILabel
    Protected mLabelList As ROILabel()
    Protected e As Integer()

    ''' <summary>
    ''' The clone helpers copy this array with Clone, so a cloned region gets its own array.
    ''' Assigning through this setter stores the reference without copying it.
    ''' </summary>
    Public Property Eval As Integer()
        Get
            Return e
        End Get
        Set(value As Integer())
            e = value
        End Set
    End Property


    Public Property DistanceScale As DistanceScaleType
        Get
            Return mRegionDistanceScale
        End Get
        Set(value As DistanceScaleType)
            mRegionDistanceScale = value
        End Set
    End Property


    Public Property DistanceUnit As DistanceUnitType
        Get
            Return mRegionDistanceUnit
        End Get
        Set(value As DistanceUnitType)
            mRegionDistanceUnit = value
        End Set
    End Property
    ''' <summary>
    ''' Maps an image pixel to a display point: x = Left + (0.5 + px) * Scale.X and y = Bottom -
    ''' (0.5 + py) * Scale.Y. Image y therefore grows upward, and the point lands on the pixel's
    ''' center. For example, Left 10, Bottom 110, Scale (2,2) and pixel (3,4) give (17, 101).
    ''' </summary>
    Protected Function ImagePixelToDisplayPixelF(MeasurementPixel As PointF, viewRect As Rectangle, Scale As PointF) As Point
        Dim ImageRectangle As Rectangle = viewRect

        'Compute the x-coordinate of the corresponding control pixel
        Dim x As Double = ImageRectangle.Left + (0.5 + MeasurementPixel.X) * Scale.X

        'Compute the y-coordinate of the corresponding control pixel
        Dim y As Double = (ImageRectangle.Bottom - (0.5 + MeasurementPixel.Y) * Scale.Y)

        ' CInt rounds halves to the nearest even integer, so 16.5 becomes 16 and 17.5 becomes 18.
        Return New Point(CInt(x), CInt(y))
    End Function


    ''' <summary>
    ''' Copies base state from MySource onto a clone that a subclass has created. Location and Eval
    ''' are copied by value, the brush through Brush.Clone, and the label list as a new array
    ''' holding the same ROILabel objects; Label itself is shared. The clone must already have a
    ''' pen, and the source pen and brush must be non-Nothing, or the early lines throw.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As RegionOfInterest, MySource As RegionOfInterest)

        MyClone.Location = New PointF(MySource.Location.X, MySource.Location.Y)

        ' This recolors the pen the clone already holds. At the end that pen is replaced by a new
        ' Pen with the source's color and width, so the clone ends with its own pen.
        MyClone.PenColor.Color = Color.FromArgb(MySource.PenColor.Color.A, MySource.PenColor.Color.R, MySource.PenColor.Color.G, MySource.PenColor.Color.B)
        MyClone.BackgroundBrush = CType(MySource.BackgroundBrush.Clone, Brush)
        MyClone.mLabel = CType(MySource.mLabel, SybeRio.ROILabel)

        ' A source list that is Nothing or empty leaves the clone's LabelList as Nothing, never as
        ' an empty array.
        If MySource.LabelList IsNot Nothing AndAlso MySource.LabelList.Count > 0 Then
            Dim myLableList(MySource.LabelList.Count - 1) As ROILabel

            For i As Integer = 0 To MySource.LabelList.Count - 1
                myLableList(i) = CType(MySource.LabelList(i), SybeRio.ROILabel)
            Next
            MyClone.mLabelList = myLableList
        Else
            MyClone.mLabelList = Nothing
        End If

        ' When the source has no Eval, the clone keeps whatever Eval it already had.
        If MySource.Eval IsNot Nothing Then MyClone.Eval = CType(MySource.Eval.Clone, Integer())

        MyClone.DistanceScale = MySource.DistanceScale
        MyClone.DistanceUnit = MySource.DistanceUnit
        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit

        MyClone.PenColor = New Pen(MySource.PenColor.Color, MySource.PenColor.Width)

    End Sub
    ''' <summary>
    ''' Same as CloneBaseMembers except that the single Label is not copied, so the clone keeps its
    ''' own Label; LabelList is still copied.
    ''' </summary>
    Protected Sub CloneBaseMembersWithoutLables(ByRef MyClone As RegionOfInterest, MySource As RegionOfInterest)

        MyClone.Location = New PointF(MySource.Location.X, MySource.Location.Y)

        MyClone.PenColor.Color = Color.FromArgb(MySource.PenColor.Color.A, MySource.PenColor.Color.R, MySource.PenColor.Color.G, MySource.PenColor.Color.B)
        MyClone.BackgroundBrush = CType(MySource.BackgroundBrush.Clone, Brush)

        If MySource.LabelList IsNot Nothing AndAlso MySource.LabelList.Count > 0 Then
            Dim myLableList(MySource.LabelList.Count - 1) As ROILabel

            For i As Integer = 0 To MySource.LabelList.Count - 1
                myLableList(i) = CType(MySource.LabelList(i), SybeRio.ROILabel)
            Next
            MyClone.mLabelList = myLableList
        Else
            MyClone.mLabelList = Nothing
        End If

        If MySource.Eval IsNot Nothing Then MyClone.Eval = CType(MySource.Eval.Clone, Integer())

        MyClone.DistanceScale = MySource.DistanceScale
        MyClone.DistanceUnit = MySource.DistanceUnit

        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit
        MyClone.PenColor = New Pen(MySource.PenColor.Color, MySource.PenColor.Width)

    End Sub
End Class

''' <summary>
''' Holds a measurement and the array of regions that subclasses build; every color is taken from a
''' region against that same measurement.
''' </summary>
Public MustInherit Class TestPoints

    Protected mMeasurement As MeasurementBase
    Protected mROIArray() As RegionOfInterest
    Public Property ROIArray() As RegionOfInterest()
        Get
            Return mROIArray
        End Get
        Set(value() As RegionOfInterest)
            mROIArray = value
        End Set
    End Property
    Private mCIEColorList As List(Of CIEColor)
    ''' <summary>
    ''' Returns one color per region in ROIArray order, each from the region's GetColor on
    ''' mMeasurement; ROIArray must be set first.
    ''' </summary>
    Public Function GetColorList() As List(Of CIEColor)
        Dim myColorList As New List(Of CIEColor)
        For i = 0 To Me.ROIArray.Count - 1
            myColorList.Add(ROIArray(i).GetColor(Me.mMeasurement))
        Next
        Return myColorList
    End Function
    ''' <summary>
    ''' Averages the list with CIEmath.Average; an empty ROIArray hands it an empty list.
    ''' </summary>
    Public Function GetAverageColor() As CIEColor
        Dim myColorList As List(Of CIEColor) = Me.GetColorList
        Return CIEmath.Average(myColorList)
    End Function


End Class

''' <summary>
''' Builds test points around the measurement's center and places a square region of DetectorSize on
''' each one; setting DetectorSize rebuilds both the points and the regions.
''' </summary>
Public Class ANSI13Points
    Inherits TestPoints

    Private mTestPoints As List(Of PointF)
    Private mDetectorSize As Single

    Public Sub New(m As MeasurementBase, DetectorSize As Single)
        MyBase.New()
        Me.mMeasurement = m
        Me.mDetectorSize = DetectorSize
        ' MakeTestPoints must run before SetROIArray, which reads mTestPoints.
        MakeTestPoints()
        SetROIArray()
    End Sub
    Public Property DetectorSize As Single
        Get
            Return mDetectorSize
        End Get
        Set(value As Single)
            mDetectorSize = value
            MakeTestPoints()
            SetROIArray()
        End Set
    End Property


    Private Sub SetROIArray()

        ' Each point gets a region of DetectorSize by DetectorSize from
        ' CustomROIList.MakeANSI14RectangularROIList, in point order.
        Me.ROIArray = CustomROIList.MakeANSI14RectangularROIList(mTestPoints, New SizeF(Me.mDetectorSize, Me.mDetectorSize))

    End Sub
    'this makes the ANSI-14 13 test points SID RAD TM-27-fx
    Private Sub MakeTestPoints()


        'ANSI D5.30-1997
        'Table 25... Image Height of Image Encircling Field of View
        'Section 5.5.3
        'Image Height of Imaging(Revolved about Optical Axis at Fixed Point)
        Const mmPitchAngle_p5 = 14.02D
        Const mmPitchAngle_10 = 14.04D
        Const mmPitchAngle_15 = 14.14D
        Const mmPitchAngle_20 = 14.32D
        Const mmPitchAngle_25 = 14.61D
        Const mmPitchAngle_30 = 15.03D

        Dim MySize As SizeF
        Dim MyANSI13Points As New List(Of PointF)
        Dim MySizeMillimeters As New SizeF(mMeasurement.SizeMillimeters.Width / mMeasurement.PixelSize.Width, mMeasurement.SizeMillimeters.Height / mMeasurement.PixelSize.Height)
        'make a copy of ImageSizeLarge centered on measurement.Center
        Dim MyBounds As New RectangleF(mMeasurement.Center.X - mMeasurement.SizeMillimeters.Width / 2,
                  mMeasurement.Center.Y - mMeasurement.SizeMillimeters.Height / 2,
                  mMeasurement.SizeMillimeters.Width,
                  mMeasurement.SizeMillimeters.Height)



        Const ANSI416POINTSANGULARLIMIT = 0.8845 ' 30 degrees
        Const ANSI416POINTFIELDLIMIT = 1.0168 ' 30 degrees from corners)
        ' The corners come from a rectangle of the measurement's millimeter size centered on its
        ' Center, so Top is Center.Y minus half the height.
        Dim LeftTopMM As New PointF(MyBounds.Left, MyBounds.Top)
        Dim RightTopMM As New PointF(MyBounds.Right, MyBounds.Top)
        Dim RightBottomMM As New PointF(MyBounds.Right, MyBounds.Bottom)
        Dim LeftBottomMM As New PointF(MyBounds.Left, MyBounds.Bottom)
        Dim CenterMM As PointF = mMeasurement.Center

        'create 13 points
        'center 
        MyANSI13Points.Add(CenterMM)
        'midway to:
        'left
        MySize = MySizeMillimeters
        ' The ratio 14.02/14.04, about 0.99858, places the mid points just inside the edges. For
        ' example, center (0,0) and size 20 by 10 put the corners at x = ±10 and y = ±5, and the
        ' left mid point at x ≈ -9.9858.
        Dim LeftMidMM As New PointF(CenterMM.X - (mmPitchAngle_p5 / mmPitchAngle_10) * (CenterMM.X - LeftTopMM.X), CenterMM.Y)
        MyANSI13Points.Add(LeftMidMM)
        'right
        Dim RightMidMM As New PointF(CenterMM.X + (mmPitchAngle_p5 / mmPitchAngle_10) * (RightTopMM.X - CenterMM.X), CenterMM.Y)
        MyANSI13Points.Add(RightMidMM)
        'top
        Dim TopMidMM As New PointF(CenterMM.X, CenterMM.Y + (mmPitchAngle_p5 / mmPitchAngle_10) * (LeftTopMM.Y - CenterMM.Y))
        ' Top and bottom apply the same ratio to the vertical half-extent; in the example, top is
        ' at y ≈ -4.9929 and bottom at +4.9929.
        MyANSI13Points.Add(TopMidMM)
        'bottom
        Dim BottomMidMM As New PointF(CenterMM.X, CenterMM.Y - (mmPitchAngle_p5 / mmPitchAngle_10) * (LeftTopMM.Y - CenterMM.Y))
        MyANSI13Points.Add(BottomMidMM)

        'corners

        MyANSI13Points.Add(LeftTopMM)
        MyANSI13Points.Add(RightTopMM)
        MyANSI13Points.Add(RightBottomMM)
        MyANSI13Points.Add(LeftBottomMM)

        ' The list holds nine points in order: center, then the left, right, top and bottom mid
        ' points, then left-top, right-top, right-bottom and left-bottom corners; SetROIArray
        ' keeps that order.
        mTestPoints = MyANSI13Points


    End Sub

End Class

''' <summary>
''' Built like ANSI13Points, but with the mid points exactly halfway to the edges and no corners.
''' </summary>
Public Class ANSI9Points
    Inherits TestPoints

    Private mTestPoints As List(Of PointF)
    Private mDetectorSize As Single


    Public Sub New(m As MeasurementBase, DetectorSize As Single)
        MyBase.New()
        Me.mMeasurement = m
        Me.mDetectorSize = DetectorSize
        MakeTestPoints()
        SetROIArray()
    End Sub

    Public Property DetectorSize As Single
        Get
            Return mDetectorSize
        End Get
        Set(value As Single)
            mDetectorSize = value
            MakeTestPoints()
            SetROIArray()
        End Set
    End Property
    Private Sub SetROIArray()

        Me.ROIArray = CustomROIList.MakeANSI14RectangularROIList(mTestPoints, New SizeF(Me.mDetectorSize, Me.mDetectorSize))

    End Sub
    'this makes the ANSI-14 9 test points SID RAD TM-27-fx

    Private Sub MakeTestPoints()

        Dim MySize As SizeF
        Dim myTestPoints As New List(Of PointF)


        MySize = New SizeF(mMeasurement.SizeMillimeters.Width / mMeasurement.PixelSize.Width, mMeasurement.SizeMillimeters.Height / mMeasurement.PixelSize.Height)
        'make a copy of ImageSizeLarge centered on measurement.Center
        Dim MyBounds As New RectangleF(mMeasurement.Center.X - mMeasurement.SizeMillimeters.Width / 2,
                  mMeasurement.Center.Y - mMeasurement.SizeMillimeters.Height / 2,
                  mMeasurement.SizeMillimeters.Width,
                  mMeasurement.SizeMillimeters.Height)


        Const ANSI416POINTSANGULARLIMIT = 0.8845 ' 30 degrees
        Const ANSI416POINTFIELDLIMIT = 1.0168 ' 30 degrees from corners)
        Dim LeftTopMM As New PointF(MyBounds.Left, MyBounds.Top)
        Dim RightTopMM As New PointF(MyBounds.Right, MyBounds.Top)
        Dim RightBottomMM As New PointF(MyBounds.Right, MyBounds.Bottom)
        Dim LeftBottomMM As New PointF(MyBounds.Left, MyBounds.Bottom)
        Dim CenterMM As PointF = mMeasurement.Center

        'create center and mid left/right/top/bottom points
        myTestPoints.Add(CenterMM)
        'left
        Dim LeftMidMM As New PointF(LeftTopMM.X + (CenterMM.X - LeftTopMM.X) / 2, CenterMM.Y)
        ' For example, with center x 0 and width 20, the left mid point is at -10 + 10/2 = -5.
        myTestPoints.Add(LeftMidMM)
        'right
        Dim RightMidMM As New PointF(CenterMM.X + (RightTopMM.X - CenterMM.X) / 2, CenterMM.Y)
        myTestPoints.Add(RightMidMM)
        'top
        Dim TopMidMM As New PointF(CenterMM.X, CenterMM.Y + (LeftTopMM.Y - CenterMM.Y) / 2)
        myTestPoints.Add(TopMidMM)
        'bottom
        Dim BottomMidMM As New PointF(CenterMM.X, CenterMM.Y - (LeftTopMM.Y - CenterMM.Y) / 2)
        myTestPoints.Add(BottomMidMM)


        ' The list holds five points in order: center, left, right, top, bottom.
        mTestPoints = myTestPoints


    End Sub

End Class

''' <summary>
''' Built like ANSI13Points, adding groups of points derived from the mid points through half-pixel
''' offsets and ratio-scaled steps.
''' </summary>
Public Class ANSI16Points
    Inherits TestPoints

    Private mTestPoints As List(Of PointF)
    Private mDetectorSize As Single
    Public Sub New(m As MeasurementBase, DetectorSize As Single)
        MyBase.New()
        Me.mMeasurement = m
        Me.mDetectorSize = DetectorSize
        MakeTestPoints()
        SetROIArray()
    End Sub
    Public Property DetectorSize As Single
        Get
            Return mDetectorSize
        End Get
        Set(value As Single)
            mDetectorSize = value
            MakeTestPoints()
            SetROIArray()
        End Set
    End Property
    Private Sub SetROIArray()

        Me.ROIArray = CustomROIList.MakeANSI14RectangularROIList(mTestPoints, New SizeF(Me.mDetectorSize, Me.mDetectorSize))

    End Sub
    'this makes the ANSI-14 16 test points SID RAD TM-27-fx
    Private Sub MakeTestPoints()

        'ANSI D5.30-1997
        'Table 25... Image Height of Image Encircling Field of View
        'Section 5.5.3
        'Image Height of Imaging(Revolved about Optical Axis at Fixed Point)
        Const mmPitchAngle_5 = 14.02D
        Const mmPitchAngle_10 = 14.04D
        Const mmPitchAngle_15 = 14.14D
        Const mmPitchAngle_20 = 14.32D
        Const mmPitchAngle_25 = 14.61D
        Const mmPitchAngle_30 = 15.03D

        Dim MySize As SizeF
        Dim MyANSI16Points As New List(Of PointF)
        'sorted assuming ImageSizeLarge is 30 degrees
        Dim MySizeMillimeters As New SizeF(mMeasurement.SizeMillimeters.Width / mMeasurement.PixelSize.Width, mMeasurement.SizeMillimeters.Height / mMeasurement.PixelSize.Height)
        'make a copy of ImageSize centered on measurement.Center
        Dim MyBounds As New RectangleF(mMeasurement.Center.X - mMeasurement.SizeMillimeters.Width / 2,
                  mMeasurement.Center.Y - mMeasurement.SizeMillimeters.Height / 2,
                  mMeasurement.SizeMillimeters.Width,
                  mMeasurement.SizeMillimeters.Height)

        Const ANSI416POINTSANGULARLIMIT = 0.8845 ' 30 degrees
        Const ANSI416POINTFIELDLIMIT = 1.0168 ' 30 degrees from corners)
        Dim LeftTopMM As New PointF(MyBounds.Left, MyBounds.Top)
        Dim RightTopMM As New PointF(MyBounds.Right, MyBounds.Top)
        Dim RightBottomMM As New PointF(MyBounds.Right, MyBounds.Bottom)
        Dim LeftBottomMM As New PointF(MyBounds.Left, MyBounds.Bottom)
        Dim CenterMM As PointF = mMeasurement.Center

        'create 16 points
        'ANNULAR ZONE 25-30 TENTHS OF THE FCL
        'center 
        MyANSI16Points.Add(CenterMM)
        'midway to:
        'left
        MySize = MySizeMillimeters
        ' Same center and mid points as ANSI13Points, using the ratio 14.02/14.04.
        Dim LeftMidMM As New PointF(CenterMM.X - (mmPitchAngle_5 / mmPitchAngle_10) * (CenterMM.X - LeftTopMM.X), CenterMM.Y)
        MyANSI16Points.Add(LeftMidMM)
        'right
        Dim RightMidMM As New PointF(CenterMM.X + (mmPitchAngle_5 / mmPitchAngle_10) * (RightTopMM.X - CenterMM.X), CenterMM.Y)
        MyANSI16Points.Add(RightMidMM)
        'top
        Dim TopMidMM As New PointF(CenterMM.X, CenterMM.Y + (mmPitchAngle_5 / mmPitchAngle_10) * (LeftTopMM.Y - CenterMM.Y))
        MyANSI16Points.Add(TopMidMM)
        'bottom
        Dim BottomMidMM As New PointF(CenterMM.X, CenterMM.Y - (mmPitchAngle_5 / mmPitchAngle_10) * (LeftTopMM.Y - CenterMM.Y))
        MyANSI16Points.Add(BottomMidMM)

        'separate 16 point sets --> 
        'and shift to form funtions
        'ANNULAR ZONE 20-25 TENTHS OF THE FCL

        'midway to:
        'left
        MySize = MySizeMillimeters

        ' MySize.Width is millimeters per pixel across, so this moves the left mid point half a
        ' pixel left and half a pixel up in y. Width is used for both axes. For example, 20 mm
        ' over 400 pixels gives 0.05, so the shift is 0.025 mm.
        Dim LeftMidNEMM As New PointF(LeftMidMM.X - MySize.Width / 2, LeftMidMM.Y - MySize.Width / 2)
        MyANSI16Points.Add(LeftMidNEMM)
        'right
        Dim RightMidNEMM As New PointF(RightMidMM.X + MySize.Width / 2, RightMidMM.Y - MySize.Width / 2)
        MyANSI16Points.Add(RightMidNEMM)
        'top
        Dim TopMidNEMM As New PointF(TopMidMM.X + (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2, TopMidMM.Y - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2)
        ' For top and bottom, the offset is r × (Left - Center.X) / 2, with r = 14.04/14.14 ≈
        ' 0.99293. With half-width 10 this is about -4.9646, so X moves left by 4.9646 and Y grows
        ' by 4.9646.
        MyANSI16Points.Add(TopMidNEMM)
        'bottom
        Dim BottomMidNEMM As New PointF(BottomMidMM.X + (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2, BottomMidMM.Y - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2)
        MyANSI16Points.Add(BottomMidNEMM)
        'separate 16 point sets --> 
        'and shift to form funtions
        'ANNULAR ZONE 20-25 TENTHS OF THE FCL
        'midway to:
        'left
        Dim LeftMidNWMM As New PointF(LeftMidMM.X + MySize.Width / 2, LeftMidMM.Y - MySize.Width / 2)
        ' The NW points reverse the NE points' X shift and keep their Y shift; for top and bottom
        ' this moves X right by 4.9646 in the example.
        MyANSI16Points.Add(LeftMidNWMM)
        'right
        Dim RightMidNWMM As New PointF(RightMidMM.X - MySize.Width / 2, RightMidMM.Y - MySize.Width / 2)
        MyANSI16Points.Add(RightMidNWMM)
        'top
        Dim TopMidNWMM As New PointF(TopMidMM.X - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2, TopMidMM.Y - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2)
        MyANSI16Points.Add(TopMidNWMM)
        'bottom
        Dim BottomMidNWMM As New PointF(BottomMidMM.X - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2, BottomMidMM.Y - (mmPitchAngle_10 / mmPitchAngle_15) * (LeftTopMM.X - CenterMM.X) / 2)
        MyANSI16Points.Add(BottomMidNWMM)
        'ANNULAR ZONE 25-30 TENTHS OF THE FCL
        'midway to:
        'left
        Dim LeftMidSWMM As New PointF(LeftMidNWMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (LeftMidNWMM.X - LeftMidMM.X),
                                      LeftMidNWMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (LeftMidNWMM.Y - LeftMidMM.Y))
        ' Each SW point steps away from its mid point past the NW point: P = NW + r × (NW - Mid),
        ' with r = 14.14/14.32 ≈ 0.98743. For example, if NW - Mid is (0.025, -0.025), P lies
        ' about (0.0247, -0.0247) beyond NW.
        MyANSI16Points.Add(LeftMidSWMM)
        'right
        Dim RightMidSWMM As New PointF(RightMidNWMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (RightMidNWMM.X - RightMidMM.X),
                                       RightMidNWMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (RightMidNWMM.Y - RightMidMM.Y))
        MyANSI16Points.Add(RightMidSWMM)
        'top
        Dim TopMidSWMM As New PointF(TopMidNWMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (TopMidNWMM.X - TopMidMM.X),
                                     TopMidNWMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (TopMidNWMM.Y - TopMidMM.Y))
        MyANSI16Points.Add(TopMidSWMM)
        'bottom
        Dim BottomMidSWMM As New PointF(BottomMidNWMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (BottomMidNWMM.X - BottomMidMM.X),
                                        BottomMidNWMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (BottomMidNWMM.Y - BottomMidMM.Y))
        MyANSI16Points.Add(BottomMidSWMM)
        'separate 16 point sets --> 
        'and shift to form funtions
        'ANNULAR ZONE 20-25 TENTHS OF THE FCL
        Dim LeftMidSEMM As New PointF(LeftMidNEMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (LeftMidNEMM.X - LeftMidMM.X),
                                      LeftMidNEMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (LeftMidNEMM.Y - LeftMidMM.Y))
        ' The SE points repeat that step from the NE points.
        MyANSI16Points.Add(LeftMidSEMM)
        'right
        Dim RightMidSEMM As New PointF(RightMidNEMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (RightMidNEMM.X - RightMidMM.X),
                                       RightMidNEMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (RightMidNEMM.Y - RightMidMM.Y))
        MyANSI16Points.Add(RightMidSEMM)
        'top
        Dim TopMidSEMM As New PointF(TopMidNEMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (TopMidNEMM.X - TopMidMM.X),
                                     TopMidNEMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (TopMidNEMM.Y - TopMidMM.Y))
        MyANSI16Points.Add(TopMidSEMM)
        'bottom
        Dim BottomMidSEMM As New PointF(BottomMidNEMM.X + (mmPitchAngle_15 / mmPitchAngle_20) * (BottomMidNEMM.X - BottomMidMM.X),
                                        BottomMidNEMM.Y + (mmPitchAngle_15 / mmPitchAngle_20) * (BottomMidNEMM.Y - BottomMidMM.Y))
        MyANSI16Points.Add(BottomMidSEMM)
        'ANGULAR 30 DEGREES

        'midway to:
        'left
        MyANSI16Points.Add(LeftTopMM)
        'right
        MyANSI16Points.Add(RightTopMM)
        'top
        MyANSI16Points.Add(RightBottomMM)
        'bottom
        MyANSI16Points.Add(LeftBottomMM)
        ' The list holds 25 points in order: center, the four mid points, then NE, NW, SW and SE
        ' groups of four in left, right, top, bottom order, then the four corners.
        mTestPoints = MyANSI16Points

    End Sub

End Class
