Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnImportPANVerificationFile = New System.Windows.Forms.Button()
        Me.btnUploadPANVerificationFile = New System.Windows.Forms.Button()
        Me.btnGenerateBulkPANFile = New System.Windows.Forms.Button()
        Me.lnkDownloadChallanFile = New System.Windows.Forms.LinkLabel()
        Me.btnBrowseChallanFile = New System.Windows.Forms.Button()
        Me.txtCSIFilePath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAttempt = New System.Windows.Forms.Label()
        Me.btnVerifyFile = New System.Windows.Forms.Button()
        Me.btnViewReport = New System.Windows.Forms.Button()
        Me.btnStopProcessing = New System.Windows.Forms.Button()
        Me.btnStartProcessing = New System.Windows.Forms.Button()
        Me.btnBrowseTextFile = New System.Windows.Forms.Button()
        Me.txtTextFilePath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAbout = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkRecheckAlreadyVerifiedPAN = New System.Windows.Forms.CheckBox()
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = New System.Windows.Forms.CheckBox()
        Me.radTRACES = New System.Windows.Forms.RadioButton()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnSummaryReport = New System.Windows.Forms.Button()
        Me.btnLateFeeReport = New System.Windows.Forms.Button()
        Me.btnLatePaymentReport = New System.Windows.Forms.Button()
        Me.btnSDReport = New System.Windows.Forms.Button()
        Me.btnShortPaymentReport = New System.Windows.Forms.Button()
        Me.btnPANReport = New System.Windows.Forms.Button()
        Me.chkPANNotPresent = New System.Windows.Forms.CheckBox()
        Me.chkLateReturnFiling = New System.Windows.Forms.CheckBox()
        Me.chkLatePayment = New System.Windows.Forms.CheckBox()
        Me.chkShortDeduction = New System.Windows.Forms.CheckBox()
        Me.chkShortPayment = New System.Windows.Forms.CheckBox()
        Me.chkPANVerification = New System.Windows.Forms.CheckBox()
        Me.lblNOPAN = New System.Windows.Forms.Label()
        Me.lblInvalidLRCount = New System.Windows.Forms.Label()
        Me.lblLRCount = New System.Windows.Forms.Label()
        Me.lblInvalidLPCount = New System.Windows.Forms.Label()
        Me.lblLPCount = New System.Windows.Forms.Label()
        Me.lblInvalidSDCount = New System.Windows.Forms.Label()
        Me.lblSDCount = New System.Windows.Forms.Label()
        Me.lblInvalidShortPaymentCount = New System.Windows.Forms.Label()
        Me.lblShortPaymentCount = New System.Windows.Forms.Label()
        Me.lblInvalidPANCount = New System.Windows.Forms.Label()
        Me.lblPANCount = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.radWithoutTraces = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lnkUpdateChromeDriver = New System.Windows.Forms.LinkLabel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.RichTextBox()
        Me.lnkIESettingForCaptcha = New System.Windows.Forms.LinkLabel()
        Me.lnkClientLogin = New System.Windows.Forms.LinkLabel()
        Me.grpTRACESLogin = New System.Windows.Forms.GroupBox()
        Me.chkUseChrome = New System.Windows.Forms.CheckBox()
        Me.chkShowPassword = New System.Windows.Forms.CheckBox()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnDeductorMaster = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtLoginID = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTAN = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboDeductor = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpApplicationSetting = New System.Windows.Forms.GroupBox()
        Me.btnCloseSetting = New System.Windows.Forms.Button()
        Me.btnSaveSetting = New System.Windows.Forms.Button()
        Me.txtServerPCName = New System.Windows.Forms.TextBox()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.radClient = New System.Windows.Forms.RadioButton()
        Me.radStandalone = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lnkViewChanges = New System.Windows.Forms.LinkLabel()
        Me.lnkHowToUse = New System.Windows.Forms.LinkLabel()
        Me.Inet1 = New AxInetCtlsObjects.AxInet()
        Me.lnkDownloadNewVersion = New System.Windows.Forms.LinkLabel()
        Me.pnlNewVersion = New System.Windows.Forms.Panel()
        Me.lnkSetting = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picAbout = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.grpHelp = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCloseHelp = New System.Windows.Forms.Button()
        Me.timNewVersionBlink = New System.Windows.Forms.Timer(Me.components)
        Me.bgUpdate = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpTRACESLogin.SuspendLayout()
        Me.grpApplicationSetting.SuspendLayout()
        CType(Me.Inet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAbout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1316, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "GalreRen Estimated TDS Default Notifier (Only For Original Return)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1316, 33)
        Me.Panel1.TabIndex = 1
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Maroon
        Me.lblVersion.Location = New System.Drawing.Point(16, 10)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(85, 20)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version :"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnImportPANVerificationFile)
        Me.GroupBox2.Controls.Add(Me.btnUploadPANVerificationFile)
        Me.GroupBox2.Controls.Add(Me.btnGenerateBulkPANFile)
        Me.GroupBox2.Controls.Add(Me.lnkDownloadChallanFile)
        Me.GroupBox2.Controls.Add(Me.btnBrowseChallanFile)
        Me.GroupBox2.Controls.Add(Me.txtCSIFilePath)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblAttempt)
        Me.GroupBox2.Controls.Add(Me.btnVerifyFile)
        Me.GroupBox2.Controls.Add(Me.btnViewReport)
        Me.GroupBox2.Controls.Add(Me.btnStopProcessing)
        Me.GroupBox2.Controls.Add(Me.btnStartProcessing)
        Me.GroupBox2.Controls.Add(Me.btnBrowseTextFile)
        Me.GroupBox2.Controls.Add(Me.txtTextFilePath)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Indigo
        Me.GroupBox2.Location = New System.Drawing.Point(204, -4)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(1101, 153)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "TDS File Processor"
        '
        'btnImportPANVerificationFile
        '
        Me.btnImportPANVerificationFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImportPANVerificationFile.Enabled = False
        Me.btnImportPANVerificationFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportPANVerificationFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportPANVerificationFile.ForeColor = System.Drawing.Color.Black
        Me.btnImportPANVerificationFile.Location = New System.Drawing.Point(504, 95)
        Me.btnImportPANVerificationFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnImportPANVerificationFile.Name = "btnImportPANVerificationFile"
        Me.btnImportPANVerificationFile.Size = New System.Drawing.Size(206, 32)
        Me.btnImportPANVerificationFile.TabIndex = 17
        Me.btnImportPANVerificationFile.Text = "Import PAN Ver. Result"
        Me.ToolTip1.SetToolTip(Me.btnImportPANVerificationFile, "Import PAN Verification Result File")
        Me.btnImportPANVerificationFile.UseVisualStyleBackColor = False
        '
        'btnUploadPANVerificationFile
        '
        Me.btnUploadPANVerificationFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnUploadPANVerificationFile.Enabled = False
        Me.btnUploadPANVerificationFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUploadPANVerificationFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUploadPANVerificationFile.ForeColor = System.Drawing.Color.Black
        Me.btnUploadPANVerificationFile.Location = New System.Drawing.Point(310, 95)
        Me.btnUploadPANVerificationFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUploadPANVerificationFile.Name = "btnUploadPANVerificationFile"
        Me.btnUploadPANVerificationFile.Size = New System.Drawing.Size(193, 32)
        Me.btnUploadPANVerificationFile.TabIndex = 16
        Me.btnUploadPANVerificationFile.Text = "Upload PAN Ver.File"
        Me.ToolTip1.SetToolTip(Me.btnUploadPANVerificationFile, "Login and Upload PAN Verification File at TRACES Portal")
        Me.btnUploadPANVerificationFile.UseVisualStyleBackColor = False
        '
        'btnGenerateBulkPANFile
        '
        Me.btnGenerateBulkPANFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGenerateBulkPANFile.Enabled = False
        Me.btnGenerateBulkPANFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateBulkPANFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateBulkPANFile.ForeColor = System.Drawing.Color.Black
        Me.btnGenerateBulkPANFile.Location = New System.Drawing.Point(116, 95)
        Me.btnGenerateBulkPANFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGenerateBulkPANFile.Name = "btnGenerateBulkPANFile"
        Me.btnGenerateBulkPANFile.Size = New System.Drawing.Size(193, 32)
        Me.btnGenerateBulkPANFile.TabIndex = 15
        Me.btnGenerateBulkPANFile.Text = "Create PAN Ver. File"
        Me.ToolTip1.SetToolTip(Me.btnGenerateBulkPANFile, "Generate Bulk PAN Verification File for all unique unverified PAN from provided f" &
        "ile.")
        Me.btnGenerateBulkPANFile.UseVisualStyleBackColor = False
        '
        'lnkDownloadChallanFile
        '
        Me.lnkDownloadChallanFile.AutoSize = True
        Me.lnkDownloadChallanFile.BackColor = System.Drawing.Color.Transparent
        Me.lnkDownloadChallanFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkDownloadChallanFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDownloadChallanFile.Location = New System.Drawing.Point(17, 130)
        Me.lnkDownloadChallanFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkDownloadChallanFile.Name = "lnkDownloadChallanFile"
        Me.lnkDownloadChallanFile.Size = New System.Drawing.Size(189, 18)
        Me.lnkDownloadChallanFile.TabIndex = 14
        Me.lnkDownloadChallanFile.TabStop = True
        Me.lnkDownloadChallanFile.Text = "Download Challan(CSI) File"
        Me.lnkDownloadChallanFile.Visible = False
        '
        'btnBrowseChallanFile
        '
        Me.btnBrowseChallanFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseChallanFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseChallanFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseChallanFile.ForeColor = System.Drawing.Color.Black
        Me.btnBrowseChallanFile.Location = New System.Drawing.Point(872, 57)
        Me.btnBrowseChallanFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowseChallanFile.Name = "btnBrowseChallanFile"
        Me.btnBrowseChallanFile.Size = New System.Drawing.Size(117, 32)
        Me.btnBrowseChallanFile.TabIndex = 13
        Me.btnBrowseChallanFile.Text = "Browse..."
        Me.btnBrowseChallanFile.UseVisualStyleBackColor = False
        '
        'txtCSIFilePath
        '
        Me.txtCSIFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCSIFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCSIFilePath.Location = New System.Drawing.Point(233, 61)
        Me.txtCSIFilePath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCSIFilePath.Name = "txtCSIFilePath"
        Me.txtCSIFilePath.Size = New System.Drawing.Size(634, 24)
        Me.txtCSIFilePath.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 62)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Challan File Path"
        '
        'lblAttempt
        '
        Me.lblAttempt.AutoSize = True
        Me.lblAttempt.BackColor = System.Drawing.Color.Transparent
        Me.lblAttempt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttempt.ForeColor = System.Drawing.Color.Red
        Me.lblAttempt.Location = New System.Drawing.Point(229, 9)
        Me.lblAttempt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttempt.Name = "lblAttempt"
        Me.lblAttempt.Size = New System.Drawing.Size(493, 20)
        Me.lblAttempt.TabIndex = 10
        Me.lblAttempt.Text = "Number of attempt remaining for File processing in demo version"
        Me.lblAttempt.Visible = False
        '
        'btnVerifyFile
        '
        Me.btnVerifyFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnVerifyFile.Enabled = False
        Me.btnVerifyFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerifyFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVerifyFile.ForeColor = System.Drawing.Color.Black
        Me.btnVerifyFile.Location = New System.Drawing.Point(12, 95)
        Me.btnVerifyFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnVerifyFile.Name = "btnVerifyFile"
        Me.btnVerifyFile.Size = New System.Drawing.Size(102, 32)
        Me.btnVerifyFile.TabIndex = 7
        Me.btnVerifyFile.Text = "Verify File"
        Me.btnVerifyFile.UseVisualStyleBackColor = False
        '
        'btnViewReport
        '
        Me.btnViewReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnViewReport.Enabled = False
        Me.btnViewReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewReport.ForeColor = System.Drawing.Color.Black
        Me.btnViewReport.Location = New System.Drawing.Point(944, 95)
        Me.btnViewReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnViewReport.Name = "btnViewReport"
        Me.btnViewReport.Size = New System.Drawing.Size(146, 32)
        Me.btnViewReport.TabIndex = 0
        Me.btnViewReport.Text = "View All Report"
        Me.btnViewReport.UseVisualStyleBackColor = False
        '
        'btnStopProcessing
        '
        Me.btnStopProcessing.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnStopProcessing.Enabled = False
        Me.btnStopProcessing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStopProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopProcessing.ForeColor = System.Drawing.Color.Black
        Me.btnStopProcessing.Location = New System.Drawing.Point(852, 95)
        Me.btnStopProcessing.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStopProcessing.Name = "btnStopProcessing"
        Me.btnStopProcessing.Size = New System.Drawing.Size(91, 32)
        Me.btnStopProcessing.TabIndex = 9
        Me.btnStopProcessing.Text = "Stop"
        Me.btnStopProcessing.UseVisualStyleBackColor = False
        '
        'btnStartProcessing
        '
        Me.btnStartProcessing.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnStartProcessing.Enabled = False
        Me.btnStartProcessing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStartProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartProcessing.ForeColor = System.Drawing.Color.Black
        Me.btnStartProcessing.Location = New System.Drawing.Point(711, 95)
        Me.btnStartProcessing.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStartProcessing.Name = "btnStartProcessing"
        Me.btnStartProcessing.Size = New System.Drawing.Size(141, 32)
        Me.btnStartProcessing.TabIndex = 8
        Me.btnStartProcessing.Text = "Start Process"
        Me.btnStartProcessing.UseVisualStyleBackColor = False
        '
        'btnBrowseTextFile
        '
        Me.btnBrowseTextFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBrowseTextFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseTextFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseTextFile.ForeColor = System.Drawing.Color.Black
        Me.btnBrowseTextFile.Location = New System.Drawing.Point(872, 24)
        Me.btnBrowseTextFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowseTextFile.Name = "btnBrowseTextFile"
        Me.btnBrowseTextFile.Size = New System.Drawing.Size(117, 32)
        Me.btnBrowseTextFile.TabIndex = 3
        Me.btnBrowseTextFile.Text = "Browse..."
        Me.btnBrowseTextFile.UseVisualStyleBackColor = False
        '
        'txtTextFilePath
        '
        Me.txtTextFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTextFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextFilePath.Location = New System.Drawing.Point(233, 32)
        Me.txtTextFilePath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTextFilePath.Name = "txtTextFilePath"
        Me.txtTextFilePath.Size = New System.Drawing.Size(634, 24)
        Me.txtTextFilePath.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 32)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "TDS / TCS Text File Path"
        '
        'lblAbout
        '
        Me.lblAbout.BackColor = System.Drawing.Color.Transparent
        Me.lblAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbout.Location = New System.Drawing.Point(48, 108)
        Me.lblAbout.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(153, 22)
        Me.lblAbout.TabIndex = 13
        Me.lblAbout.TabStop = True
        Me.lblAbout.Text = "About Product (F12)"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox3.Controls.Add(Me.chkRecheckAlreadyVerifiedPAN)
        Me.GroupBox3.Controls.Add(Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth)
        Me.GroupBox3.Controls.Add(Me.radTRACES)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.btnSummaryReport)
        Me.GroupBox3.Controls.Add(Me.btnLateFeeReport)
        Me.GroupBox3.Controls.Add(Me.btnLatePaymentReport)
        Me.GroupBox3.Controls.Add(Me.btnSDReport)
        Me.GroupBox3.Controls.Add(Me.btnShortPaymentReport)
        Me.GroupBox3.Controls.Add(Me.btnPANReport)
        Me.GroupBox3.Controls.Add(Me.chkPANNotPresent)
        Me.GroupBox3.Controls.Add(Me.chkLateReturnFiling)
        Me.GroupBox3.Controls.Add(Me.chkLatePayment)
        Me.GroupBox3.Controls.Add(Me.chkShortDeduction)
        Me.GroupBox3.Controls.Add(Me.chkShortPayment)
        Me.GroupBox3.Controls.Add(Me.chkPANVerification)
        Me.GroupBox3.Controls.Add(Me.lblNOPAN)
        Me.GroupBox3.Controls.Add(Me.lblInvalidLRCount)
        Me.GroupBox3.Controls.Add(Me.lblLRCount)
        Me.GroupBox3.Controls.Add(Me.lblInvalidLPCount)
        Me.GroupBox3.Controls.Add(Me.lblLPCount)
        Me.GroupBox3.Controls.Add(Me.lblInvalidSDCount)
        Me.GroupBox3.Controls.Add(Me.lblSDCount)
        Me.GroupBox3.Controls.Add(Me.lblInvalidShortPaymentCount)
        Me.GroupBox3.Controls.Add(Me.lblShortPaymentCount)
        Me.GroupBox3.Controls.Add(Me.lblInvalidPANCount)
        Me.GroupBox3.Controls.Add(Me.lblPANCount)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Indigo
        Me.GroupBox3.Location = New System.Drawing.Point(204, 232)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(1088, 342)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Processing Status"
        '
        'chkRecheckAlreadyVerifiedPAN
        '
        Me.chkRecheckAlreadyVerifiedPAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkRecheckAlreadyVerifiedPAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecheckAlreadyVerifiedPAN.ForeColor = System.Drawing.Color.Red
        Me.chkRecheckAlreadyVerifiedPAN.Location = New System.Drawing.Point(317, 70)
        Me.chkRecheckAlreadyVerifiedPAN.Margin = New System.Windows.Forms.Padding(4)
        Me.chkRecheckAlreadyVerifiedPAN.Name = "chkRecheckAlreadyVerifiedPAN"
        Me.chkRecheckAlreadyVerifiedPAN.Size = New System.Drawing.Size(311, 53)
        Me.chkRecheckAlreadyVerifiedPAN.TabIndex = 29
        Me.chkRecheckAlreadyVerifiedPAN.Text = "Recheck already Verified PAN (Except having status Valid and Operative)"
        Me.chkRecheckAlreadyVerifiedPAN.UseVisualStyleBackColor = True
        '
        'chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth
        '
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Location = New System.Drawing.Point(179, 17)
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Name = "chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth"
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Size = New System.Drawing.Size(419, 48)
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.TabIndex = 28
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Text = "Do not consider month in Interest Calculation if Deduction Date / Amount Paid Da" &
    "te is Last Date of Month"
        Me.ToolTip1.SetToolTip(Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth, "(Note : This is given because in some of cases TRACES is not calculating interest" &
        " if deduction date is end date of month but no such notification or circular is " &
        "available.)")
        Me.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.UseVisualStyleBackColor = True
        '
        'radTRACES
        '
        Me.radTRACES.AutoSize = True
        Me.radTRACES.Checked = True
        Me.radTRACES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radTRACES.Location = New System.Drawing.Point(176, 80)
        Me.radTRACES.Margin = New System.Windows.Forms.Padding(4)
        Me.radTRACES.Name = "radTRACES"
        Me.radTRACES.Size = New System.Drawing.Size(135, 21)
        Me.radTRACES.TabIndex = 26
        Me.radTRACES.TabStop = True
        Me.radTRACES.Text = "TRACES Login"
        Me.radTRACES.UseVisualStyleBackColor = True
        Me.radTRACES.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(195, 31)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 18)
        Me.Label17.TabIndex = 25
        '
        'btnSummaryReport
        '
        Me.btnSummaryReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSummaryReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSummaryReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSummaryReport.ForeColor = System.Drawing.Color.Black
        Me.btnSummaryReport.Location = New System.Drawing.Point(881, 297)
        Me.btnSummaryReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSummaryReport.Name = "btnSummaryReport"
        Me.btnSummaryReport.Size = New System.Drawing.Size(192, 31)
        Me.btnSummaryReport.TabIndex = 24
        Me.btnSummaryReport.Text = "Summary Report"
        Me.btnSummaryReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSummaryReport.UseVisualStyleBackColor = False
        '
        'btnLateFeeReport
        '
        Me.btnLateFeeReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnLateFeeReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLateFeeReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLateFeeReport.ForeColor = System.Drawing.Color.Black
        Me.btnLateFeeReport.Location = New System.Drawing.Point(881, 256)
        Me.btnLateFeeReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLateFeeReport.Name = "btnLateFeeReport"
        Me.btnLateFeeReport.Size = New System.Drawing.Size(192, 31)
        Me.btnLateFeeReport.TabIndex = 23
        Me.btnLateFeeReport.Text = "Late Fee Report"
        Me.btnLateFeeReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLateFeeReport.UseVisualStyleBackColor = False
        '
        'btnLatePaymentReport
        '
        Me.btnLatePaymentReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnLatePaymentReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLatePaymentReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLatePaymentReport.ForeColor = System.Drawing.Color.Black
        Me.btnLatePaymentReport.Location = New System.Drawing.Point(881, 212)
        Me.btnLatePaymentReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLatePaymentReport.Name = "btnLatePaymentReport"
        Me.btnLatePaymentReport.Size = New System.Drawing.Size(192, 31)
        Me.btnLatePaymentReport.TabIndex = 22
        Me.btnLatePaymentReport.Text = "Late Payment Report"
        Me.btnLatePaymentReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLatePaymentReport.UseVisualStyleBackColor = False
        '
        'btnSDReport
        '
        Me.btnSDReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSDReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSDReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSDReport.ForeColor = System.Drawing.Color.Black
        Me.btnSDReport.Location = New System.Drawing.Point(881, 170)
        Me.btnSDReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSDReport.Name = "btnSDReport"
        Me.btnSDReport.Size = New System.Drawing.Size(192, 31)
        Me.btnSDReport.TabIndex = 21
        Me.btnSDReport.Text = "Short Ded. Report"
        Me.btnSDReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSDReport.UseVisualStyleBackColor = False
        '
        'btnShortPaymentReport
        '
        Me.btnShortPaymentReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnShortPaymentReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShortPaymentReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShortPaymentReport.ForeColor = System.Drawing.Color.Black
        Me.btnShortPaymentReport.Location = New System.Drawing.Point(881, 123)
        Me.btnShortPaymentReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnShortPaymentReport.Name = "btnShortPaymentReport"
        Me.btnShortPaymentReport.Size = New System.Drawing.Size(192, 31)
        Me.btnShortPaymentReport.TabIndex = 20
        Me.btnShortPaymentReport.Text = "Short Payment Report"
        Me.btnShortPaymentReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShortPaymentReport.UseVisualStyleBackColor = False
        '
        'btnPANReport
        '
        Me.btnPANReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPANReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPANReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPANReport.ForeColor = System.Drawing.Color.Black
        Me.btnPANReport.Location = New System.Drawing.Point(881, 74)
        Me.btnPANReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPANReport.Name = "btnPANReport"
        Me.btnPANReport.Size = New System.Drawing.Size(192, 31)
        Me.btnPANReport.TabIndex = 19
        Me.btnPANReport.Text = "PAN Verification Report"
        Me.btnPANReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPANReport.UseVisualStyleBackColor = False
        '
        'chkPANNotPresent
        '
        Me.chkPANNotPresent.AutoSize = True
        Me.chkPANNotPresent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPANNotPresent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPANNotPresent.Location = New System.Drawing.Point(20, 300)
        Me.chkPANNotPresent.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPANNotPresent.Name = "chkPANNotPresent"
        Me.chkPANNotPresent.Size = New System.Drawing.Size(362, 24)
        Me.chkPANNotPresent.TabIndex = 17
        Me.chkPANNotPresent.Text = "PANNOTAVBL, PANAPPLIED, PANINVALID"
        Me.chkPANNotPresent.UseVisualStyleBackColor = True
        '
        'chkLateReturnFiling
        '
        Me.chkLateReturnFiling.AutoSize = True
        Me.chkLateReturnFiling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLateReturnFiling.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLateReturnFiling.Location = New System.Drawing.Point(20, 256)
        Me.chkLateReturnFiling.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLateReturnFiling.Name = "chkLateReturnFiling"
        Me.chkLateReturnFiling.Size = New System.Drawing.Size(298, 24)
        Me.chkLateReturnFiling.TabIndex = 14
        Me.chkLateReturnFiling.Text = "Fees u/s 234E for Late Return Filing"
        Me.chkLateReturnFiling.UseVisualStyleBackColor = True
        '
        'chkLatePayment
        '
        Me.chkLatePayment.AutoSize = True
        Me.chkLatePayment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLatePayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLatePayment.Location = New System.Drawing.Point(20, 212)
        Me.chkLatePayment.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLatePayment.Name = "chkLatePayment"
        Me.chkLatePayment.Size = New System.Drawing.Size(214, 24)
        Me.chkLatePayment.TabIndex = 11
        Me.chkLatePayment.Text = "Interest on Late Payment"
        Me.chkLatePayment.UseVisualStyleBackColor = True
        '
        'chkShortDeduction
        '
        Me.chkShortDeduction.AutoSize = True
        Me.chkShortDeduction.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShortDeduction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShortDeduction.Location = New System.Drawing.Point(20, 167)
        Me.chkShortDeduction.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShortDeduction.Name = "chkShortDeduction"
        Me.chkShortDeduction.Size = New System.Drawing.Size(148, 24)
        Me.chkShortDeduction.TabIndex = 8
        Me.chkShortDeduction.Text = "Short Deduction"
        Me.chkShortDeduction.UseVisualStyleBackColor = True
        '
        'chkShortPayment
        '
        Me.chkShortPayment.AutoSize = True
        Me.chkShortPayment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShortPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShortPayment.Location = New System.Drawing.Point(20, 123)
        Me.chkShortPayment.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShortPayment.Name = "chkShortPayment"
        Me.chkShortPayment.Size = New System.Drawing.Size(282, 24)
        Me.chkShortPayment.TabIndex = 6
        Me.chkShortPayment.Text = "Short Payment (Unmatch Challan)"
        Me.chkShortPayment.UseVisualStyleBackColor = True
        '
        'chkPANVerification
        '
        Me.chkPANVerification.AutoSize = True
        Me.chkPANVerification.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPANVerification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPANVerification.Location = New System.Drawing.Point(20, 79)
        Me.chkPANVerification.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPANVerification.Name = "chkPANVerification"
        Me.chkPANVerification.Size = New System.Drawing.Size(150, 24)
        Me.chkPANVerification.TabIndex = 3
        Me.chkPANVerification.Text = "PAN Verification"
        Me.chkPANVerification.UseVisualStyleBackColor = True
        '
        'lblNOPAN
        '
        Me.lblNOPAN.BackColor = System.Drawing.Color.Transparent
        Me.lblNOPAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNOPAN.Location = New System.Drawing.Point(639, 303)
        Me.lblNOPAN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNOPAN.Name = "lblNOPAN"
        Me.lblNOPAN.Size = New System.Drawing.Size(120, 20)
        Me.lblNOPAN.TabIndex = 18
        Me.lblNOPAN.Text = "0"
        Me.lblNOPAN.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvalidLRCount
        '
        Me.lblInvalidLRCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvalidLRCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidLRCount.ForeColor = System.Drawing.Color.Indigo
        Me.lblInvalidLRCount.Location = New System.Drawing.Point(768, 258)
        Me.lblInvalidLRCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvalidLRCount.Name = "lblInvalidLRCount"
        Me.lblInvalidLRCount.Size = New System.Drawing.Size(107, 20)
        Me.lblInvalidLRCount.TabIndex = 16
        Me.lblInvalidLRCount.Text = "0"
        Me.lblInvalidLRCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLRCount
        '
        Me.lblLRCount.BackColor = System.Drawing.Color.Transparent
        Me.lblLRCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLRCount.Location = New System.Drawing.Point(639, 258)
        Me.lblLRCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLRCount.Name = "lblLRCount"
        Me.lblLRCount.Size = New System.Drawing.Size(120, 20)
        Me.lblLRCount.TabIndex = 15
        Me.lblLRCount.Text = "0"
        Me.lblLRCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvalidLPCount
        '
        Me.lblInvalidLPCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvalidLPCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidLPCount.ForeColor = System.Drawing.Color.Indigo
        Me.lblInvalidLPCount.Location = New System.Drawing.Point(768, 214)
        Me.lblInvalidLPCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvalidLPCount.Name = "lblInvalidLPCount"
        Me.lblInvalidLPCount.Size = New System.Drawing.Size(107, 20)
        Me.lblInvalidLPCount.TabIndex = 13
        Me.lblInvalidLPCount.Text = "0"
        Me.lblInvalidLPCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLPCount
        '
        Me.lblLPCount.BackColor = System.Drawing.Color.Transparent
        Me.lblLPCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLPCount.Location = New System.Drawing.Point(639, 214)
        Me.lblLPCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLPCount.Name = "lblLPCount"
        Me.lblLPCount.Size = New System.Drawing.Size(120, 20)
        Me.lblLPCount.TabIndex = 12
        Me.lblLPCount.Text = "0"
        Me.lblLPCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvalidSDCount
        '
        Me.lblInvalidSDCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvalidSDCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidSDCount.ForeColor = System.Drawing.Color.Indigo
        Me.lblInvalidSDCount.Location = New System.Drawing.Point(768, 170)
        Me.lblInvalidSDCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvalidSDCount.Name = "lblInvalidSDCount"
        Me.lblInvalidSDCount.Size = New System.Drawing.Size(107, 20)
        Me.lblInvalidSDCount.TabIndex = 10
        Me.lblInvalidSDCount.Text = "0"
        Me.lblInvalidSDCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSDCount
        '
        Me.lblSDCount.BackColor = System.Drawing.Color.Transparent
        Me.lblSDCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSDCount.Location = New System.Drawing.Point(639, 170)
        Me.lblSDCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSDCount.Name = "lblSDCount"
        Me.lblSDCount.Size = New System.Drawing.Size(120, 20)
        Me.lblSDCount.TabIndex = 9
        Me.lblSDCount.Text = "0"
        Me.lblSDCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvalidShortPaymentCount
        '
        Me.lblInvalidShortPaymentCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvalidShortPaymentCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidShortPaymentCount.ForeColor = System.Drawing.Color.Indigo
        Me.lblInvalidShortPaymentCount.Location = New System.Drawing.Point(768, 126)
        Me.lblInvalidShortPaymentCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvalidShortPaymentCount.Name = "lblInvalidShortPaymentCount"
        Me.lblInvalidShortPaymentCount.Size = New System.Drawing.Size(107, 20)
        Me.lblInvalidShortPaymentCount.TabIndex = 17
        Me.lblInvalidShortPaymentCount.Text = "0"
        Me.lblInvalidShortPaymentCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblShortPaymentCount
        '
        Me.lblShortPaymentCount.BackColor = System.Drawing.Color.Transparent
        Me.lblShortPaymentCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShortPaymentCount.Location = New System.Drawing.Point(639, 126)
        Me.lblShortPaymentCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblShortPaymentCount.Name = "lblShortPaymentCount"
        Me.lblShortPaymentCount.Size = New System.Drawing.Size(120, 20)
        Me.lblShortPaymentCount.TabIndex = 7
        Me.lblShortPaymentCount.Text = "0"
        Me.lblShortPaymentCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvalidPANCount
        '
        Me.lblInvalidPANCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvalidPANCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidPANCount.ForeColor = System.Drawing.Color.Indigo
        Me.lblInvalidPANCount.Location = New System.Drawing.Point(768, 81)
        Me.lblInvalidPANCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvalidPANCount.Name = "lblInvalidPANCount"
        Me.lblInvalidPANCount.Size = New System.Drawing.Size(107, 20)
        Me.lblInvalidPANCount.TabIndex = 5
        Me.lblInvalidPANCount.Text = "0"
        Me.lblInvalidPANCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPANCount
        '
        Me.lblPANCount.BackColor = System.Drawing.Color.Transparent
        Me.lblPANCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPANCount.Location = New System.Drawing.Point(639, 81)
        Me.lblPANCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPANCount.Name = "lblPANCount"
        Me.lblPANCount.Size = New System.Drawing.Size(120, 20)
        Me.lblPANCount.TabIndex = 4
        Me.lblPANCount.Text = "0"
        Me.lblPANCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Location = New System.Drawing.Point(767, 5)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(1, 333)
        Me.Label16.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(630, 9)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(1, 331)
        Me.Label15.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label14.Location = New System.Drawing.Point(-4, 68)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(1067, 1)
        Me.Label14.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(831, 32)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(201, 18)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Processing Default Count"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(628, 32)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 18)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Processing Count"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(31, 32)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Description"
        '
        'radWithoutTraces
        '
        Me.radWithoutTraces.AutoSize = True
        Me.radWithoutTraces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radWithoutTraces.Location = New System.Drawing.Point(1034, 587)
        Me.radWithoutTraces.Margin = New System.Windows.Forms.Padding(4)
        Me.radWithoutTraces.Name = "radWithoutTraces"
        Me.radWithoutTraces.Size = New System.Drawing.Size(195, 21)
        Me.radWithoutTraces.TabIndex = 27
        Me.radWithoutTraces.Text = "Without TRACES Login"
        Me.radWithoutTraces.UseVisualStyleBackColor = True
        Me.radWithoutTraces.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lnkUpdateChromeDriver)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.txtStatus)
        Me.Panel2.Controls.Add(Me.lnkIESettingForCaptcha)
        Me.Panel2.Controls.Add(Me.radWithoutTraces)
        Me.Panel2.Controls.Add(Me.lnkClientLogin)
        Me.Panel2.Controls.Add(Me.grpTRACESLogin)
        Me.Panel2.Controls.Add(Me.grpApplicationSetting)
        Me.Panel2.Controls.Add(Me.lnkViewChanges)
        Me.Panel2.Controls.Add(Me.lnkHowToUse)
        Me.Panel2.Controls.Add(Me.Inet1)
        Me.Panel2.Controls.Add(Me.lnkDownloadNewVersion)
        Me.Panel2.Controls.Add(Me.pnlNewVersion)
        Me.Panel2.Controls.Add(Me.lnkSetting)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.picAbout)
        Me.Panel2.Controls.Add(Me.lblAbout)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.grpHelp)
        Me.Panel2.Location = New System.Drawing.Point(0, 46)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1316, 817)
        Me.Panel2.TabIndex = 0
        '
        'lnkUpdateChromeDriver
        '
        Me.lnkUpdateChromeDriver.BackColor = System.Drawing.Color.Transparent
        Me.lnkUpdateChromeDriver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkUpdateChromeDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkUpdateChromeDriver.Location = New System.Drawing.Point(4, 152)
        Me.lnkUpdateChromeDriver.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkUpdateChromeDriver.Name = "lnkUpdateChromeDriver"
        Me.lnkUpdateChromeDriver.Size = New System.Drawing.Size(183, 20)
        Me.lnkUpdateChromeDriver.TabIndex = 28
        Me.lnkUpdateChromeDriver.TabStop = True
        Me.lnkUpdateChromeDriver.Text = "Update Chrome Driver"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Indigo
        Me.Label18.Location = New System.Drawing.Point(1314, 13)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 20)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "PAN  Status [For log]"
        Me.Label18.Visible = False
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(1318, 46)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(448, 501)
        Me.txtStatus.TabIndex = 29
        Me.txtStatus.Text = ""
        Me.txtStatus.Visible = False
        '
        'lnkIESettingForCaptcha
        '
        Me.lnkIESettingForCaptcha.BackColor = System.Drawing.Color.Transparent
        Me.lnkIESettingForCaptcha.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkIESettingForCaptcha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIESettingForCaptcha.Location = New System.Drawing.Point(8, 433)
        Me.lnkIESettingForCaptcha.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkIESettingForCaptcha.Name = "lnkIESettingForCaptcha"
        Me.lnkIESettingForCaptcha.Size = New System.Drawing.Size(197, 37)
        Me.lnkIESettingForCaptcha.TabIndex = 28
        Me.lnkIESettingForCaptcha.TabStop = True
        Me.lnkIESettingForCaptcha.Text = "IE Setting for Captcha"
        Me.lnkIESettingForCaptcha.Visible = False
        '
        'lnkClientLogin
        '
        Me.lnkClientLogin.BackColor = System.Drawing.Color.Transparent
        Me.lnkClientLogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkClientLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkClientLogin.Location = New System.Drawing.Point(4, 181)
        Me.lnkClientLogin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkClientLogin.Name = "lnkClientLogin"
        Me.lnkClientLogin.Size = New System.Drawing.Size(204, 23)
        Me.lnkClientLogin.TabIndex = 27
        Me.lnkClientLogin.TabStop = True
        Me.lnkClientLogin.Text = "Login / Renewal Request"
        '
        'grpTRACESLogin
        '
        Me.grpTRACESLogin.Controls.Add(Me.chkUseChrome)
        Me.grpTRACESLogin.Controls.Add(Me.chkShowPassword)
        Me.grpTRACESLogin.Controls.Add(Me.btnLogin)
        Me.grpTRACESLogin.Controls.Add(Me.txtPassword)
        Me.grpTRACESLogin.Controls.Add(Me.btnDeductorMaster)
        Me.grpTRACESLogin.Controls.Add(Me.Label13)
        Me.grpTRACESLogin.Controls.Add(Me.txtLoginID)
        Me.grpTRACESLogin.Controls.Add(Me.Label12)
        Me.grpTRACESLogin.Controls.Add(Me.txtTAN)
        Me.grpTRACESLogin.Controls.Add(Me.Label11)
        Me.grpTRACESLogin.Controls.Add(Me.cboDeductor)
        Me.grpTRACESLogin.Controls.Add(Me.Label3)
        Me.grpTRACESLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTRACESLogin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpTRACESLogin.Location = New System.Drawing.Point(204, 148)
        Me.grpTRACESLogin.Margin = New System.Windows.Forms.Padding(4)
        Me.grpTRACESLogin.Name = "grpTRACESLogin"
        Me.grpTRACESLogin.Padding = New System.Windows.Forms.Padding(4)
        Me.grpTRACESLogin.Size = New System.Drawing.Size(1088, 81)
        Me.grpTRACESLogin.TabIndex = 26
        Me.grpTRACESLogin.TabStop = False
        Me.grpTRACESLogin.Text = "Login details for TRACES"
        '
        'chkUseChrome
        '
        Me.chkUseChrome.AutoSize = True
        Me.chkUseChrome.Checked = True
        Me.chkUseChrome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseChrome.Location = New System.Drawing.Point(541, 57)
        Me.chkUseChrome.Margin = New System.Windows.Forms.Padding(4)
        Me.chkUseChrome.Name = "chkUseChrome"
        Me.chkUseChrome.Size = New System.Drawing.Size(266, 21)
        Me.chkUseChrome.TabIndex = 27
        Me.chkUseChrome.Text = "Use Chrome for PAN Verification"
        Me.chkUseChrome.UseVisualStyleBackColor = True
        Me.chkUseChrome.Visible = False
        '
        'chkShowPassword
        '
        Me.chkShowPassword.AutoSize = True
        Me.chkShowPassword.Location = New System.Drawing.Point(742, 27)
        Me.chkShowPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShowPassword.Name = "chkShowPassword"
        Me.chkShowPassword.Size = New System.Drawing.Size(142, 21)
        Me.chkShowPassword.TabIndex = 26
        Me.chkShowPassword.TabStop = False
        Me.chkShowPassword.Text = "Show Password"
        Me.chkShowPassword.UseVisualStyleBackColor = True
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(407, 49)
        Me.btnLogin.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(124, 31)
        Me.btnLogin.TabIndex = 20
        Me.btnLogin.Text = "&Login"
        Me.btnLogin.UseVisualStyleBackColor = True
        Me.btnLogin.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(626, 26)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(111, 23)
        Me.txtPassword.TabIndex = 19
        Me.txtPassword.TabStop = False
        '
        'btnDeductorMaster
        '
        Me.btnDeductorMaster.Location = New System.Drawing.Point(104, 52)
        Me.btnDeductorMaster.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDeductorMaster.Name = "btnDeductorMaster"
        Me.btnDeductorMaster.Size = New System.Drawing.Size(245, 27)
        Me.btnDeductorMaster.TabIndex = 25
        Me.btnDeductorMaster.Text = "Deductor &Master"
        Me.btnDeductorMaster.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Indigo
        Me.Label13.Location = New System.Drawing.Point(538, 26)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 20)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Password"
        '
        'txtLoginID
        '
        Me.txtLoginID.Location = New System.Drawing.Point(957, 24)
        Me.txtLoginID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLoginID.Name = "txtLoginID"
        Me.txtLoginID.Size = New System.Drawing.Size(116, 23)
        Me.txtLoginID.TabIndex = 17
        Me.txtLoginID.TabStop = False
        Me.txtLoginID.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Indigo
        Me.Label12.Location = New System.Drawing.Point(885, 25)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 20)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Login ID"
        Me.Label12.Visible = False
        '
        'txtTAN
        '
        Me.txtTAN.Location = New System.Drawing.Point(408, 25)
        Me.txtTAN.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTAN.Name = "txtTAN"
        Me.txtTAN.Size = New System.Drawing.Size(123, 23)
        Me.txtTAN.TabIndex = 15
        Me.txtTAN.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Indigo
        Me.Label11.Location = New System.Drawing.Point(352, 27)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "TAN"
        '
        'cboDeductor
        '
        Me.cboDeductor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeductor.DropDownWidth = 500
        Me.cboDeductor.FormattingEnabled = True
        Me.cboDeductor.Location = New System.Drawing.Point(104, 26)
        Me.cboDeductor.Margin = New System.Windows.Forms.Padding(4)
        Me.cboDeductor.Name = "cboDeductor"
        Me.cboDeductor.Size = New System.Drawing.Size(245, 25)
        Me.cboDeductor.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Indigo
        Me.Label3.Location = New System.Drawing.Point(8, 27)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 20)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Deductor"
        '
        'grpApplicationSetting
        '
        Me.grpApplicationSetting.Controls.Add(Me.btnCloseSetting)
        Me.grpApplicationSetting.Controls.Add(Me.btnSaveSetting)
        Me.grpApplicationSetting.Controls.Add(Me.txtServerPCName)
        Me.grpApplicationSetting.Controls.Add(Me.lblServerName)
        Me.grpApplicationSetting.Controls.Add(Me.radClient)
        Me.grpApplicationSetting.Controls.Add(Me.radStandalone)
        Me.grpApplicationSetting.Controls.Add(Me.Label10)
        Me.grpApplicationSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpApplicationSetting.ForeColor = System.Drawing.Color.Indigo
        Me.grpApplicationSetting.Location = New System.Drawing.Point(9, 587)
        Me.grpApplicationSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.grpApplicationSetting.Name = "grpApplicationSetting"
        Me.grpApplicationSetting.Padding = New System.Windows.Forms.Padding(4)
        Me.grpApplicationSetting.Size = New System.Drawing.Size(143, 70)
        Me.grpApplicationSetting.TabIndex = 11
        Me.grpApplicationSetting.TabStop = False
        Me.grpApplicationSetting.Text = "Application Setting"
        Me.grpApplicationSetting.Visible = False
        '
        'btnCloseSetting
        '
        Me.btnCloseSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseSetting.Location = New System.Drawing.Point(465, 236)
        Me.btnCloseSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCloseSetting.Name = "btnCloseSetting"
        Me.btnCloseSetting.Size = New System.Drawing.Size(195, 32)
        Me.btnCloseSetting.TabIndex = 9
        Me.btnCloseSetting.Text = "Close Setting"
        Me.btnCloseSetting.UseVisualStyleBackColor = True
        '
        'btnSaveSetting
        '
        Me.btnSaveSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveSetting.Location = New System.Drawing.Point(263, 236)
        Me.btnSaveSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveSetting.Name = "btnSaveSetting"
        Me.btnSaveSetting.Size = New System.Drawing.Size(195, 32)
        Me.btnSaveSetting.TabIndex = 8
        Me.btnSaveSetting.Text = "Save Setting"
        Me.btnSaveSetting.UseVisualStyleBackColor = True
        '
        'txtServerPCName
        '
        Me.txtServerPCName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerPCName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerPCName.Location = New System.Drawing.Point(476, 90)
        Me.txtServerPCName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtServerPCName.Name = "txtServerPCName"
        Me.txtServerPCName.Size = New System.Drawing.Size(239, 24)
        Me.txtServerPCName.TabIndex = 7
        Me.txtServerPCName.Visible = False
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.BackColor = System.Drawing.Color.Transparent
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(16, 90)
        Me.lblServerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(363, 20)
        Me.lblServerName.TabIndex = 6
        Me.lblServerName.Text = "Server PC Name for Licensing in case of Client"
        Me.lblServerName.Visible = False
        '
        'radClient
        '
        Me.radClient.AutoSize = True
        Me.radClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radClient.Location = New System.Drawing.Point(724, 46)
        Me.radClient.Margin = New System.Windows.Forms.Padding(4)
        Me.radClient.Name = "radClient"
        Me.radClient.Size = New System.Drawing.Size(78, 24)
        Me.radClient.TabIndex = 5
        Me.radClient.Text = "Client"
        Me.radClient.UseVisualStyleBackColor = True
        '
        'radStandalone
        '
        Me.radStandalone.AutoSize = True
        Me.radStandalone.Checked = True
        Me.radStandalone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radStandalone.Location = New System.Drawing.Point(472, 46)
        Me.radStandalone.Margin = New System.Windows.Forms.Padding(4)
        Me.radStandalone.Name = "radStandalone"
        Me.radStandalone.Size = New System.Drawing.Size(195, 24)
        Me.radStandalone.TabIndex = 4
        Me.radStandalone.TabStop = True
        Me.radStandalone.Text = "Standalone / Server"
        Me.radStandalone.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 44)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(149, 20)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Run Application as"
        '
        'lnkViewChanges
        '
        Me.lnkViewChanges.BackColor = System.Drawing.Color.Transparent
        Me.lnkViewChanges.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkViewChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkViewChanges.Location = New System.Drawing.Point(4, 214)
        Me.lnkViewChanges.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkViewChanges.Name = "lnkViewChanges"
        Me.lnkViewChanges.Size = New System.Drawing.Size(191, 22)
        Me.lnkViewChanges.TabIndex = 24
        Me.lnkViewChanges.TabStop = True
        Me.lnkViewChanges.Text = "View Changes in New Version"
        '
        'lnkHowToUse
        '
        Me.lnkHowToUse.BackColor = System.Drawing.Color.Transparent
        Me.lnkHowToUse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkHowToUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkHowToUse.Location = New System.Drawing.Point(4, 25)
        Me.lnkHowToUse.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkHowToUse.Name = "lnkHowToUse"
        Me.lnkHowToUse.Size = New System.Drawing.Size(197, 22)
        Me.lnkHowToUse.TabIndex = 22
        Me.lnkHowToUse.TabStop = True
        Me.lnkHowToUse.Text = "How to Use ?"
        '
        'Inet1
        '
        Me.Inet1.Enabled = True
        Me.Inet1.Location = New System.Drawing.Point(28, 471)
        Me.Inet1.Margin = New System.Windows.Forms.Padding(4)
        Me.Inet1.Name = "Inet1"
        Me.Inet1.OcxState = CType(resources.GetObject("Inet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Inet1.Size = New System.Drawing.Size(47, 47)
        Me.Inet1.TabIndex = 21
        '
        'lnkDownloadNewVersion
        '
        Me.lnkDownloadNewVersion.BackColor = System.Drawing.Color.Transparent
        Me.lnkDownloadNewVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkDownloadNewVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDownloadNewVersion.Location = New System.Drawing.Point(5, 243)
        Me.lnkDownloadNewVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkDownloadNewVersion.Name = "lnkDownloadNewVersion"
        Me.lnkDownloadNewVersion.Size = New System.Drawing.Size(197, 22)
        Me.lnkDownloadNewVersion.TabIndex = 20
        Me.lnkDownloadNewVersion.TabStop = True
        Me.lnkDownloadNewVersion.Text = "Download New Version"
        Me.lnkDownloadNewVersion.Visible = False
        '
        'pnlNewVersion
        '
        Me.pnlNewVersion.BackgroundImage = CType(resources.GetObject("pnlNewVersion.BackgroundImage"), System.Drawing.Image)
        Me.pnlNewVersion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlNewVersion.Location = New System.Drawing.Point(4, 274)
        Me.pnlNewVersion.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlNewVersion.Name = "pnlNewVersion"
        Me.pnlNewVersion.Size = New System.Drawing.Size(188, 58)
        Me.pnlNewVersion.TabIndex = 19
        Me.pnlNewVersion.Visible = False
        '
        'lnkSetting
        '
        Me.lnkSetting.BackColor = System.Drawing.Color.Transparent
        Me.lnkSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSetting.Location = New System.Drawing.Point(48, 70)
        Me.lnkSetting.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkSetting.Name = "lnkSetting"
        Me.lnkSetting.Size = New System.Drawing.Size(153, 22)
        Me.lnkSetting.TabIndex = 18
        Me.lnkSetting.TabStop = True
        Me.lnkSetting.Text = "Setting (F6)"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(4, 64)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(43, 36)
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'picAbout
        '
        Me.picAbout.BackgroundImage = CType(resources.GetObject("picAbout.BackgroundImage"), System.Drawing.Image)
        Me.picAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picAbout.Location = New System.Drawing.Point(4, 101)
        Me.picAbout.Margin = New System.Windows.Forms.Padding(4)
        Me.picAbout.Name = "picAbout"
        Me.picAbout.Size = New System.Drawing.Size(43, 36)
        Me.picAbout.TabIndex = 15
        Me.picAbout.TabStop = False
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Indigo
        Me.Label9.Location = New System.Drawing.Point(179, 642)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(1113, 173)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Maroon
        Me.lblStatus.Location = New System.Drawing.Point(172, 598)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(1067, 44)
        Me.lblStatus.TabIndex = 9
        '
        'grpHelp
        '
        Me.grpHelp.Controls.Add(Me.Label5)
        Me.grpHelp.Controls.Add(Me.btnCloseHelp)
        Me.grpHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpHelp.Location = New System.Drawing.Point(17, 710)
        Me.grpHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.grpHelp.Name = "grpHelp"
        Me.grpHelp.Padding = New System.Windows.Forms.Padding(4)
        Me.grpHelp.Size = New System.Drawing.Size(135, 28)
        Me.grpHelp.TabIndex = 23
        Me.grpHelp.TabStop = False
        Me.grpHelp.Text = "How to Use ?"
        Me.grpHelp.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(20, 46)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1350, 300)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'btnCloseHelp
        '
        Me.btnCloseHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseHelp.Location = New System.Drawing.Point(405, 396)
        Me.btnCloseHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCloseHelp.Name = "btnCloseHelp"
        Me.btnCloseHelp.Size = New System.Drawing.Size(133, 38)
        Me.btnCloseHelp.TabIndex = 1
        Me.btnCloseHelp.Text = "&Close"
        Me.btnCloseHelp.UseVisualStyleBackColor = True
        '
        'timNewVersionBlink
        '
        Me.timNewVersionBlink.Interval = 600
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1316, 878)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.Text = "GalreRen Estimated TDS Default Notifier"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpTRACESLogin.ResumeLayout(False)
        Me.grpTRACESLogin.PerformLayout()
        Me.grpApplicationSetting.ResumeLayout(False)
        Me.grpApplicationSetting.PerformLayout()
        CType(Me.Inet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAbout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHelp.ResumeLayout(False)
        Me.grpHelp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
