' Shows a print dialog that edits a copy of a FormPrinting object's PrinterSettings and then
' prints or previews through that object. Load clones the settings and fills the printer list and
' controls. The OK and Preview buttons write the control values back through SetPrinterSettings
' before calling Print or PrintPreview. Page setup writes margins, orientation and paper size
' straight onto the FormPrinting object. The properties button runs the printer driver's own
' dialog on a DEVMODE taken from the clone. The constructor must receive the FormPrinting object
' before Load runs, because Load reads from it.
Option Strict On
Option Explicit On

Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Friend Class RIPrintDialog

#Region " Private Members "
  ''' <summary>
  ''' Clone made in Load; it reaches mFormPrinting only through SetPrinterSettings, so Cancel leaves
  ''' the object's PrinterSettings unchanged.
  ''' </summary>
  Private mPrinterSettings As PrinterSettings
  Private mFormPrinting As FormPrinting
#End Region

  ''' <summary>
  ''' Flags for DocumentProperties; ShowPrinterProperties combines PROMPT, MODIFY and COPY so the
  ''' driver reads the DEVMODE, shows its dialog and writes the result back.
  ''' </summary>
  Private Enum DocumentPropertiesModes
    DM_GETSIZE = 0
    DM_COPY = 2
    DM_PROMPT = 4
    DM_MODIFY = 8
  End Enum

  <StructLayout(LayoutKind.Sequential)> _
  Private Structure PRINTER_DEFAULTS
    Public pDatatype As String
    Public pDevMode As Long
    Public pDesiredAccess As Long
  End Structure

  Private Declare Unicode Function DocumentProperties Lib "winspool.drv" Alias "DocumentPropertiesW" ( _
        ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, _
        ByVal pPrinterName As String, ByVal pDevModeOut As IntPtr, _
        ByVal pDevModeIn As IntPtr, ByVal Mode As DocumentPropertiesModes) As Integer
  Private Declare Function PrinterProperties Lib "winspool.drv" _
    (ByVal hwnd As IntPtr, ByVal hPrinter As Integer) As Long
  Private Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" _
    (ByVal pPrinterName As String, ByRef phPrinter As IntPtr, _
    ByVal pDefault As IntPtr) As Boolean
  Private Declare Function ClosePrinter Lib "winspool.drv" _
    (ByVal hPrinter As IntPtr) As Boolean
  Private Declare Function GlobalLock Lib "kernel32" (ByVal hMem As IntPtr) As IntPtr
  Private Declare Function GlobalUnlock Lib "kernel32" (ByVal hMem As IntPtr) As Boolean
  Private Declare Function GlobalFree Lib "kernel32" (ByVal hMem As IntPtr) As IntPtr

  ''' <summary>
  ''' Shared by OK and Preview so both work with the printer, copies and collate values shown in the
  ''' form.
  ''' </summary>
  Private Sub SetPrinterSettings()
    mPrinterSettings.PrinterName = Me.PrintersComboBox.Text
    mPrinterSettings.Copies = CShort(Me.CopiesNumericUpDown.Value)
    mPrinterSettings.Collate = Me.CollateCheckBox.Checked
    mFormPrinting.PrinterSettings = mPrinterSettings
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    SetPrinterSettings()
    mFormPrinting.Print()
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub RIPrintDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Cloning keeps edits made in this form away from the FormPrinting object until OK or Preview.
    mPrinterSettings = DirectCast(mFormPrinting.PrinterSettings.Clone, PrinterSettings)
    Dim i As Integer
    For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
      PrintersComboBox.Items.Add(PrinterSettings.InstalledPrinters(i))
    Next

    ' Set after the list is filled, so the current printer's entry is selected when its name is in
    ' the list.
    Me.PrintersComboBox.Text = mPrinterSettings.PrinterName
    Me.CopiesNumericUpDown.Value = CDec(mPrinterSettings.Copies)
    Me.CollateCheckBox.Checked = mPrinterSettings.Collate

  End Sub

  Private Sub PageSettingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSettingButton.Click
    ' Changes here bypass the OK/Cancel path: on OK, margins, orientation and paper size go to
    ' mFormPrinting at once.
    Me.PageSetupDialog1.PageSettings = mPrinterSettings.DefaultPageSettings
    If Me.PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
      mFormPrinting.PageMargins = Me.PageSetupDialog1.PageSettings.Margins
      If Me.PageSetupDialog1.PageSettings.Landscape Then
        mFormPrinting.Orientation = FormPrinting.OrientationENum.Lanscape
      Else
        mFormPrinting.Orientation = FormPrinting.OrientationENum.Portrait
      End If
      mFormPrinting.PaperSize = Me.PageSetupDialog1.PageSettings.PaperSize
    End If
  End Sub

  Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
    SetPrinterSettings()
    ' The form closes before the preview opens, so the preview is not shown over it.
    Me.Close()
    mFormPrinting.PrintPreview()
  End Sub

  Public Sub New(ByVal FormPrintingObj As FormPrinting)
    MyBase.New()
    InitializeComponent()
    mFormPrinting = FormPrintingObj
  End Sub

  Private Sub PrintersComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintersComboBox.SelectedIndexChanged
    ' Keeps the clone on the chosen printer so the page setup and properties dialogs use it.
    mPrinterSettings.PrinterName = Me.PrintersComboBox.Text
  End Sub

  Private Sub CollateCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CollateCheckBox.CheckedChanged
    Me.NoCollatePictureBox.Visible = Not Me.CollateCheckBox.Checked
    Me.CollatePictureBox.Visible = Me.CollateCheckBox.Checked

  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ShowPrinterProperties()
  End Sub

  ''' <summary>
  ''' True only when DocumentProperties returns 1, meaning the user confirmed; False when
  ''' OpenPrinter fails or the dialog is cancelled.
  ''' </summary>
  Public Function ShowPrinterProperties() As Boolean
    Dim hPrinter As IntPtr
    Dim hDevMode As IntPtr
    If OpenPrinter(Me.PrintersComboBox.Text, hPrinter, IntPtr.Zero) Then
      ' GetHdevmode returns a global memory handle, which is locked for a pointer here and freed
      ' after its data has been copied.
      hDevMode = mPrinterSettings.GetHdevmode(mPrinterSettings.DefaultPageSettings)
      Dim pDevMode As IntPtr = GlobalLock(hDevMode)
      ' The same pointer is passed as input and output, so the driver edits the DEVMODE in place.
      ShowPrinterProperties = (DocumentProperties(Me.Handle, hPrinter, Me.PrintersComboBox.Text, _
                         pDevMode, pDevMode, DocumentPropertiesModes.DM_PROMPT Or _
                         DocumentPropertiesModes.DM_MODIFY Or DocumentPropertiesModes.DM_COPY) = 1)
      GlobalUnlock(hDevMode)
      If ShowPrinterProperties Then
        ' Copied into both the printer settings and the default page settings, so a later page
        ' setup shows driver changes such as orientation.
        mPrinterSettings.SetHdevmode(hDevMode)
        mPrinterSettings.DefaultPageSettings.SetHdevmode(hDevMode)
      End If
      GlobalFree(hDevMode)
      ClosePrinter(hPrinter)
    End If
    Return ShowPrinterProperties
  End Function


End Class
