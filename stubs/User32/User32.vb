' Stand-in for the Windows user32 functions SybeRio declares (GetSystemMenu, EnableMenuItem,
' GetScrollInfo, DestroyIcon), written for this project: Mono on Linux has no user32, so each answers
' from the state Windows Forms keeps of the window it is given (DestroyIcon frees the icon in libgdiplus).
Option Strict On

Namespace User32

    ''' <summary>
    ''' The SCROLLINFO block that GetScrollInfo fills: fMask names the members wanted, nMin and nMax
    ''' the range, nPage the visible part, nPos and nTrackPos the thumb position.
    ''' </summary>
    Public Structure SCROLLINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public nMin As Integer
        Public nMax As Integer
        Public nPage As Integer
        Public nPos As Integer
        Public nTrackPos As Integer
    End Structure

    Public Module NativeMethods

        Public Const SB_VERT As Integer = 1
        Public Const SIF_RANGE As Integer = &H1
        Public Const SIF_PAGE As Integer = &H2
        Public Const SIF_POS As Integer = &H4
        Public Const SIF_DISABLENOSCROLL As Integer = &H8
        Public Const SIF_TRACKPOS As Integer = &H10

        Private Const SC_CLOSE As Integer = &HF060
        Private Const MF_ENABLED As Integer = &H0

        ''' <summary>The window menu of a form: Windows Forms keeps none apart from the form, so its handle stands for it.</summary>
        Public Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal revert As Boolean) As IntPtr
            Return hWnd
        End Function

        ''' <summary>
        ''' The state the close item of a form's window menu had: enabled while the form shows its control
        ''' box, -1 when the window has none. Windows Forms cannot grey the close item, so the state asked
        ''' for is not applied.
        ''' </summary>
        Public Function EnableMenuItem(ByVal hMenu As IntPtr, ByVal nIDEnableItem As Integer, ByVal wEnable As Integer) As Integer
            Dim form As Form = TryCast(Control.FromHandle(hMenu), Form)
            If form Is Nothing OrElse Not form.ControlBox OrElse (nIDEnableItem And &HFFF0) <> SC_CLOSE Then Return -1
            Return MF_ENABLED
        End Function

        ''' <summary>
        ''' The vertical scroll range of a text box: its lines (0 to the last line index), the lines its
        ''' client area shows (nPage) and the first line shown (nPos). False for any other bar or window.
        ''' </summary>
        Public Function GetScrollInfo(ByVal hWnd As IntPtr, ByVal nBar As Integer, ByRef lpScrollInfo As SCROLLINFO) As Boolean
            Dim box As TextBoxBase = TryCast(Control.FromHandle(hWnd), TextBoxBase)
            If box Is Nothing OrElse nBar <> SB_VERT Then Return False
            lpScrollInfo.nMin = 0
            lpScrollInfo.nMax = box.GetLineFromCharIndex(box.TextLength)
            lpScrollInfo.nPage = box.ClientSize.Height \ Math.Max(1, box.Font.Height)
            lpScrollInfo.nPos = box.GetLineFromCharIndex(box.GetCharIndexFromPosition(New Drawing.Point(1, 1)))
            lpScrollInfo.nTrackPos = lpScrollInfo.nPos
            Return True
        End Function

        ''' <summary>
        ''' Frees an icon handle that Bitmap.GetHicon made: under Mono that handle is a GDI+ image of
        ''' libgdiplus, which GdipDisposeImage frees.
        ''' </summary>
        Public Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
            Return GdipDisposeImage(hIcon) = 0
        End Function

        Private Declare Function GdipDisposeImage Lib "gdiplus.dll" (ByVal image As IntPtr) As Integer

    End Module

End Namespace
