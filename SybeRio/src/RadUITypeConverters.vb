Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Placed on a property to supply the text shown above the folder tree when
''' DirectoryBrowserUITypeEditor edits that property.
''' </summary>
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

''' <summary>
''' Property-grid editor that opens a FolderBrowserDialog and returns the chosen folder path. It
''' keeps the last result in SelectedPath and preselects it on the next edit.
''' </summary>
<Serializable()> _
<TypeConverter(GetType(DirectoryBrowserExpandableObjectConverter))> _
<Description("")> _
Public Class DirectoryBrowserUITypeEditor
    Inherits System.Drawing.Design.UITypeEditor


    ''' <summary>
    ''' Created on the first EditValue call and reused for later edits by the same editor instance.
    ''' </summary>
    <NonSerialized()> _
    <System.Xml.Serialization.XmlIgnore()> _
    Private dialog As FolderBrowserDialog

    Private _SelectedPath As String

    ''' <summary>
    ''' DropDown style makes the grid show an arrow button, but the folder dialog still opens as a
    ''' separate modal window from EditValue.
    ''' </summary>
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
    End Function

    ''' <summary>
    ''' context must not be Nothing, because its PropertyDescriptor is read directly to look for the
    ''' filter attribute.
    ''' </summary>
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (dialog Is Nothing) Then
            dialog = New FolderBrowserDialog
        End If

        Dim attrib As DirectoryBrowserFilterAttribute

        ' If several filter attributes are present, the last one enumerated supplies the
        ' description.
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

        ' Preselects the path kept from the previous edit rather than the incoming value.
        dialog.SelectedPath = _SelectedPath

        If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            SelectedPath = dialog.SelectedPath
        Else
            ' On cancel the incoming value is stored as SelectedPath and returned, so the edited
            ' property keeps what it had.
            SelectedPath = value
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

    ''' <summary>
    ''' Tells the property grid that the user may resize the drop-down area.
    ''' </summary>
    <Browsable(False)> _
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property IsDropDownResizable() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
''' <summary>
''' Reports every conversion as possible in both directions, while ConvertFrom and ConvertTo each
''' return Nothing whatever the input.
''' </summary>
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
