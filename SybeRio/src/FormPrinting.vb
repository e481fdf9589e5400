Option Strict On
Option Explicit On

Imports System.Drawing.Printing

''' <summary>
''' Prints a form (or any control) as a picture on one page. The picture is taken when the print
''' document is generated, scaled down to fit inside the page margins (never enlarged) and centred
''' between them. Printer, margins, orientation and paper size are chosen through RIPrintDialog and
''' RiPrintPreviewForm, which hand their choices back here.
''' </summary>
Public Class FormPrinting

    Public Enum OrientationENum
        Portrait
        Lanscape
    End Enum

    Private ReadOnly mControl As Control
    Private mPrinterSettings As New PrinterSettings
    Private mPageMargins As New Margins(50, 50, 50, 50)
    Private mOrientation As OrientationENum = OrientationENum.Portrait
    Private mPaperSize As PaperSize
    Private mPrintDocument As PrintDocument
    Private mImage As Bitmap

    ''' <summary>FormToPrint is captured as it looks when the document is generated.</summary>
    Public Sub New(ByVal FormToPrint As Control)
        mControl = FormToPrint
        GeneratePrintDocument()
    End Sub

    Public Property PrinterSettings() As PrinterSettings
        Get
            Return mPrinterSettings
        End Get
        Set(ByVal value As PrinterSettings)
            mPrinterSettings = value
            mPrintDocument.PrinterSettings = value
        End Set
    End Property

    ''' <summary>Margins in hundredths of an inch.</summary>
    Public Property PageMargins() As Margins
        Get
            Return mPageMargins
        End Get
        Set(ByVal value As Margins)
            mPageMargins = value
            mPrintDocument.DefaultPageSettings.Margins = value
        End Set
    End Property

    Public Property Orientation() As OrientationENum
        Get
            Return mOrientation
        End Get
        Set(ByVal value As OrientationENum)
            mOrientation = value
            mPrintDocument.DefaultPageSettings.Landscape = (value = OrientationENum.Lanscape)
        End Set
    End Property

    ''' <summary>Nothing keeps the printer's default paper.</summary>
    Public Property PaperSize() As PaperSize
        Get
            Return mPaperSize
        End Get
        Set(ByVal value As PaperSize)
            mPaperSize = value
            If value IsNot Nothing Then mPrintDocument.DefaultPageSettings.PaperSize = value
        End Set
    End Property

    ''' <summary>The document of the last GeneratePrintDocument; its PrintPage draws the picture.</summary>
    Public ReadOnly Property PrintDocument() As PrintDocument
        Get
            Return mPrintDocument
        End Get
    End Property

    ''' <summary>
    ''' Takes a new picture of the form and builds a new document from the current settings. The old
    ''' document is dropped, so callers holding it must read PrintDocument again.
    ''' </summary>
    Public Sub GeneratePrintDocument()
        If mImage IsNot Nothing Then mImage.Dispose()
        mImage = New Bitmap(Math.Max(1, mControl.Width), Math.Max(1, mControl.Height))
        mControl.DrawToBitmap(mImage, New Rectangle(0, 0, mImage.Width, mImage.Height))

        Dim document As New PrintDocument
        document.DocumentName = mControl.Text
        document.PrinterSettings = mPrinterSettings
        document.DefaultPageSettings.Margins = mPageMargins
        document.DefaultPageSettings.Landscape = (mOrientation = OrientationENum.Lanscape)
        If mPaperSize IsNot Nothing Then document.DefaultPageSettings.PaperSize = mPaperSize
        AddHandler document.PrintPage, AddressOf PrintPage
        mPrintDocument = document
    End Sub

    ''' <summary>Sends the page to the printer chosen in PrinterSettings.</summary>
    Public Sub Print()
        mPrintDocument.Print()
    End Sub

    ''' <summary>Opens the preview window on the document.</summary>
    Public Sub PrintPreview()
        Using preview As New RiPrintPreviewForm(Me)
            preview.ShowDialog()
        End Using
    End Sub

    ''' <summary>Opens the print dialog; its OK prints, its Preview opens the preview.</summary>
    Public Sub PrintDialog()
        Using dialog As New RIPrintDialog(Me)
            dialog.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The picture fills the margin bounds as far as its aspect allows, but is never enlarged: a
    ''' 1000 × 500 picture in 750 × 1000 bounds is drawn 750 × 375.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim bounds As Rectangle = e.MarginBounds
        Dim scale As Double = Math.Min(1.0, Math.Min(bounds.Width / mImage.Width, bounds.Height / mImage.Height))
        Dim width As Integer = CInt(mImage.Width * scale)
        Dim height As Integer = CInt(mImage.Height * scale)
        e.Graphics.DrawImage(mImage, bounds.Left + (bounds.Width - width) \ 2, bounds.Top + (bounds.Height - height) \ 2, width, height)
        e.HasMorePages = False
    End Sub
End Class
