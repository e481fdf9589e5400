Imports <xmlns:v="urn:schemas-microsoft-com:vml">
Imports <xmlns:o="urn:schemas-microsoft-com:office:office">
Imports <xmlns:x="urn:schemas-microsoft-com:office:excel">
Imports <xmlns:ss="urn:schemas-microsoft-com:office:spreadsheet">
Imports <xmlns:html="http://www.w3.org/TR/REC-html40">
''' <summary>
''' Holds a name paired with a single-precision value; the constructor sets both at once and the two
''' properties read or replace either one afterwards.
''' </summary>
Public Class DataResult

    Private mName As String
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Private mValue As Single
    Public Property Value() As Single
        Get
            Return mValue
        End Get
        Set(ByVal value As Single)
            mValue = value
        End Set
    End Property

    Public Sub New(ByVal Name As String, ByVal Value As Single)
        mName = Name
        mValue = Value
    End Sub

End Class
