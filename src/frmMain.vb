' Holds the main window's state and the handler for choosing a text file. The public fields keep
' details of the loaded file and the login state, which other code can read and set. The handler
' puts the chosen .txt path in the text box and leaves only verification enabled. Processing,
' stopping and the report therefore stay disabled until that verification step enables them again.
' Any runtime error in the handler is shown in a message box, and the handler then leaves through
' a single exit label.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public WebBrowser1 As Object
    ''' <summary>
    ''' Shared, so every instance of this form reads and writes the same table rather than a table
    ''' of its own.
    ''' </summary>
    Public Shared dtFile As DataTable
    ''' <summary>
    ''' The string fields start empty rather than Nothing, so code can compare or join them before
    ''' any file has been read.
    ''' </summary>
    Public strFY As String = ""
    Public strForm As String = ""
    Public strFileCreationDate As String = ""
    Public strDeductorName As String = ""
    Public strQuarter As String = ""
    Public strFileTAN As String = ""
    Public strDeductorType As String = ""
    Public strReturnDueDate As String = ""
    ''' <summary>
    ''' Starts at 0 until code assigns a total.
    ''' </summary>
    Public dblTotalTDSDeducted As Double
    Public blnLoginFail As Boolean
    Public strCSIFilePath As String = ""
    ''' <summary>
    ''' Starts as Nothing and stays so until code creates a driver.
    ''' </summary>
    Private driver As DriverForAutomation = Nothing
    Private blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth As Boolean

    ''' <summary>
    ''' Created together with the form, so it is empty rather than Nothing before anything is added.
    ''' </summary>
    Public InvalidPANList As New List(Of String)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnPANReport As System.Windows.Forms.Button
    Friend WithEvents grpHelp As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lnkHowToUse As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCloseHelp As System.Windows.Forms.Button
    Friend WithEvents btnBrowseChallanFile As System.Windows.Forms.Button
    Friend WithEvents txtCSIFilePath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lnkDownloadChallanFile As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkViewChanges As System.Windows.Forms.LinkLabel
    Friend WithEvents btnDeductorMaster As System.Windows.Forms.Button
    Friend WithEvents grpTRACESLogin As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtLoginID As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTAN As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboDeductor As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents chkShowPassword As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents radWithoutTraces As System.Windows.Forms.RadioButton
    Friend WithEvents radTRACES As System.Windows.Forms.RadioButton
    Friend WithEvents bgUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkUseChrome As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lnkClientLogin As LinkLabel
    Friend WithEvents lnkUpdateChromeDriver As LinkLabel
    Friend WithEvents lnkIESettingForCaptcha As LinkLabel
    Friend WithEvents chkRecheckAlreadyVerifiedPAN As CheckBox
    Friend WithEvents txtStatus As RichTextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents btnGenerateBulkPANFile As Button
    Friend WithEvents btnImportPANVerificationFile As Button
    Friend WithEvents btnUploadPANVerificationFile As Button

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the controls that the WithEvents
    ''' fields and the handlers below use.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnBrowseTextFile_Click(sender As Object, e As System.EventArgs) Handles btnBrowseTextFile.Click
        ' From here on, any runtime error jumps to L1 instead of being thrown to the caller.
        On Error GoTo L1

        Dim dlg As New OpenFileDialog
        dlg.Filter = ("Text File (*.txt)|*.txt")
        dlg.FilterIndex = 0
        ' Cancel keeps the file chosen before and its verification.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then GoTo L0

        ' Once a new path is set, the older verification no longer applies, so verification is the
        ' only action left enabled.
        txtTextFilePath.Text = dlg.FileName
        btnVerifyFile.Enabled = True
        btnStartProcessing.Enabled = False
        btnStopProcessing.Enabled = False
        btnViewReport.Enabled = False
        dlg.Dispose()
L0:
        Exit Sub
' Resume L0 clears the error state and goes on to Exit Sub, so the handler never returns with a
' pending error.
L1:
        MsgBox("Error at btnBrowseTextFile_Click : " & Err.Description)
        Resume L0
    End Sub

End Class
