' Declares a Windows Forms print dialog built around a FormPrinting object. The constructor stores
' that object and its printer settings in two fields that the dialog's handlers share. Beside the
' form code it declares winspool.drv entry points, plus the structure and mode flags they take, so
' the printer driver's own dialogs can be reached through platform invoke. A handle from
' OpenPrinter is what PrinterProperties, DocumentProperties and ClosePrinter take.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Friend Class RIPrintDialog
    '-------------------------------------------------------
    Private mPrinterSettings As PrinterSettings
    ''' <summary>
    ''' The FormPrinting object the dialog was opened for; only the constructor assigns it.
    ''' </summary>
    Private mFormPrinting As FormPrinting
    '-------------------------------------------------------
    Private Sub SetPrinterSettings()

    End Sub
    '-------------------------------------------------------
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    End Sub
    '-------------------------------------------------------
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    End Sub
    '-------------------------------------------------------
    Private Sub RIPrintDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    '-------------------------------------------------------
    Private Sub PageSettingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSettingButton.Click
    End Sub
    '-------------------------------------------------------
    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
    End Sub
    '-------------------------------------------------------
    Sub New(ByVal FormPrintingObj As FormPrinting)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mFormPrinting = FormPrintingObj
        ' PrinterSettings_ is read after InitializeComponent, so a Nothing FormPrintingObj throws
        ' NullReferenceException here, after the controls already exist.
        mPrinterSettings = FormPrintingObj.PrinterSettings_
    End Sub
    '-------------------------------------------------------
    Private Sub PrintersComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    '-------------------------------------------------------
    Private Sub CollateCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollateCheckBox.CheckedChanged
    End Sub
    '-------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub
    '-------------------------------------------------------
    Function ShowPrinterProperties() As Boolean
        Return True
    End Function
    '-------------------------------------------------------
#Region "Print Settings"

    ''' <summary>
    ''' Holds what OpenPrinter can be given as defaults: a data type, a DEVMODE pointer and the
    ''' access rights requested.
    ''' </summary>
    Private Structure PRINTER_DEFAULTS  'used in OpenPrinter arguments
        Dim pDatatype As String
        Dim pDevMode As Long
        Dim pDesiredAccess As Long
    End Structure

    ''' <summary>
    ''' Uses the ANSI entry point, so printer names are marshalled as ANSI strings. With mode 0 and
    ''' no output buffer it returns the DEVMODE size needed, and that size is used to allocate
    ''' pDevModeOut.
    ''' </summary>
    Private Declare Function DocumentProperties Lib "winspool.drv" Alias "DocumentPropertiesA" (ByVal hwnd As IntPtr, ByVal hPrinter As Integer, ByVal pPrinterName As String, ByVal pDevModeOut As IntPtr, ByVal pDevModeIn As IntPtr, ByVal Mode As DocumentPropertiesModes) As Integer

    Private Declare Function PrinterProperties Lib "winspool.drv" (ByVal hwnd As IntPtr, ByVal hPrinter As Integer) As Long

    ''' <summary>
    ''' A True result means phPrinter holds an open handle that must later go to ClosePrinter;
    ''' pDefault as Integer lets 0 be passed for no defaults.
    ''' </summary>
    Private Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (ByVal pPrinterName As String, ByRef phPrinter As Integer, ByVal pDefault As Integer) As Boolean

    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Boolean

    ''' <summary>
    ''' The flags combine bitwise; for example DM_COPY Or DM_PROMPT gives 6, which shows the driver
    ''' dialog and then copies the result into pDevModeOut.
    ''' </summary>
    Private Enum DocumentPropertiesModes
        DM_GETSIZE = 0
        DM_COPY = 2
        DM_PROMPT = 4
        DM_MODIFY = 8
    End Enum

#End Region
    '-------------------------------------------------------
End Class
