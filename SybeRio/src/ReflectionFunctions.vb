' Finds concrete classes that derive from a given base type in the DLLs of the application's
' directory, and uses that search to turn XML into objects and to turn text into colors. Each scan
' lists the directory's DLL files and skips any file whose name contains a fragment from
' DLLNamesToIgnore. It loads the remaining files and examines their exported types. The fragment
' list is rebuilt on each call and ends with whatever list was last given to
' CustomDLLNamesToIgnore. ReadXML takes the class name from an XML element, creates the object
' through GetChildInstanceByClassName and fills its writable properties from child elements, using
' GetColorFromName for colors. Scan results are not cached, so every lookup loads and scans the
' directory again.
Imports System.Reflection
Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Public Module ReflectionFunctions

    ''' <summary>
    ''' These flags are passed to InvokeMember so that it runs a constructor of the named type,
    ''' public or not, instead of a method. Because no arguments are passed, the parameterless
    ''' constructor is the one chosen.
    ''' </summary>
    Public Const c_bf As BindingFlags = BindingFlags.DeclaredOnly Or _
        BindingFlags.Instance Or _
        BindingFlags.Public Or _
        BindingFlags.NonPublic Or _
        BindingFlags.CreateInstance

    ''' <summary>
    ''' Used by every scan that relies on the default ignore list. CustomDLLNamesToIgnore replaces
    ''' it as a whole and keeps the caller's reference, so later edits to that list also take
    ''' effect.
    ''' </summary>
    Dim mCustomDLLNamesToIgnore As New List(Of String)

