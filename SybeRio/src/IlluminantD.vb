Imports SybeRio.Interpolation

Public Class IlluminantD
    ''' <summary>
    ''' Each table holds 95 points, indices 0 to 94.
    ''' </summary>
    Private Shared S0(94) As PointF
    Private Shared S1(94) As PointF
    Private Shared S2(94) As PointF

    Private Shared S1Interpolated As New Linear
    Private Shared S2Interpolated As New Linear
    Private Shared S3Interpolated As Linear

    ''' <summary>
    ''' The CIE daylight components S0, S1 and S2 from 300 to 830 nm in 10 nm steps (CIE 15).
    ''' </summary>
    Private Shared ReadOnly S0Table() As Single = {0.04, 6.0, 29.6, 55.3, 57.3, 61.8, 61.5, 68.8, 63.4, 65.8, 94.8, 104.8, 105.9, 96.8, 113.9, 125.6, 125.5, 121.3, 121.3, 113.5, 113.1, 110.8, 106.5, 108.8, 105.3, 104.4, 100.0, 96.0, 95.1, 89.1, 90.5, 90.3, 88.4, 84.0, 85.1, 81.9, 82.6, 84.9, 81.3, 71.9, 74.3, 76.4, 63.3, 71.7, 77.0, 65.2, 47.7, 68.6, 65.0, 66.0, 61.0, 53.3, 58.9, 61.9}
    Private Shared ReadOnly S1Table() As Single = {0.02, 4.5, 22.4, 42.0, 40.6, 41.6, 38.0, 42.4, 38.5, 35.0, 43.4, 46.3, 43.9, 37.1, 36.7, 35.9, 32.6, 27.9, 24.3, 20.1, 16.2, 13.2, 8.6, 6.1, 4.2, 1.9, 0.0, -1.6, -3.5, -3.5, -5.8, -7.2, -8.6, -9.5, -10.9, -10.7, -12.0, -14.0, -13.6, -12.0, -13.3, -12.9, -10.6, -11.6, -12.2, -10.2, -7.8, -11.2, -10.4, -10.6, -9.7, -8.3, -9.3, -9.8}
    Private Shared ReadOnly S2Table() As Single = {0.0, 2.0, 4.0, 8.5, 7.8, 6.7, 5.3, 6.1, 2.0, 1.2, -1.1, -0.5, -0.7, -1.2, -2.6, -2.9, -2.8, -2.6, -2.6, -1.8, -1.5, -1.3, -1.2, -1.0, -0.5, -0.3, 0.0, 0.2, 0.5, 2.1, 3.2, 4.1, 4.7, 5.1, 6.7, 7.3, 8.6, 9.8, 10.2, 8.3, 9.6, 8.5, 7.0, 7.6, 8.0, 6.7, 5.2, 7.4, 6.8, 7.0, 6.4, 5.5, 6.1, 6.5}

    ''' <summary>
    ''' Fills S0, S1 and S2 at 5 nm steps from 300 to 770 nm, the steps between table values taken
    ''' as their mean (the CIE's linear interpolation).
    ''' </summary>
    Private Shared Sub FillTables()
        If S0(1).X <> 0 Then Exit Sub
        For i As Integer = 0 To 94
            Dim k As Integer = i \ 2
            Dim wl As Single = 300 + 5 * i
            If i Mod 2 = 0 Then
                S0(i) = New PointF(wl, S0Table(k)) : S1(i) = New PointF(wl, S1Table(k)) : S2(i) = New PointF(wl, S2Table(k))
            Else
                S0(i) = New PointF(wl, (S0Table(k) + S0Table(k + 1)) / 2)
                S1(i) = New PointF(wl, (S1Table(k) + S1Table(k + 1)) / 2)
                S2(i) = New PointF(wl, (S2Table(k) + S2Table(k + 1)) / 2)
            End If
        Next
    End Sub

    Private Shared Function TableValue(ByVal Table() As PointF, ByVal Wavelength As Single) As Double
        If Wavelength <= Table(0).X Then Return Table(0).Y
        If Wavelength >= Table(Table.Length - 1).X Then Return Table(Table.Length - 1).Y
        Dim i As Integer = CInt(Math.Floor((Wavelength - Table(0).X) / 5))
        Dim t As Double = (Wavelength - Table(i).X) / 5
        Return Table(i).Y + (Table(i + 1).Y - Table(i).Y) * t
    End Function

    ''' <summary>
    ''' The CIE daylight illuminant of correlated colour temperature CCT (4000 to 25000 K): its
    ''' chromaticity x_D, y_D from the CIE formulas, S = S0 + M1 S1 + M2 S2, at NbrWavelengths evenly
    ''' spaced wavelengths from WaveLengthBeg to WaveLengthEnd; SPDColor gets its tristimulus values.
    ''' Example: 6504 K gives D65 with x_D 0.3127, y_D 0.3291.
    ''' </summary>
    Public Shared Function GenerateIlluminantD(ByVal CCT As Single, ByVal WaveLengthBeg As Single, ByVal WaveLengthEnd As Single, ByVal NbrWavelengths As Integer, ByRef SPDColor As CIEColor) As PointF()
        FillTables()
        Dim T As Double = CCT
        Dim xD As Double
        If T <= 7000 Then
            xD = -4607000000.0 / T ^ 3 + 2967800.0 / T ^ 2 + 99.11 / T + 0.244063
        Else
            xD = -2006400000.0 / T ^ 3 + 1901800.0 / T ^ 2 + 247.48 / T + 0.23704
        End If
        Dim yD As Double = -3.0 * xD * xD + 2.87 * xD - 0.275
        Dim M As Double = 0.0241 + 0.2562 * xD - 0.7341 * yD
        Dim M1 As Double = (-1.3515 - 1.7703 * xD + 5.9114 * yD) / M
        Dim M2 As Double = (0.03 - 31.4424 * xD + 30.0717 * yD) / M
        Dim n As Integer = Math.Max(2, NbrWavelengths)
        Dim ir(n - 1) As PointF
        Dim X, Y, Z As Double
        For i As Integer = 0 To n - 1
            Dim wl As Single = WaveLengthBeg + (WaveLengthEnd - WaveLengthBeg) * i / (n - 1)
            Dim Value As Single = CSng(TableValue(S0, wl) + M1 * TableValue(S1, wl) + M2 * TableValue(S2, wl))
            ir(i) = New PointF(wl, Value)
            X += Value * CIE1931.XBar(wl)
            Y += Value * CIE1931.YBar(wl)
            Z += Value * CIE1931.ZBar(wl)
        Next
        SPDColor = New CIEColor(CSng(X), CSng(Y), CSng(Z))
        Return ir
    End Function
End Class
