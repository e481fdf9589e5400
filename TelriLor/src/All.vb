Imports System.Globalization
Imports System.Threading

''' <summary>
''' Helpers shared by the engine's report writers: number formatting that does not depend on the
''' user's regional settings, user messages, and the threshold area of an intensity measurement.
''' </summary>
Module All

    Private mSavedCulture As CultureInfo

    ''' <summary>
    ''' Formats numbers with the invariant culture until RestoreFormattingErrorMode, so files written
    ''' in between always use a point as the decimal separator.
    ''' </summary>
    Friend Sub DisableFormattingExceptions()
        If mSavedCulture Is Nothing Then mSavedCulture = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    ''' <summary>
    ''' Puts back the culture DisableFormattingExceptions replaced.
    ''' </summary>
    Friend Sub RestoreFormattingErrorMode()
        If mSavedCulture IsNot Nothing Then
            Thread.CurrentThread.CurrentCulture = mSavedCulture
            mSavedCulture = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A number formatted for a report, e.g. IESFormat(3.14159, " 0.000") gives " 3.142".
    ''' </summary>
    Friend Function IESFormat(ByVal Value As Double, ByVal Format As String) As String
        Return Value.ToString(Format)
    End Function

    ''' <summary>
    ''' Shows a message to the user.
    ''' </summary>
    Friend Function UserMsg(ByVal Message As String, ByVal Style As MsgBoxStyle) As MsgBoxResult
        Return MsgBox(Message, Style)
    End Function

    ''' <summary>
    ''' The solid angle, in steradians, of the measurement's cells whose intensity is at or above
    ''' the threshold, in the given slice (see PMMeasurement.TotalIntegratedFlux).
    ''' </summary>
    Friend Function CalcThresholdArea(ByVal M As PMMeasurement, ByVal Threshold As Single, ByVal Mode As RegionFilterMode, ByVal Slice As Integer) As Single
        Return M.ThresholdArea(Threshold, Mode, Slice)
    End Function

End Module

''' <summary>
''' Which cells of an intensity measurement a region calculation takes: all of them, those at or
''' above a threshold relative to the maximum, those inside the clipping region, or those at or
''' above an absolute threshold.
''' </summary>
Public Enum RegionFilterMode
    iStandard
    iThreshold
    iClipping
    iAbsolute
End Enum