#Region " User Functions "

    ''' <summary>
    ''' Copies the result of ListOfTypeToListOfListItems into an array. An empty type list, or one
    ''' holding only abstract types, gives a zero-length array: ReDim to -1 discards the initial
    ''' one-element array, and the copy loop then does not run.
    ''' </summary>
    Public Function ListOfTypeToArrayOfListItems(ByVal TypeList As List(Of System.Type)) As ListItem()

        Dim arrList() As ListItem = New ListItem(0) {}
        Dim listListItems As List(Of ListItem)
        Dim i As Integer

        listListItems = ListOfTypeToListOfListItems(TypeList)
        ReDim arrList(listListItems.Count - 1)

        For i = 0 To arrList.GetUpperBound(0)
            arrList(i) = listListItems(i)

        Next

        Return arrList

    End Function

    ''' <summary>
    ''' Builds one item for each non-abstract type, keyed by the type's position in TypeList rather
    ''' than its position in the result. For example, [A (abstract), B, C] gives items (1, B) and
    ''' (2, C), so a key can later index back into the same TypeList.
    ''' </summary>
    Public Function ListOfTypeToListOfListItems(ByVal TypeList As List(Of System.Type)) As List(Of ListItem)

        Dim ListItemList As New List(Of ListItem)
        Dim i As Integer

        For i = 0 To TypeList.Count - 1

            If TypeList(i).IsAbstract Then     ' Always ignore the Abstract class
                Continue For
            Else
                ListItemList.Add(New ListItem(i, TypeList(i).Name))
            End If

        Next

        Return ListItemList

    End Function

    ''' <summary>
    ''' Returns a list of child types of the specified basetype. Don't return the types that have higher inheritance.
    ''' </summary>
    Public Function GetTypeListofChildren(ByVal BaseClassType As System.Type, _
                                          ByVal InheritedTypesToIgnore As List(Of System.Type)) As List(Of System.Type)

        ' Uses the built-in fragments plus any custom names, so a file whose name contains any of
        ' them is never loaded.
        Return GetTypeListofChildren(BaseClassType, _
                                     InheritedTypesToIgnore, _
                                     DLLNamesToIgnore())

    End Function

    ''' <summary>
    ''' Returns every type of the type argument.
    ''' </summary>
    Public Function GetTypeListofAllChildren(ByVal BaseClassType As System.Type) As List(Of System.Type)

        Return GetTypeListofAllChildren(BaseClassType, _
                                        DLLNamesToIgnore())

    End Function

    ''' <summary>
    ''' A file is skipped when its file name contains any of these names. Names set through
    ''' CustomDLLNamesToIgnore are appended at the end.
    ''' </summary>
    Public Function DLLNamesToIgnore() As List(Of String)

        ' A new list is built on each call, so a caller can modify the returned list without
        ' affecting later scans. An entry without an extension matches any file name that contains
        ' that fragment.
        Dim ListOfDLLNames As New List(Of String)
        ListOfDLLNames.Add("CameraImage30.dll")
        ListOfDLLNames.Add("CameraImage31.dll")
        ListOfDLLNames.Add("PMEngine30.dll")
        ListOfDLLNames.Add("PMEngine31.dll")
        ListOfDLLNames.Add("DaltaRen30.dll")
        ListOfDLLNames.Add("DaltaRen31.dll")
        ListOfDLLNames.Add("SybeRio")
        ListOfDLLNames.Add("RiImage20.dll")
        ListOfDLLNames.Add("RiOleDbEngine.dll")
        ListOfDLLNames.Add("RiSqlEngine.dll")
        ListOfDLLNames.Add("Spectrometer30.dll")
        ListOfDLLNames.Add("Spectrometer31.dll")
        ListOfDLLNames.Add("TSEngine31.dll")
        ListOfDLLNames.Add("UniControl.NET")
        ListOfDLLNames.Add("UniTransform.NET")
        ListOfDLLNames.Add("Atmel.dll")
        ListOfDLLNames.Add("fusion.dll")
        ListOfDLLNames.Add("IntelHexParser.dll")
        ListOfDLLNames.Add("LibUsbDotNet.dll")
        ListOfDLLNames.Add("PacketDotNet.dll")
        ListOfDLLNames.Add("SharpPcap.dll")
        ListOfDLLNames.Add("System.Reactive.dll")
        ListOfDLLNames.Add("System.Reactive.Windows.Threading.dll")
        ListOfDLLNames.Add("Utilities.dll")
        ListOfDLLNames.Add("Utilities.Wpf.dll")
        ListOfDLLNames.Add("WinUSBNet.dll")
        ListOfDLLNames.Add("AD9928Registers.dll")
        ListOfDLLNames.Add("RZ.AppFx.Common.dll")
        ListOfDLLNames.Add("RZ.AppFx.ViewModel.dll")
        ListOfDLLNames.Add("ICSharpCode.SharpZipLib30.dll")
        ListOfDLLNames.Add("ICSharpCode.SharpZipLib.dll")
        ListOfDLLNames.Add("Interop.ADODB.dll")
        ListOfDLLNames.Add("Interop.ADOX.dll")
        ListOfDLLNames.Add("Interop.APOGEELib.dll")
        ListOfDLLNames.Add("Interop.CMLCOMLib.dll")
        ListOfDLLNames.Add("Interop.JRO.dll")
        ListOfDLLNames.Add("Interop.SMIENGINELib.dll")
        ListOfDLLNames.Add("Interop.TDriveProfile.dll")
        ListOfDLLNames.Add("NETTDrive")
        ListOfDLLNames.Add("NDde.dll")
        ListOfDLLNames.Add("office.dll")
        ListOfDLLNames.Add("Ri.Excel9.Interop.dll")
        ListOfDLLNames.Add("zlibwapi")
        ListOfDLLNames.Add("zlib1.dll")
        ListOfDLLNames.Add("MSBuildVersioning.dll")
        ListOfDLLNames.Add("Microsoft.Practices.Prism.dll")
        ListOfDLLNames.Add("Microsoft.Practices.Prism.Interactivity.dll")
        ListOfDLLNames.Add("Microsoft.Practices.Prism.MefExtensions.dll")
        ListOfDLLNames.Add("Microsoft.Practices.Prism.UnityExtensions.dll")
        ListOfDLLNames.Add("Microsoft.Practices.ServiceLocation.dll")
        ListOfDLLNames.Add("Microsoft.Practices.Unity.dll")
        ListOfDLLNames.Add("NationalInstruments.Common.dll")
        ListOfDLLNames.Add("NationalInstruments.NiLmClientDLL.dll")
        ListOfDLLNames.Add("NationalInstruments.Common.Native.dll")
        ListOfDLLNames.Add("NationalInstruments.DAQmx.dll")
        ListOfDLLNames.Add("nidmxfu.dll")
        ListOfDLLNames.Add("nimdbgu.dll")
        ListOfDLLNames.Add("nimercu.dll")
        ListOfDLLNames.Add("nimstsu.dll")
        ListOfDLLNames.Add("niorbu.dll")
        ListOfDLLNames.Add("nipalu.dll")
        ListOfDLLNames.Add("sx32w.dll")
        ListOfDLLNames.Add("RIHWSty31.dll")
        ListOfDLLNames.Add("RIHWSty30.dll")
        ListOfDLLNames.Add("AedUtils.dll")
        ListOfDLLNames.Add("BitStream.dll")
        ListOfDLLNames.Add("DeltaFunction.dll")
        ListOfDLLNames.Add("Empire.dll")
        ListOfDLLNames.Add("Xceed")

        ' Add any project-specific DLL Names from the list
        ListOfDLLNames.AddRange(mCustomDLLNamesToIgnore)

        Return ListOfDLLNames

    End Function

    ''' <summary>
    ''' Write-only. The list is kept by reference and appended after the built-in names on every
    ''' later call of DLLNamesToIgnore. Setting it to Nothing makes DLLNamesToIgnore throw, because
    ''' AddRange rejects a null collection.
    ''' </summary>
    Public WriteOnly Property CustomDLLNamesToIgnore As List(Of String)
        Set(value As List(Of String))
            mCustomDLLNamesToIgnore = value
        End Set
    End Property

    ''' <summary>
    ''' Scans every DLL in the application directory and returns the concrete classes assignable to
    ''' BaseClassType, leaving out any class assignable to a type in InheritedTypesToIgnore. An
    ''' assembly that fails to load, or fails to list its exported types, is skipped. An exception
    ''' while testing one type skips only that type. The result follows the file order from
    ''' Directory.GetFiles and the type order within each assembly, except that a replaced duplicate
    ''' moves to the end.
    ''' </summary>
    Public Function GetTypeListofChildren(ByVal BaseClassType As System.Type, _
                                          ByVal InheritedTypesToIgnore As List(Of System.Type), _
                                          ByVal DLLnamesToIgnore As List(Of String)) As List(Of System.Type)

        Dim TypeArray() As System.Type

        Dim ListOfChildrenTypes As New List(Of Type)
        ' The scanned directory is the one that holds the running application, not the current
        ' working directory.
        Dim DirectoryPath As String = My.Application.Info.DirectoryPath
        Dim ECFilePaths() As String
        Dim TypeExists As Boolean

        If Not ListOfChildrenTypes Is Nothing AndAlso ListOfChildrenTypes.Count > 0 Then
            Return ListOfChildrenTypes
        End If

        ' A missing directory gives an empty list rather than Nothing, so callers can iterate the
        ' result without a null check.
        If Not Directory.Exists(DirectoryPath) Then
            Return New List(Of System.Type)
        Else

            ' Find all the dll's in the directory.
            ECFilePaths = Directory.GetFiles(DirectoryPath, "*.dll")

            ' Now find if these dlls import anything for the specified Inheritance
            ListOfChildrenTypes = New List(Of Type)
            TypeExists = False
            For Each ECFile As String In ECFilePaths

                ' Only load the assembly if it is not in the DLL names to ignore
                Dim NewAssembly As System.Reflection.Assembly
                Try
                    Dim ignoreDLL As Boolean = False
                    ' The Contains test is ordinal and therefore case-sensitive. For example, the
                    ' fragment SybeRio skips SybeRio.Tools.dll but not syberio.tools.dll.
                    For Each DLLname As String In DLLnamesToIgnore
                        ' This is a substring test on the file name. A name therefore also matches
                        ' a longer file name.
                        If Path.GetFileName(ECFile).Contains(DLLname) Then
                            ignoreDLL = True
                            Exit For  ' No need to look in the rest of the names to ignore.
                        End If
                    Next

                    If ignoreDLL Then
                        Continue For
                    End If

                    ' LoadFrom keeps the assembly loaded for the rest of the process, so every
                    ' scanned DLL stays loaded even when none of its types qualify.
                    NewAssembly = System.Reflection.Assembly.LoadFrom(ECFile)

                Catch ex As Exception
                    Continue For
                End Try

                Try
                    ' Only public types are considered. An assembly whose exported types cannot be
                    ' resolved, for instance because a dependency is missing, is skipped as a
                    ' whole.
                    TypeArray = NewAssembly.GetExportedTypes()

                Catch ex As Exception
                    Continue For
                End Try


                For Each SingleType As Type In TypeArray

                    TypeExists = False

                    Try
                        ' IsAssignableFrom is also true for BaseClassType itself, so a concrete
                        ' base class appears in its own result.
                        If SingleType.IsClass AndAlso
                            BaseClassType.IsAssignableFrom(SingleType) AndAlso
                            Not SingleType.IsAbstract Then

                            ' Don't add the inherited types to ignore.
                            Dim VeryParentExists As Boolean = False
                            For Each VeryParentType As System.Type In InheritedTypesToIgnore
                                ' An ignored type excludes itself as well as every class that
                                ' derives from it or implements it.
                                If VeryParentType.IsAssignableFrom(SingleType) Then
                                    VeryParentExists = True
                                    Exit For
                                End If
                            Next

                            If VeryParentExists Then
                                Continue For
                            End If


                            ' Throw out the duplicates.
                            For Each Child As Type In ListOfChildrenTypes
                                ' Duplicates are detected by simple Name only, so same-named
                                ' classes in different namespaces collide and only one survives.
                                ' The newer linker timestamp wins: if A.dll was built later than
                                ' B.dll and both define Foo, the Foo from B.dll is removed and the
                                ' one from A.dll is appended. An equal or older timestamp keeps
                                ' the entry already present.
                                If SingleType.Name = Child.Name Then

                                    'Replace the old dll with the new one if it's newer then the old one
                                    If DateTime.Compare(RetrieveLinkerTimestamp(SingleType.Assembly.Location), RetrieveLinkerTimestamp(Child.Assembly.Location)) > 0 Then
                                        ' Removing from the list being enumerated works here only
                                        ' because Exit For leaves the enumeration immediately
                                        ' afterwards.
                                        ListOfChildrenTypes.Remove(Child)
                                    Else
                                        TypeExists = True
                                    End If
                                    Exit For
                                End If
                            Next
                            If Not TypeExists Then
                                ListOfChildrenTypes.Add(SingleType)
                            End If

                        End If

                    Catch ex As Exception

                    End Try


                Next

            Next

            Return ListOfChildrenTypes

        End If

    End Function

    ''' <summary>
    ''' Runs the same scan as GetTypeListofChildren without the InheritedTypesToIgnore filter. It
    ''' returns every concrete class assignable to BaseClassType at any depth of inheritance, with
    ''' the same duplicate-by-name rule.
    ''' </summary>
    Public Function GetTypeListofAllChildren(ByVal BaseClassType As System.Type, _
                                             ByVal DLLnamesToIgnore As List(Of String)) As List(Of System.Type)

        Dim TypeArray() As System.Type

        Dim ListOfChildrenTypes As New List(Of Type)
        Dim DirectoryPath As String = My.Application.Info.DirectoryPath
        Dim RIDllFilePaths() As String
        Dim TypeExists As Boolean

        If Not ListOfChildrenTypes Is Nothing AndAlso ListOfChildrenTypes.Count > 0 Then
            Return ListOfChildrenTypes
        End If

        If Not Directory.Exists(DirectoryPath) Then
            Return New List(Of System.Type)
        Else

            ' Find all the dll's in the directory.
            RIDllFilePaths = Directory.GetFiles(DirectoryPath, "*.dll")

            ' Now find if these dlls import anything for the specified Inheritance
            ListOfChildrenTypes = New List(Of Type)
            TypeExists = False
            For Each RIDllFile As String In RIDllFilePaths

                ' Only load the top level assembly if it is not in the Dll names to ignore
                Dim NewAssembly As System.Reflection.Assembly
                Try
                    Dim ignoreDLL As Boolean = False
                    For Each DLLname As String In DLLnamesToIgnore
                        If Path.GetFileName(RIDllFile).Contains(DLLname) Then
                            ignoreDLL = True
                            Exit For  ' No need to look in the rest of the names to ignore.
                        End If
                    Next

                    If ignoreDLL Then
                        Continue For
                    End If


                    NewAssembly = System.Reflection.Assembly.LoadFrom(RIDllFile)

                Catch ex As Exception
                    Continue For
                End Try

                Try
                    TypeArray = NewAssembly.GetExportedTypes()

                Catch ex As Exception
                    Continue For
                End Try


                For Each SingleType As Type In TypeArray

                    TypeExists = False

                    Try
                        If SingleType.IsClass AndAlso
                            BaseClassType.IsAssignableFrom(SingleType) AndAlso
                            Not SingleType.IsAbstract Then

                            ' Throw out the duplicates.
                            For Each Child As Type In ListOfChildrenTypes
                                If SingleType.Name = Child.Name Then

                                    'Replace the old dll with the new one if it's newer then the old one
                                    If DateTime.Compare(RetrieveLinkerTimestamp(SingleType.Assembly.Location), RetrieveLinkerTimestamp(Child.Assembly.Location)) > 0 Then
                                        ListOfChildrenTypes.Remove(Child)
                                    Else
                                        TypeExists = True
                                    End If
                                    Exit For
                                End If
                            Next
                            If Not TypeExists Then
                                ListOfChildrenTypes.Add(SingleType)
                            End If

                        End If

                    Catch ex As Exception

                    End Try


                Next

            Next

            Return ListOfChildrenTypes

        End If

    End Function

    Public Function GetTypeByStringName(ByVal stringNameOfType As String) As System.Type

        Return GetTypeByStringName(stringNameOfType, DLLNamesToIgnore)

    End Function

    ''' <summary>
    ''' Returns the first public class whose simple name equals stringNameOfType, searching the DLLs
    ''' in directory order. Unlike the list scans there is no timestamp comparison, so when two
    ''' files hold same-named classes, the file listed first wins. Returns Nothing when the
    ''' directory is missing or no class matches.
    ''' </summary>
    Public Function GetTypeByStringName(ByVal stringNameOfType As String, _
                                        ByVal DLLnamesToIgnore As List(Of String)) As System.Type

        Dim TypeArray() As System.Type
        Dim DirectoryPath As String = My.Application.Info.DirectoryPath
        Dim RIDllFilePaths() As String

        If Not Directory.Exists(DirectoryPath) Then
            Return Nothing
        Else

            ' Find all the dll's in the directory.
            RIDllFilePaths = Directory.GetFiles(DirectoryPath, "*.dll")

            ' Now find if these dlls import anything for the specified Inheritance
            For Each RIDllFile As String In RIDllFilePaths

                ' Only load the top level assembly if it is not in the Dll names to ignore
                Dim NewAssembly As System.Reflection.Assembly
                Try
                    Dim ignoreDLL As Boolean = False
                    For Each DLLname As String In DLLnamesToIgnore
                        If Path.GetFileName(RIDllFile).Contains(DLLname) Then
                            ignoreDLL = True
                            Exit For  ' No need to look in the rest of the names to ignore.
                        End If
                    Next

                    If ignoreDLL Then
                        Continue For
                    End If

                    NewAssembly = System.Reflection.Assembly.LoadFrom(RIDllFile)

                Catch ex As Exception
                    Continue For
                End Try

                Try
                    TypeArray = NewAssembly.GetExportedTypes()

                Catch ex As Exception
                    Continue For
                End Try


                For Each SingleType As Type In TypeArray

                    If SingleType.IsClass AndAlso SingleType.Name = stringNameOfType Then
                        Return SingleType
                    End If

                Next

            Next

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Retrieves the linker timestamp. 
    ''' </summary>
    ''' <param name="filePath">The file path.</param>
    ''' <returns>The linker timestamp, in local time.</returns>
    Private Function RetrieveLinkerTimestamp(ByVal filePath As String) As DateTime

        ' Reads the first 2048 bytes of the file and takes the 32-bit value at byte 60 as the
        ' offset of the PE header. It then reads the 32-bit seconds-since-1970 count 8 bytes past
        ' that offset, following the PE file layout. If the header does not lie within those 2048
        ' bytes, ToInt32 throws; in the list scans that exception is caught and the type being
        ' tested is dropped.
        Const PeHeaderOffset As Integer = 60
        Const LinkerTimestampOffset As Integer = 8
        Dim b(2047) As Byte
        Dim s As Stream = Nothing
        Dim i As Integer
        Dim dt As DateTime
        Try
            s = New FileStream(filePath, FileMode.Open, FileAccess.Read)
            s.Read(b, 0, 2048)
        Finally
            If (s IsNot Nothing) Then
                s.Close()
            End If
        End Try

        i = System.BitConverter.ToInt32(b, PeHeaderOffset)
        Dim SecondsSince1970 As Integer = System.BitConverter.ToInt32(b, i + LinkerTimestampOffset)

        ' Example: a stored count of 86400 gives 2 January 1970 00:00 before the zone adjustment.
        ' Only the whole-hour part of the local UTC offset is then added.
        dt = New DateTime(1970, 1, 1, 0, 0, 0)
        dt = dt.AddSeconds(SecondsSince1970)

        '   The linker timestamp is in GMT, not in the local time-zone of this machine.
        '   To get the Exact time of our Time-Zone, add our offset.
        dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)
        Return dt

    End Function

#End Region


#Region " XML Functions "
    ''' <summary>
    ''' Returns the public properties of the type, both instance and shared, leaving out those
    ''' marked XmlIgnore. A Nothing type gives Nothing, which ReadXML treats as nothing to fill.
    ''' </summary>
    Private Function GetChildPropertyListForXML(ByVal ChildClassType As System.Type) As List(Of PropertyInfo)

        If ChildClassType Is Nothing Then
            Return Nothing
        End If

        Dim ListofProperties As New List(Of PropertyInfo)
        Dim CurrentProperty As PropertyInfo

        For Each CurrentProperty In ChildClassType.GetProperties()

            If Not CurrentProperty.IsDefined(GetType(System.Xml.Serialization.XmlIgnoreAttribute), False) Then
                ListofProperties.Add(CurrentProperty)
            End If
        Next

        Return ListofProperties

    End Function

    ''' <summary>
    ''' Runs a full directory scan for concrete subclasses of T on each call, then creates the first
    ''' class whose simple name matches, using its parameterless constructor whether public or not.
    ''' A missing class, or a constructor that throws, gives Nothing, the default of T.
    ''' </summary>
    Public Function GetChildInstanceByClassName(Of T)(ByVal ChildClassName As String) As T

        Dim ChildTypeList As List(Of Type) = GetTypeListofAllChildren(GetType(T))

        For Each EachType As System.Type In ChildTypeList
            If EachType.Name = ChildClassName Then
                Try
                    Return CType(EachType.InvokeMember(Nothing, c_bf, Nothing, Nothing, Nothing), T)
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' ReadOuterXml consumes the reader's current element with all its children and leaves the
    ''' reader on the following node. The resolver is cleared so that external DTDs and entities are
    ''' not fetched.
    ''' </summary>
    Public Function ReadXML(Of T)(ByVal reader As XmlReader) As T

        Dim RootXmlDoc As New XmlDocument
        RootXmlDoc.XmlResolver = Nothing
        RootXmlDoc.LoadXml(reader.ReadOuterXml())
        Return ReadXML(Of T)(RootXmlDoc)

    End Function

    ''' <summary>
    ''' Expects a wrapper element whose first child element is named after the class to create. For
    ''' example,
    ''' &lt;Root&gt;&lt;MyShape&gt;&lt;Width&gt;3&lt;/Width&gt;&lt;/MyShape&gt;&lt;/Root&gt; creates
    ''' MyShape and sets its Width property to 3.
    ''' </summary>
    Public Function ReadXML(Of T)(ByVal RootXmlDoc As XmlDocument) As T

        Dim XmlRoot As New XmlTextReader(RootXmlDoc.OuterXml, XmlNodeType.Element, Nothing)
        XmlRoot.XmlResolver = Nothing
        ' ReadStartElement consumes the wrapper's start tag, so the reader's Name is then that of
        ' the next node, the class element.
        XmlRoot.ReadStartElement()

        Dim ChildInstance As T = GetChildInstanceByClassName(Of T)(XmlRoot.Name)

        If ChildInstance Is Nothing Then
            Return Nothing
        End If

        Dim ListOfProperties As List(Of PropertyInfo) = GetChildPropertyListForXML(ChildInstance.GetType)

        If ListOfProperties Is Nothing Then
            Return ChildInstance
        End If

        Dim ChildXMLDoc As New XmlDocument
        ChildXMLDoc.XmlResolver = Nothing
        ' Loads the class element and its children into a separate document, so the property
        ' searches below look only inside that element.
        ChildXMLDoc.LoadXml(XmlRoot.ReadOuterXml())

        For Each SingleProperty As PropertyInfo In ListOfProperties

            If SingleProperty Is Nothing Then Continue For

            If SingleProperty.CanWrite Then  ' Only care if we can write to the property.
                ' The //Name path finds the first element with that name at any depth, in document
                ' order, so a nested element that shares a property's name can be picked if it
                ' comes first.
                Dim xmlChildNode As XmlNode = ChildXMLDoc.SelectSingleNode("//" & SingleProperty.Name)
                ' When no element carries the property's own name, falls back to the element name
                ' from the property's first XmlElement attribute.
                If xmlChildNode Is Nothing AndAlso SingleProperty.IsDefined(GetType(System.Xml.Serialization.XmlElementAttribute), False) Then
                    xmlChildNode = ChildXMLDoc.SelectSingleNode("//" & CType(SingleProperty.GetCustomAttributes(GetType(System.Xml.Serialization.XmlElementAttribute), False)(0), Xml.Serialization.XmlElementAttribute).ElementName)
                End If
                If xmlChildNode Is Nothing Then Continue For

                Dim propertyValue As String = xmlChildNode.InnerText

                Dim valuesetobject As Object = Nothing
                ' Dispatch is on the type's simple name. A type that is not listed and is not an
                ' enum leaves valuesetobject as Nothing, so the property is skipped. The
                ' conversions apply Visual Basic CType to the text without a guard, so text that
                ' does not parse raises an exception out of ReadXML.
                Select Case SingleProperty.PropertyType.Name
                    Case "Int64"
                        valuesetobject = CType(propertyValue, Int64)

                    Case "UInt32"  ' IpAddressV4
                        valuesetobject = CType(propertyValue, UInt32)

                    Case "Int32"
                        valuesetobject = CType(propertyValue, Int32)

                    Case "Int16"
                        valuesetobject = CType(propertyValue, Int16)

                    Case "UInt16"
                        valuesetobject = CType(propertyValue, UInt16)

                    Case "Single"
                        valuesetobject = CType(propertyValue, Single)

                    Case "Double"
                        valuesetobject = CType(propertyValue, Double)

                    Case "String"
                        valuesetobject = CType(propertyValue, String)

                    Case "Boolean"
                        valuesetobject = CType(propertyValue, Boolean)

                    Case "ULong"
                        valuesetobject = CType(propertyValue, ULong)

                    Case "UInt64"
                        valuesetobject = CType(propertyValue, ULong)

                    ' A property whose type is named Mode receives a Byte. For example, the text 2
                    ' gives the Byte 2.
                    Case "Mode"   ' U8 = byte
                        valuesetobject = CType(propertyValue, Byte)

                    Case "Size"
                        ' Size, SizeF, Point and PointF are read from named child elements, not
                        ' from the element's own text. If a child element is missing,
                        ' SelectSingleNode returns Nothing and the InnerText access throws.
                        Dim value1 As Integer = CInt(xmlChildNode.SelectSingleNode("Width").InnerText)
                        Dim value2 As Integer = CInt(xmlChildNode.SelectSingleNode("Height").InnerText)
                        Dim NewSize As New Size(value1, value2)
                        valuesetobject = NewSize

                    Case "SizeF"
                        Dim value1 As Single = CSng(xmlChildNode.SelectSingleNode("Width").InnerText)
                        Dim value2 As Single = CSng(xmlChildNode.SelectSingleNode("Height").InnerText)
                        Dim NewSize As New SizeF(value1, value2)
                        valuesetobject = NewSize

                    Case "Point"
                        Dim value1 As Integer = CInt(xmlChildNode.SelectSingleNode("X").InnerText)
                        Dim value2 As Integer = CInt(xmlChildNode.SelectSingleNode("Y").InnerText)
                        Dim NewPoint As New Point(value1, value2)
                        valuesetobject = NewPoint

                    Case "PointF"
                        Dim value1 As Single = CSng(xmlChildNode.SelectSingleNode("X").InnerText)
                        Dim value2 As Single = CSng(xmlChildNode.SelectSingleNode("Y").InnerText)
                        Dim NewPoint As New PointF(value1, value2)
                        valuesetobject = NewPoint

                    Case "PatternColor"
                        ' Each of R, G and B must be between 0 and 255, or Color.FromArgb throws.
                        ' This overload always produces a fully opaque color.
                        Dim value1 As Integer = CInt(xmlChildNode.SelectSingleNode("R").InnerText)
                        Dim value2 As Integer = CInt(xmlChildNode.SelectSingleNode("G").InnerText)
                        Dim value3 As Integer = CInt(xmlChildNode.SelectSingleNode("B").InnerText)
                        valuesetobject = New PatternColor(Color.FromArgb(value1, value2, value3))

                    Case "Color"
                        valuesetobject = GetColorFromName(propertyValue)

                    Case Else  ' Enums
                        ' Enum values are matched by exact member name, not by number, so the text
                        ' 1 sets nothing. The matching index from GetNames is used with GetValues,
                        ' which lists the same members in the same order.
                        If SingleProperty.PropertyType.BaseType.Name = "Enum" Then
                            Dim EnumType As System.Type = Nothing
                            Try
                                Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(SingleProperty.PropertyType)
                                If SingleProperty.PropertyType.IsNested Then
                                    ' A nested enum is found through its containing type: the
                                    ' assembly lookup uses the containing type's full name, and
                                    ' the nested name is then looked up from that type.
                                    EnumType = asm.GetType(SingleProperty.PropertyType.ReflectedType.FullName).GetNestedType(SingleProperty.PropertyType.Name)
                                Else
                                    EnumType = asm.GetType(SingleProperty.PropertyType.FullName)
                                End If
                            Catch ex As Exception
                                Continue For
                            End Try

                            If EnumType Is Nothing Then
                                Continue For
                            End If

                            Dim i As Integer

                            Dim valueStrings() As String = System.Enum.GetNames(EnumType)
                            Dim valueInts As Array = System.Enum.GetValues(EnumType)

                            ' When no name matches, valuesetobject stays Nothing and the property
                            ' keeps its constructed value.
                            For i = 0 To valueStrings.GetUpperBound(0)
                                If propertyValue = valueStrings(i) Then
                                    valuesetobject = valueInts.GetValue(i)
                                Else
                                    Continue For
                                End If
                            Next

                        End If

                End Select

                ' Nothing here means the text had no usable mapping, so the property keeps
                ' whatever value the constructor set.
                If valuesetobject Is Nothing Then Continue For

                'Set the property
                SingleProperty.SetValue(ChildInstance, valuesetobject, Nothing)

            End If

        Next

        Return ChildInstance

    End Function
    ''' <summary>
    ''' Gets the index of the specific class in the child type list of the custom inherited type.
    ''' </summary>
    Public Function GetIndexInChildTypeListByClassName(ByVal CustomType As System.Type, ByVal ClassName As String) As Integer

        ' The index refers to the list returned by this scan. Because the scan is repeated on each
        ' call, the index matches another scan's list only while the directory contents stay the
        ' same. A class that is not found returns 0, which is the same as the first entry.
        Dim ChildTypeList As List(Of Type) = GetTypeListofAllChildren(CustomType)
        Dim ChildType As Type = Nothing

        For Each EachType As System.Type In ChildTypeList
            If EachType.Name = ClassName Then
                ChildType = EachType
                Exit For
            End If
        Next

        If Not ChildType Is Nothing Then
            Return ChildTypeList.IndexOf(ChildType)
        Else
            Return 0
        End If

    End Function

