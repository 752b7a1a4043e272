<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.AxInet1 = New AxInetCtlsObjects.AxInet()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.butActivate = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSiteKeyServerPCName = New System.Windows.Forms.TextBox()
        Me.txtSiteKey = New System.Windows.Forms.TextBox()
        Me.lblComputerType = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblStoredSiteKey = New System.Windows.Forms.Label()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblCRN = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.butDEMO = New System.Windows.Forms.Button()
        Me.timSearchPC = New System.Windows.Forms.Timer(Me.components)
        CType(Me.AxInet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxInet1
        '
        Me.AxInet1.Enabled = True
        Me.AxInet1.Location = New System.Drawing.Point(-12, 0)
        Me.AxInet1.Name = "AxInet1"
        Me.AxInet1.OcxState = CType(resources.GetObject("AxInet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxInet1.Size = New System.Drawing.Size(38, 38)
        Me.AxInet1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(22, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(511, 39)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "If you do not have Internet connection on your computer, product can be activated" &
    " by downloading license file as per the procedure available on GalreRen website ww" &
    "w.productportal.example"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(11, 174)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(536, 49)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "It is strongly recommended to check the complete functionality in Demo Mode befor" &
    "e you proceed to activate / purchase the product."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'butActivate
        '
        Me.butActivate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butActivate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.butActivate.Location = New System.Drawing.Point(71, 269)
        Me.butActivate.Name = "butActivate"
        Me.butActivate.Size = New System.Drawing.Size(183, 23)
        Me.butActivate.TabIndex = 21
        Me.butActivate.Text = "Import License File"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtSiteKeyServerPCName)
        Me.GroupBox1.Controls.Add(Me.txtSiteKey)
        Me.GroupBox1.Controls.Add(Me.lblComputerType)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblStoredSiteKey)
        Me.GroupBox1.Controls.Add(Me.lblLocation)
        Me.GroupBox1.Controls.Add(Me.lblCRN)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(543, 147)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        '
        'txtSiteKeyServerPCName
        '
        Me.txtSiteKeyServerPCName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSiteKeyServerPCName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSiteKeyServerPCName.Location = New System.Drawing.Point(147, 88)
        Me.txtSiteKeyServerPCName.Name = "txtSiteKeyServerPCName"
        Me.txtSiteKeyServerPCName.Size = New System.Drawing.Size(382, 20)
        Me.txtSiteKeyServerPCName.TabIndex = 1
        '
        'txtSiteKey
        '
        Me.txtSiteKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSiteKey.Location = New System.Drawing.Point(147, 120)
        Me.txtSiteKey.Name = "txtSiteKey"
        Me.txtSiteKey.Size = New System.Drawing.Size(382, 20)
        Me.txtSiteKey.TabIndex = 5
        '
        'lblComputerType
        '
        Me.lblComputerType.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerType.Location = New System.Drawing.Point(147, 107)
        Me.lblComputerType.Name = "lblComputerType"
        Me.lblComputerType.Size = New System.Drawing.Size(211, 12)
        Me.lblComputerType.TabIndex = 8
        Me.lblComputerType.Text = "Computer"
        Me.lblComputerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(28, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 15)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Site Key"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(28, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(103, 15)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Server Name"
        '
        'lblStoredSiteKey
        '
        Me.lblStoredSiteKey.Location = New System.Drawing.Point(260, 64)
        Me.lblStoredSiteKey.Name = "lblStoredSiteKey"
        Me.lblStoredSiteKey.Size = New System.Drawing.Size(281, 21)
        Me.lblStoredSiteKey.TabIndex = 5
        Me.lblStoredSiteKey.Text = "Not Available"
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(259, 42)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(241, 16)
        Me.lblLocation.TabIndex = 4
        Me.lblLocation.Text = "Not Available"
        '
        'lblCRN
        '
        Me.lblCRN.Location = New System.Drawing.Point(260, 16)
        Me.lblCRN.Name = "lblCRN"
        Me.lblCRN.Size = New System.Drawing.Size(103, 15)
        Me.lblCRN.TabIndex = 3
        Me.lblCRN.Text = "Not Available"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(28, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(217, 15)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Licensed Site Key"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(28, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(217, 15)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Location Code"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(28, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(217, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "GalreRen Customer Relationship Number"
        '
        'butDEMO
        '
        Me.butDEMO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butDEMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butDEMO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.butDEMO.Location = New System.Drawing.Point(266, 269)
        Me.butDEMO.Name = "butDEMO"
        Me.butDEMO.Size = New System.Drawing.Size(161, 24)
        Me.butDEMO.TabIndex = 0
        Me.butDEMO.Text = "&Ok"
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(550, 309)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butActivate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.butDEMO)
        Me.Controls.Add(Me.AxInet1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalreRen Estimated TDS Default Notifier Activation F.Y. 2019-20"
        CType(Me.AxInet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxInet1 As AxInetCtlsObjects.AxInet
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butActivate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSiteKeyServerPCName As System.Windows.Forms.TextBox
    Friend WithEvents txtSiteKey As System.Windows.Forms.TextBox
    Friend WithEvents lblComputerType As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblStoredSiteKey As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblCRN As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents butDEMO As System.Windows.Forms.Button
    Friend WithEvents timSearchPC As System.Windows.Forms.Timer
End Class
