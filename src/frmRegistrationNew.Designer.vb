<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistrationNew
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistrationNew))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtRegisteredSiteKey = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTPCRN = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRegisteredUserID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLicenseComputer = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkIsLicenseBlocked = New System.Windows.Forms.CheckBox()
        Me.chkMultiuser = New System.Windows.Forms.CheckBox()
        Me.txtLicenseLocation = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtLicenseStatus = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLicenseFY = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLicenseProductName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtServerPCName = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSiteKey = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnActivateLicense = New System.Windows.Forms.Button()
        Me.btnSurrenderLicense = New System.Windows.Forms.Button()
        Me.btnResetPassword = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnImportLicense = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.txtRegisteredSiteKey)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtTPCRN)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtRegisteredUserID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(898, 117)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registration Details"
        '
        'txtRegisteredSiteKey
        '
        Me.txtRegisteredSiteKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRegisteredSiteKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisteredSiteKey.Location = New System.Drawing.Point(272, 83)
        Me.txtRegisteredSiteKey.Name = "txtRegisteredSiteKey"
        Me.txtRegisteredSiteKey.ReadOnly = True
        Me.txtRegisteredSiteKey.Size = New System.Drawing.Size(606, 27)
        Me.txtRegisteredSiteKey.TabIndex = 5
        Me.txtRegisteredSiteKey.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Registered Site Key"
        '
        'txtTPCRN
        '
        Me.txtTPCRN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTPCRN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTPCRN.Location = New System.Drawing.Point(272, 54)
        Me.txtTPCRN.Name = "txtTPCRN"
        Me.txtTPCRN.ReadOnly = True
        Me.txtTPCRN.Size = New System.Drawing.Size(606, 27)
        Me.txtTPCRN.TabIndex = 3
        Me.txtTPCRN.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(10, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(177, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Old Client ID [TPCRN]"
        '
        'txtRegisteredUserID
        '
        Me.txtRegisteredUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRegisteredUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisteredUserID.Location = New System.Drawing.Point(272, 25)
        Me.txtRegisteredUserID.Name = "txtRegisteredUserID"
        Me.txtRegisteredUserID.Size = New System.Drawing.Size(606, 27)
        Me.txtRegisteredUserID.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(241, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Registered Email ID [User ID] *"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(10, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(257, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "License SiteKey Computer Name"
        '
        'txtLicenseComputer
        '
        Me.txtLicenseComputer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseComputer.Location = New System.Drawing.Point(272, 48)
        Me.txtLicenseComputer.Name = "txtLicenseComputer"
        Me.txtLicenseComputer.ReadOnly = True
        Me.txtLicenseComputer.Size = New System.Drawing.Size(606, 27)
        Me.txtLicenseComputer.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkIsLicenseBlocked)
        Me.GroupBox2.Controls.Add(Me.chkMultiuser)
        Me.GroupBox2.Controls.Add(Me.txtLicenseLocation)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtLicenseStatus)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtLicenseFY)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtLicenseProductName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(12, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(895, 141)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "License Details"
        Me.GroupBox2.Visible = False
        '
        'chkIsLicenseBlocked
        '
        Me.chkIsLicenseBlocked.AutoSize = True
        Me.chkIsLicenseBlocked.Enabled = False
        Me.chkIsLicenseBlocked.Location = New System.Drawing.Point(669, 54)
        Me.chkIsLicenseBlocked.Name = "chkIsLicenseBlocked"
        Me.chkIsLicenseBlocked.Size = New System.Drawing.Size(207, 24)
        Me.chkIsLicenseBlocked.TabIndex = 14
        Me.chkIsLicenseBlocked.Text = "Is License Blocked ?"
        Me.chkIsLicenseBlocked.UseVisualStyleBackColor = True
        '
        'chkMultiuser
        '
        Me.chkMultiuser.AutoSize = True
        Me.chkMultiuser.Enabled = False
        Me.chkMultiuser.Location = New System.Drawing.Point(467, 54)
        Me.chkMultiuser.Name = "chkMultiuser"
        Me.chkMultiuser.Size = New System.Drawing.Size(163, 24)
        Me.chkMultiuser.TabIndex = 13
        Me.chkMultiuser.Text = "Multiuser [LAN]"
        Me.chkMultiuser.UseVisualStyleBackColor = True
        '
        'txtLicenseLocation
        '
        Me.txtLicenseLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseLocation.Location = New System.Drawing.Point(272, 81)
        Me.txtLicenseLocation.Name = "txtLicenseLocation"
        Me.txtLicenseLocation.ReadOnly = True
        Me.txtLicenseLocation.Size = New System.Drawing.Size(606, 27)
        Me.txtLicenseLocation.TabIndex = 5
        Me.txtLicenseLocation.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "License Location"
        '
        'txtLicenseStatus
        '
        Me.txtLicenseStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseStatus.Location = New System.Drawing.Point(272, 110)
        Me.txtLicenseStatus.Name = "txtLicenseStatus"
        Me.txtLicenseStatus.ReadOnly = True
        Me.txtLicenseStatus.Size = New System.Drawing.Size(606, 27)
        Me.txtLicenseStatus.TabIndex = 7
        Me.txtLicenseStatus.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(10, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 20)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "License Status"
        '
        'txtLicenseFY
        '
        Me.txtLicenseFY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseFY.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseFY.Location = New System.Drawing.Point(272, 52)
        Me.txtLicenseFY.Name = "txtLicenseFY"
        Me.txtLicenseFY.ReadOnly = True
        Me.txtLicenseFY.Size = New System.Drawing.Size(189, 27)
        Me.txtLicenseFY.TabIndex = 3
        Me.txtLicenseFY.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 20)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "License F.Y."
        '
        'txtLicenseProductName
        '
        Me.txtLicenseProductName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseProductName.Location = New System.Drawing.Point(272, 23)
        Me.txtLicenseProductName.Name = "txtLicenseProductName"
        Me.txtLicenseProductName.ReadOnly = True
        Me.txtLicenseProductName.Size = New System.Drawing.Size(606, 27)
        Me.txtLicenseProductName.TabIndex = 1
        Me.txtLicenseProductName.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Product Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtServerPCName)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtPassword)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtLocation)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtSiteKey)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtLicenseComputer)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox3.Location = New System.Drawing.Point(12, 170)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(894, 177)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Activation / Surrender"
        '
        'txtServerPCName
        '
        Me.txtServerPCName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServerPCName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerPCName.Location = New System.Drawing.Point(272, 19)
        Me.txtServerPCName.Name = "txtServerPCName"
        Me.txtServerPCName.ReadOnly = True
        Me.txtServerPCName.Size = New System.Drawing.Size(606, 27)
        Me.txtServerPCName.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(11, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(135, 20)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Server PC Name"
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(272, 135)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(606, 27)
        Me.txtPassword.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(11, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 18)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Password *"
        '
        'txtLocation
        '
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(272, 106)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(606, 27)
        Me.txtLocation.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 18)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "License Location *"
        '
        'txtSiteKey
        '
        Me.txtSiteKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSiteKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSiteKey.Location = New System.Drawing.Point(272, 77)
        Me.txtSiteKey.Name = "txtSiteKey"
        Me.txtSiteKey.Size = New System.Drawing.Size(606, 27)
        Me.txtSiteKey.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(10, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 18)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Site Key *"
        '
        'btnActivateLicense
        '
        Me.btnActivateLicense.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnActivateLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActivateLicense.ForeColor = System.Drawing.Color.White
        Me.btnActivateLicense.Location = New System.Drawing.Point(10, 355)
        Me.btnActivateLicense.Name = "btnActivateLicense"
        Me.btnActivateLicense.Size = New System.Drawing.Size(241, 39)
        Me.btnActivateLicense.TabIndex = 4
        Me.btnActivateLicense.Text = "Activate / Update License"
        Me.btnActivateLicense.UseVisualStyleBackColor = False
        '
        'btnSurrenderLicense
        '
        Me.btnSurrenderLicense.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnSurrenderLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSurrenderLicense.ForeColor = System.Drawing.Color.White
        Me.btnSurrenderLicense.Location = New System.Drawing.Point(252, 355)
        Me.btnSurrenderLicense.Name = "btnSurrenderLicense"
        Me.btnSurrenderLicense.Size = New System.Drawing.Size(183, 39)
        Me.btnSurrenderLicense.TabIndex = 5
        Me.btnSurrenderLicense.Text = "Surrender License"
        Me.btnSurrenderLicense.UseVisualStyleBackColor = False
        '
        'btnResetPassword
        '
        Me.btnResetPassword.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnResetPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetPassword.ForeColor = System.Drawing.Color.White
        Me.btnResetPassword.Location = New System.Drawing.Point(436, 355)
        Me.btnResetPassword.Name = "btnResetPassword"
        Me.btnResetPassword.Size = New System.Drawing.Size(193, 39)
        Me.btnResetPassword.TabIndex = 6
        Me.btnResetPassword.Text = "Reset Password"
        Me.btnResetPassword.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(802, 355)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(99, 39)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnImportLicense
        '
        Me.btnImportLicense.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnImportLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportLicense.ForeColor = System.Drawing.Color.White
        Me.btnImportLicense.Location = New System.Drawing.Point(630, 355)
        Me.btnImportLicense.Name = "btnImportLicense"
        Me.btnImportLicense.Size = New System.Drawing.Size(171, 39)
        Me.btnImportLicense.TabIndex = 7
        Me.btnImportLicense.Text = "Import License"
        Me.btnImportLicense.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.RoyalBlue
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(915, 44)
        Me.Panel1.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(241, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(390, 29)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Registration and License Details"
        '
        'frmRegistrationNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(915, 402)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnImportLicense)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnResetPassword)
        Me.Controls.Add(Me.btnSurrenderLicense)
        Me.Controls.Add(Me.btnActivateLicense)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegistrationNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TaxPro Estimated TDS Default Notifier Activation F.Y. 2022-23"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtRegisteredSiteKey As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTPCRN As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtLicenseComputer As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRegisteredUserID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtLicenseLocation As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtLicenseStatus As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLicenseFY As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtLicenseProductName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtLocation As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSiteKey As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnActivateLicense As Button
    Friend WithEvents btnSurrenderLicense As Button
    Friend WithEvents btnResetPassword As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnImportLicense As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents txtServerPCName As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents chkIsLicenseBlocked As CheckBox
    Friend WithEvents chkMultiuser As CheckBox
End Class