#End Region


#Region " Color Conversions "

    Friend Enum ColorFormat
        NamedColor
        ARGBColor
    End Enum

    ' Convert hexadecimal color to a Color value
    ' either one with 24bit color or 32bit alpha
    Private Function HexToColor(ByVal HexColor As String) As Color

        ' Removes every #, not just a leading one.
        HexColor = Replace(HexColor, "#", "")

        Dim Alpha As Integer = 255
        Dim Blue As Integer
        Dim Green As Integer
        Dim HexLength As Integer = HexColor.Length
        Dim Red As Integer

        ' Set the values in alpha,red,green,blue
        ' Mid gets a portion of the string
        ' CInt tries to convert it to the default
        ' number type, in this case Base 10
        ' But the string is in Base 16
        ' The &H prefix says to treat the following
        ' characters in Base 16.
        If HexLength = 8 Then

            'Get Alpha in hex string
            Alpha = CInt("&H" & Mid(HexColor, 1, 2))
            HexColor = Mid(HexColor, 3)

        End If

        ' Example: #80FF0000 has length 8, so alpha is &H80 = 128 and the remaining FF0000 gives
        ' red 255, green 0 and blue 0. Any other length, such as 00FF00, is read as six hex digits
        ' with full alpha. HexLength keeps the length from before the alpha digits were cut off,
        ' which is why the check below still works.
        Red = CInt("&H" & Mid(HexColor, 1, 2))
        Green = CInt("&H" & Mid(HexColor, 3, 2))
        Blue = CInt("&H" & Mid(HexColor, 5, 2))

        ' Choose the correct method to
        ' return the appropriate color value
        If (HexLength = 8) Then
            ' Alpha
            Return Color.FromArgb(Alpha, Red, Green, Blue)
        Else
            Return Color.FromArgb(Red, Green, Blue)
        End If

    End Function

    ''' <summary>
    ''' Compares the text with the KnownColor member names, so Red matches while a hex string such
    ''' as FF0000 does not.
    ''' </summary>
    Private Function IsKnownColor(ByVal ColorName As String) As Boolean

        Dim strColorList() As String
        Dim i As Integer
        strColorList = System.Enum.GetNames(GetType(System.Drawing.KnownColor))
        For i = 0 To strColorList.GetUpperBound(0)
            If strColorList(i) = ColorName Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Empty text gives Black, and a KnownColor name goes through Color.FromName. Anything else is
    ''' parsed as hex by HexToColor, and CInt throws when the text is not hex.
    ''' </summary>
    Friend Function GetColorFromName(ByVal colorName As String) As Color

        If colorName = "" Then
            Return Color.Black
        End If

        If IsKnownColor(colorName) Then

            Return Color.FromName(colorName)
        Else
            Return HexToColor(colorName)
        End If

    End Function

