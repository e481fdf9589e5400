Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' When put on top of a property of type filebrowseruitypeedits,
''' this attribute allow you to define the file to show using searchfilter
''' </summary>
''' <remarks></remarks>
<AttributeUsage(AttributeTargets.Property)> _
Public Class FileBrowserFilterAttribute
    Inherits Attribute

    ''' <summary>
    ''' The current searchfilter
    ''' </summary>
    ''' <remarks></remarks>
    Private mFilter As String
    ''' <summary>
    ''' The serch filter define in a string type fashion
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Filter() As String
        Get
            Return mFilter
        End Get
    End Property

    ''' <summary>
    ''' Create a new FileBrowserFilterAttribute with the search filter.
    ''' </summary>
    ''' <param name="filter"></param>
    ''' <remarks></remarks>
    Public Sub New(filter As String)
        mFilter = filter
    End Sub
End Class

''' <summary>
''' Enable an file path selection to string, display a file path selection
''' thanks to a openfiledialog.
''' </summary>
<Serializable()> _
<Description("")> _
<TypeConverter(GetType(FileBrowserExpandableObjectConverter))> _
Public Class FileBrowserUITypeEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' The open file dialog instance associated to the editor, not serialize.
    ''' </summary>
    ''' <remarks></remarks>
    <NonSerialized()> _
    <System.Xml.Serialization.XmlIgnore()> _
    Private dialog As OpenFileDialog

    ''' <summary>
    ''' The file path actually displayed inside the open file dialog instance.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Filepath As String

    ''' <summary>
    ''' Return the UI style of the editor. Dropdown one.
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
    End Function

    ''' <summary>
    ''' Implement the event fired when the combobox is clicked.
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="provider"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (dialog Is Nothing) Then
            dialog = New OpenFileDialog
        End If

        Dim attrib As FileBrowserFilterAttribute

        For Each item In context.PropertyDescriptor.Attributes
            If (TypeOf item Is FileBrowserFilterAttribute) Then
                attrib = CType(item, FileBrowserFilterAttribute)
            End If

        Next

        If (attrib IsNot Nothing) Then
            dialog.Filter = attrib.Filter
        End If

        dialog.FileName = _Filepath

        If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Filepath = dialog.FileName
        Else
            Filepath = _Filepath
        End If

        Return Filepath
    End Function

    ''' <summary>
    ''' Implement the path of the selected path in the open file dialog instance
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    Public Property Filepath() As String
        Get
            Return _Filepath
        End Get
        Set(ByVal value As String)
            _Filepath = value
        End Set
    End Property

    ''' <summary>
    ''' This property is used to broken the UI when the editor is a dropdown one.
    ''' the return of the containing class will define the reside-itback behaviour of the combo box. Here a grip is displayed and allow
    ''' users to easily resize the combobox. The change is not keept between software restart. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property IsDropDownResizable() As Boolean
        Get
            Return True
        End Get
    End Property

End Class

<AttributeUsage(AttributeTargets.Property)> _
Public Class DirectoryBrowserFilterAttribute
    Inherits Attribute

    Private mDescription As String
    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property

    Public Sub New(description As String)
        mDescription = description
    End Sub
End Class

<Serializable()> _
<TypeConverter(GetType(DirectoryBrowserExpandableObjectConverter))> _
<Description("")> _
Public Class DirectoryBrowserUITypeEditor
    Inherits System.Drawing.Design.UITypeEditor


    <NonSerialized()> _
    <System.Xml.Serialization.XmlIgnore()> _
    Private dialog As FolderBrowserDialog

    Private _SelectedPath As String

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
    End Function

    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (dialog Is Nothing) Then
            dialog = New FolderBrowserDialog
        End If

        Dim attrib As DirectoryBrowserFilterAttribute

        For Each item In context.PropertyDescriptor.Attributes
            If (TypeOf item Is DirectoryBrowserFilterAttribute) Then
                attrib = CType(item, DirectoryBrowserFilterAttribute)
            End If
        Next

        If (attrib IsNot Nothing) Then
            dialog.Description = attrib.Description
        Else
            dialog.Description = ""
        End If

        dialog.SelectedPath = _SelectedPath

        If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            SelectedPath = dialog.SelectedPath
        Else
            SelectedPath = _SelectedPath
        End If
        Return SelectedPath
    End Function

    <Browsable(False)> _
    Public Property SelectedPath() As String
        Get
            Return _SelectedPath
        End Get
        Set(ByVal value As String)
            _SelectedPath = value
        End Set
    End Property

    <Browsable(False)> _
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property IsDropDownResizable() As Boolean
        Get
            Return True
        End Get
    End Property

End Class


''' <summary>
''' This class allow developer to change the expandable object  property grid behaviour.
''' Namely this is to change the fact that a sub property can't be changed is selected from the parents one.
''' </summary>
''' <remarks></remarks>
Friend Class FileBrowserExpandableObjectConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        Return Nothing
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        Return Nothing
    End Function

End Class

Class DirectoryBrowserExpandableObjectConverter
    Inherits ExpandableObjectConverter

    Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        Return Nothing
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        Return Nothing
    End Function
End Class
