Option Strict On
Option Explicit On

''' <summary>
''' A color calibration: the color matrices measured for one calibration, one for each combination
''' of filters and ND positions, stored under the matrix's Key. Measurement builds the key from its
''' images of the calibration's filters (ColorMatrixKey) and asks GetColorMatrix for it.
''' </summary>
Public Class ColorCalibration
    Inherits ColorCalBase

    Private ReadOnly mMatrices As New Dictionary(Of String, ColorMatrix)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills the calibration as it is read (Calibrations.ReadColorCalibrationMatrices in TelriLor).
    ''' Stores Matrix under its Key, replacing a matrix stored under the same key. The matrix itself is
    ''' kept, not a copy.
    ''' </summary>
    Public Sub Add(ByVal Matrix As ColorMatrix)
        mMatrices(Matrix.Key) = Matrix
    End Sub

    ''' <summary>
    ''' The matrices of the calibration, as stored (Calibrations.WriteColorCalibrationToDatabase in
    ''' TelriLor writes them).
    ''' </summary>
    Public ReadOnly Property ColorMatrices As IEnumerable(Of ColorMatrix)
        Get
            Return mMatrices.Values
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of the matrix stored under Key, so a caller may normalize it without changing
    ''' the calibration. A key with no matrix raises KeyNotFoundException naming the key.
    ''' </summary>
    Public Function GetColorMatrix(ByVal Key As String) As ColorMatrix
        Dim Matrix As ColorMatrix = Nothing
        If Not mMatrices.TryGetValue(Key, Matrix) Then
            Throw New KeyNotFoundException("Color calibration " & ID & " (" & Description & ") has no color matrix for the filter combination " & Key & ".")
        End If
        Return Matrix.Clone()
    End Function
End Class
