Imports System.Runtime.InteropServices

''' <summary>
''' The Win32 SCROLLINFO block that GetScrollInfo fills: fMask names the members wanted, nMin and nMax
''' the range, nPage the visible part, nPos and nTrackPos the thumb position. cbSize must be set to the
''' block's size before the call.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure SCROLLINFO
    Public cbSize As Integer
    Public fMask As Integer
    Public nMin As Integer
    Public nMax As Integer
    Public nPage As Integer
    Public nPos As Integer
    Public nTrackPos As Integer
End Structure

''' <summary>
''' The GetScrollInfo bar and mask values used with SCROLLINFO.
''' </summary>
Friend Module ScrollInfoConstants
    Friend Const SB_VERT As Integer = 1
    Friend Const SIF_RANGE As Integer = &H1
    Friend Const SIF_PAGE As Integer = &H2
    Friend Const SIF_POS As Integer = &H4
    Friend Const SIF_DISABLENOSCROLL As Integer = &H8
    Friend Const SIF_TRACKPOS As Integer = &H10
End Module
