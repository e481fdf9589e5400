' Captures a form's or control's on-screen pixels into a shared bitmap, then either puts that
' bitmap on the clipboard or prints it through a preview dialog. PrintAForm and CopyAForm go
' through BuildFormImage, and CopyControl goes through BuildControlImage. Each build replaces
' memImage, which PrintDocument1_PrintPage reads, so an image must be built before any page is
' rendered.
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing
Imports System.Windows.Forms

Public Class PrintCopyFormClass
    Friend Shared WithEvents PrintDialog1 As New PrintDialog
    Friend Shared WithEvents PrintDocument1 As New PrintDocument
    Private Shared printWholeForm As Boolean = False
    Private Shared memImage As Bitmap

    ''' <summary>
    ''' The image is built before ShowDialog because the preview renders the page itself through
    ''' PrintPage; choosing OK then prints the same image again.
    ''' </summary>
    Shared Sub PrintAForm(ByVal f As Form)
        Dim PrintPrev As New PrintPreviewDialog
        PrintPrev.Document = PrintDocument1
        BuildFormImage(f)
        If PrintPrev.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If
        PrintPrev.Dispose()
    End Sub
    Shared Sub CopyAForm(ByRef f As Form)
        BuildFormImage(f)
        Clipboard.SetImage(memImage)
    End Sub

    Shared Sub CopyControl(ByRef f As Control)
        BuildControlImage(f)
        Clipboard.SetImage(memImage)
    End Sub
    Private Shared Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With e.Graphics
            Dim prPercent As Double = 1
            ' The image only ever shrinks to fit the paper width and is never enlarged; e.g. a
            ' 1700-pixel-wide capture on paper 850 wide gives prPercent 0.5, so the copy drawn is
            ' 850 wide and half as tall.
            If memImage.Width > e.PageSettings.PaperSize.Width Then
                prPercent = (e.PageSettings.PaperSize.Width / memImage.Width)
            End If
            Dim mybitmap As New Bitmap(CInt(memImage.Width * prPercent), CInt(memImage.Height * prPercent))
            Dim pbGraph As Graphics = Graphics.FromImage(mybitmap)
            pbGraph.DrawImage(memImage, 0, 0, CInt(memImage.Width * prPercent), CInt(memImage.Height * prPercent))
            pbGraph.Dispose()
            .DrawImage(mybitmap, 0, 0)
            mybitmap.Dispose()
            .Dispose()
        End With
        printWholeForm = False
        e.HasMorePages = False ' e.HasMorePages (True to call PrintPage again; otherwise False.) 
    End Sub
    ''' <summary>
    ''' This is the Win32 GDI block transfer; the last argument both builders pass, &amp;HCC0020, is
    ''' SRCCOPY, a straight copy of the source pixels.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Int32, ByVal nYDest As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hdcSrc As IntPtr, ByVal nXSrc As Int32, ByVal nYSrc As Int32, ByVal dwRop As Int32) As Boolean
    Private Shared Sub BuildFormImage(ByRef f As Form)
        ' Pixels come from the parent's surface at the form's Left and Top, so the form must have
        ' a Parent, and the result is whatever shows there at that moment.
        Dim g As Graphics = f.Parent.CreateGraphics
        Dim s As Size = f.Size
        memImage = New Bitmap(s.Width, s.Height, g)
        Dim memGraphics As Graphics = Graphics.FromImage(memImage)
        Dim dc1 As System.IntPtr = g.GetHdc
        Dim dc2 As System.IntPtr = memGraphics.GetHdc
        BitBlt(dc2, 0, 0, s.Width, s.Height, dc1, f.Left, f.Top, &HCC0020)
        g.ReleaseHdc(dc1)
        memGraphics.ReleaseHdc(dc2)
        memGraphics.Dispose()
        g.Dispose()
    End Sub
    Private Shared Sub BuildControlImage(ByRef f As Control)
        Dim g As Graphics = f.CreateGraphics
        Dim s As Size = f.ClientRectangle.Size
        memImage = New Bitmap(s.Width, s.Height, g)
        Dim memGraphics As Graphics = Graphics.FromImage(memImage)
        Dim dc1 As System.IntPtr = g.GetHdc
        Dim dc2 As System.IntPtr = memGraphics.GetHdc
        ' Only the client area is copied, starting at its top-left corner, so the control's border
        ' is not included.
        BitBlt(dc2, 0, 0, s.Width, s.Height, dc1, 0, 0, &HCC0020)
        g.ReleaseHdc(dc1)
        memGraphics.ReleaseHdc(dc2)
        memGraphics.Dispose()
        g.Dispose()
    End Sub


End Class