#End Region

    ''' <summary>
    ''' Changes the Browsable value of the attribute instance that TypeDescriptor reports for the
    ''' property, by writing the attribute's private browsable field through reflection. If any
    ''' lookup finds nothing (no such property, no attributes, no BrowsableAttribute or no such
    ''' field), the call ends silently. The change is made on the attribute object itself, so any
    ''' code holding that same object sees the new value.
    ''' </summary>
    Public Sub MakeTypePropertyBrowsable(type As Type, propertyName As String, browsable As Boolean)
        Dim properties = System.ComponentModel.TypeDescriptor.GetProperties(type)

        If properties Is Nothing OrElse properties.Count = 0 OrElse properties(propertyName) Is Nothing Then
            Exit Sub
        End If

        Dim attributes = properties(propertyName).Attributes

        If attributes Is Nothing OrElse attributes.Count = 0 Then
            Exit Sub
        End If

        ' Looks the attribute up by its type; BrowsableAttribute.Default serves only to supply
        ' that type.
        Dim attribute = attributes(BrowsableAttribute.Default.GetType())

        If attribute Is Nothing Then
            Exit Sub
        End If

        Dim fieldInfo = attribute.GetType().GetField("browsable", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        If fieldInfo Is Nothing Then
            Exit Sub
        End If

        fieldInfo.SetValue(attribute, browsable)
    End Sub

End Module
