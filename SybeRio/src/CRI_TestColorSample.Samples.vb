Imports System.IO
Imports System.Globalization

Partial Public Class CRI_TestColorSample

    ''' <summary>
    ''' The file the spectral reflectance factors of the CIE 13.3 test colour samples TCS01 to TCS08
    ''' are read from, beside SybeRio.dll: one line per wavelength, "nm,TCS01,...,TCS08" with the
    ''' factors from 0 to 1 and the wavelengths rising; empty lines and lines starting with # are
    ''' skipped.
    ''' </summary>
    Public Const TCSFileName As String = "CIE_TCS.csv"

    Private Sub LoadTCS1()
        LoadTCS(1)
    End Sub
    Private Sub LoadTCS2()
        LoadTCS(2)
    End Sub
    Private Sub LoadTCS3()
        LoadTCS(3)
    End Sub
    Private Sub LoadTCS4()
        LoadTCS(4)
    End Sub
    Private Sub LoadTCS5()
        LoadTCS(5)
    End Sub
    Private Sub LoadTCS6()
        LoadTCS(6)
    End Sub
    Private Sub LoadTCS7()
        LoadTCS(7)
    End Sub
    Private Sub LoadTCS8()
        LoadTCS(8)
    End Sub

    ''' <summary>
    ''' Adds sample SampleNbr to the list as (wavelength, reflectance) points read from TCSFileName.
    ''' Without the file nothing is added, so TCS() gives Nothing for the sample and the colour
    ''' rendering index cannot be worked out.
    ''' </summary>
    Private Sub LoadTCS(ByVal SampleNbr As Integer)
        Dim FileName As String = Path.Combine(Path.GetDirectoryName(GetType(CRI_TestColorSample).Assembly.Location), TCSFileName)
        If Not File.Exists(FileName) Then Exit Sub
        Dim Points As New List(Of PointF)
        For Each Line As String In File.ReadAllLines(FileName)
            Dim Text As String = Line.Trim
            If Text = "" OrElse Text.StartsWith("#") Then Continue For
            Dim Fields() As String = Text.Split(","c)
            If Fields.Length <= SampleNbr Then Continue For
            Points.Add(New PointF(Single.Parse(Fields(0), CultureInfo.InvariantCulture), Single.Parse(Fields(SampleNbr), CultureInfo.InvariantCulture)))
        Next
        If Points.Count > 0 Then CRI_TCS.Add(Points.ToArray)
    End Sub

End Class
