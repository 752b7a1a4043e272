<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Dim TipAppearance2 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TipAppearance3 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType7 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType8 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType4 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim NumberCellType9 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType10 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType11 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType12 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType13 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TipAppearance4 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType14 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType15 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType16 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType17 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType18 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType19 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType20 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType21 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType22 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType23 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType24 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType25 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType26 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType27 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType28 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType29 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TipAppearance5 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType30 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType31 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType32 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType33 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType34 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType35 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType36 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType37 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TipAppearance6 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType38 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType39 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType40 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType41 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType42 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType43 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType44 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType45 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType46 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TipAppearance7 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim DateTimeCellType5 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType6 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim NumberCellType47 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType48 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType49 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType50 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType51 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Me.pnlInvalidPANReport = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.sprPANError = New FarPoint.Win.Spread.FpSpread()
        Me.sprPANError_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lnkReductionInTDSTCSRates = New System.Windows.Forms.LinkLabel()
        Me.lnkNotification35Of2020 = New System.Windows.Forms.LinkLabel()
        Me.lnkOrdinanceCovid19 = New System.Windows.Forms.LinkLabel()
        Me.radLateFees = New System.Windows.Forms.RadioButton()
        Me.lnkRule119A = New System.Windows.Forms.LinkLabel()
        Me.lblDueDateNotification = New System.Windows.Forms.LinkLabel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnExportToExcel = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.radPANErrorReport = New System.Windows.Forms.RadioButton()
        Me.radLatePaymentReport = New System.Windows.Forms.RadioButton()
        Me.radShortDeductionReport = New System.Windows.Forms.RadioButton()
        Me.radSummary = New System.Windows.Forms.RadioButton()
        Me.radShortPaymentReport = New System.Windows.Forms.RadioButton()
        Me.pnlShortPayment = New System.Windows.Forms.Panel()
        Me.lnkChallanMatchingStatus = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sprShortPayment = New FarPoint.Win.Spread.FpSpread()
        Me.sprShortPayment_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlLatePayment = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sprLatePayment = New FarPoint.Win.Spread.FpSpread()
        Me.sprLatePayment_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlShortDeduction = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sprShortDeductionSalary = New FarPoint.Win.Spread.FpSpread()
        Me.sprShortDeductionSalary_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprShortDeduction = New FarPoint.Win.Spread.FpSpread()
        Me.sprShortDeduction_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlSummary = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.sprSummary = New FarPoint.Win.Spread.FpSpread()
        Me.sprSummary_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlLateFiling = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sprFees = New FarPoint.Win.Spread.FpSpread()
        Me.sprFees_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlInvalidPANReport.SuspendLayout()
        CType(Me.sprPANError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprPANError_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlShortPayment.SuspendLayout()
        CType(Me.sprShortPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprShortPayment_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLatePayment.SuspendLayout()
        CType(Me.sprLatePayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprLatePayment_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlShortDeduction.SuspendLayout()
        CType(Me.sprShortDeductionSalary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprShortDeductionSalary_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprShortDeduction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprShortDeduction_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSummary.SuspendLayout()
        CType(Me.sprSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSummary_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLateFiling.SuspendLayout()
        CType(Me.sprFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprFees_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlInvalidPANReport
        '
        Me.pnlInvalidPANReport.BackColor = System.Drawing.Color.Transparent
        Me.pnlInvalidPANReport.Controls.Add(Me.Label14)
        Me.pnlInvalidPANReport.Controls.Add(Me.Label13)
        Me.pnlInvalidPANReport.Controls.Add(Me.Label12)
        Me.pnlInvalidPANReport.Controls.Add(Me.Label11)
        Me.pnlInvalidPANReport.Controls.Add(Me.Label4)
        Me.pnlInvalidPANReport.Controls.Add(Me.sprPANError)
        Me.pnlInvalidPANReport.Location = New System.Drawing.Point(4, 91)
        Me.pnlInvalidPANReport.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlInvalidPANReport.Name = "pnlInvalidPANReport"
        Me.pnlInvalidPANReport.Size = New System.Drawing.Size(18, 734)
        Me.pnlInvalidPANReport.TabIndex = 0
        Me.pnlInvalidPANReport.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(881, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(310, 17)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Inoperative PAN due to Non Linking Of Aadhaar"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Yellow
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(856, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 21)
        Me.Label13.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(749, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 17)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Invalid PAN"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.LightPink
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(725, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 21)
        Me.Label11.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(404, 17)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(280, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "PAN Error (Invalid PAN ) Report"
        '
        'sprPANError
        '
        Me.sprPANError.About = "3.0.2004.2005"
        Me.sprPANError.AccessibleDescription = "sprPANError, Sheet1, Row 0, Column 0, "
        Me.sprPANError.BackColor = System.Drawing.Color.Transparent
        Me.sprPANError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.sprPANError.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprPANError.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprPANError.Location = New System.Drawing.Point(17, 41)
        Me.sprPANError.Margin = New System.Windows.Forms.Padding(4)
        Me.sprPANError.Name = "sprPANError"
        Me.sprPANError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprPANError.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprPANError_Sheet1})
        Me.sprPANError.Size = New System.Drawing.Size(751, 681)
        Me.sprPANError.TabIndex = 0
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprPANError.TextTipAppearance = TipAppearance1
        Me.sprPANError.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprPANError_Sheet1
        '
        Me.sprPANError_Sheet1.Reset()
        Me.sprPANError_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprPANError_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprPANError_Sheet1.ColumnCount = 4
        Me.sprPANError_Sheet1.RowCount = 10
        Me.sprPANError_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Challan No."
        Me.sprPANError_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Deductee Record Number"
        Me.sprPANError_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Deductee Name"
        Me.sprPANError_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "PAN "
        Me.sprPANError_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprPANError_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprPANError_Sheet1.ColumnHeader.Rows.Get(0).Height = 35.0!
        Me.sprPANError_Sheet1.Columns.Get(0).AllowAutoFilter = True
        Me.sprPANError_Sheet1.Columns.Get(0).Label = "Challan No."
        Me.sprPANError_Sheet1.Columns.Get(0).Width = 90.0!
        Me.sprPANError_Sheet1.Columns.Get(1).Label = "Deductee Record Number"
        Me.sprPANError_Sheet1.Columns.Get(1).Width = 127.0!
        Me.sprPANError_Sheet1.Columns.Get(2).AllowAutoFilter = True
        Me.sprPANError_Sheet1.Columns.Get(2).Label = "Deductee Name"
        Me.sprPANError_Sheet1.Columns.Get(2).Width = 135.0!
        Me.sprPANError_Sheet1.Columns.Get(3).AllowAutoFilter = True
        Me.sprPANError_Sheet1.Columns.Get(3).Label = "PAN "
        Me.sprPANError_Sheet1.Columns.Get(3).Width = 146.0!
        Me.sprPANError_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprPANError_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprPANError_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprPANError_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprPANError_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprPANError_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprPANError_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprPANError_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprPANError_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lnkReductionInTDSTCSRates)
        Me.Panel1.Controls.Add(Me.lnkNotification35Of2020)
        Me.Panel1.Controls.Add(Me.lnkOrdinanceCovid19)
        Me.Panel1.Controls.Add(Me.radLateFees)
        Me.Panel1.Controls.Add(Me.lnkRule119A)
        Me.Panel1.Controls.Add(Me.lblDueDateNotification)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnExportToExcel)
        Me.Panel1.Controls.Add(Me.btnPreview)
        Me.Panel1.Controls.Add(Me.radPANErrorReport)
        Me.Panel1.Controls.Add(Me.radLatePaymentReport)
        Me.Panel1.Controls.Add(Me.radShortDeductionReport)
        Me.Panel1.Controls.Add(Me.radSummary)
        Me.Panel1.Controls.Add(Me.radShortPaymentReport)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1355, 83)
        Me.Panel1.TabIndex = 1
        '
        'lnkReductionInTDSTCSRates
        '
        Me.lnkReductionInTDSTCSRates.AutoSize = True
        Me.lnkReductionInTDSTCSRates.BackColor = System.Drawing.Color.Transparent
        Me.lnkReductionInTDSTCSRates.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkReductionInTDSTCSRates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkReductionInTDSTCSRates.Location = New System.Drawing.Point(792, 31)
        Me.lnkReductionInTDSTCSRates.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkReductionInTDSTCSRates.Name = "lnkReductionInTDSTCSRates"
        Me.lnkReductionInTDSTCSRates.Size = New System.Drawing.Size(325, 18)
        Me.lnkReductionInTDSTCSRates.TabIndex = 16
        Me.lnkReductionInTDSTCSRates.TabStop = True
        Me.lnkReductionInTDSTCSRates.Text = "Reduction-in-TDS-TCS-Rates-dated-14-05-2020"
        '
        'lnkNotification35Of2020
        '
        Me.lnkNotification35Of2020.AutoSize = True
        Me.lnkNotification35Of2020.BackColor = System.Drawing.Color.Transparent
        Me.lnkNotification35Of2020.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkNotification35Of2020.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkNotification35Of2020.Location = New System.Drawing.Point(411, 31)
        Me.lnkNotification35Of2020.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkNotification35Of2020.Name = "lnkNotification35Of2020"
        Me.lnkNotification35Of2020.Size = New System.Drawing.Size(283, 18)
        Me.lnkNotification35Of2020.TabIndex = 15
        Me.lnkNotification35Of2020.TabStop = True
        Me.lnkNotification35Of2020.Text = "Due Date Extension Notification (35/2020)"
        '
        'lnkOrdinanceCovid19
        '
        Me.lnkOrdinanceCovid19.AutoSize = True
        Me.lnkOrdinanceCovid19.BackColor = System.Drawing.Color.Transparent
        Me.lnkOrdinanceCovid19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkOrdinanceCovid19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkOrdinanceCovid19.Location = New System.Drawing.Point(879, 2)
        Me.lnkOrdinanceCovid19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkOrdinanceCovid19.Name = "lnkOrdinanceCovid19"
        Me.lnkOrdinanceCovid19.Size = New System.Drawing.Size(414, 18)
        Me.lnkOrdinanceCovid19.TabIndex = 14
        Me.lnkOrdinanceCovid19.TabStop = True
        Me.lnkOrdinanceCovid19.Text = "Ordinance Date 31/03/2020 for Covid-19 Reduce Interest Rate"
        '
        'radLateFees
        '
        Me.radLateFees.AutoSize = True
        Me.radLateFees.BackColor = System.Drawing.Color.Transparent
        Me.radLateFees.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radLateFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLateFees.Location = New System.Drawing.Point(1089, 57)
        Me.radLateFees.Margin = New System.Windows.Forms.Padding(4)
        Me.radLateFees.Name = "radLateFees"
        Me.radLateFees.Size = New System.Drawing.Size(173, 22)
        Me.radLateFees.TabIndex = 13
        Me.radLateFees.TabStop = True
        Me.radLateFees.Text = "Late Fees u/s 234E"
        Me.radLateFees.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radLateFees.UseVisualStyleBackColor = False
        '
        'lnkRule119A
        '
        Me.lnkRule119A.AutoSize = True
        Me.lnkRule119A.BackColor = System.Drawing.Color.Transparent
        Me.lnkRule119A.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkRule119A.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRule119A.Location = New System.Drawing.Point(583, 2)
        Me.lnkRule119A.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkRule119A.Name = "lnkRule119A"
        Me.lnkRule119A.Size = New System.Drawing.Size(249, 18)
        Me.lnkRule119A.TabIndex = 10
        Me.lnkRule119A.TabStop = True
        Me.lnkRule119A.Text = "Interest Calculation as per Rule 119A"
        '
        'lblDueDateNotification
        '
        Me.lblDueDateNotification.AutoSize = True
        Me.lblDueDateNotification.BackColor = System.Drawing.Color.Transparent
        Me.lblDueDateNotification.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDueDateNotification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDateNotification.Location = New System.Drawing.Point(411, 2)
        Me.lblDueDateNotification.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDueDateNotification.Name = "lblDueDateNotification"
        Me.lblDueDateNotification.Size = New System.Drawing.Size(148, 18)
        Me.lblDueDateNotification.TabIndex = 9
        Me.lblDueDateNotification.TabStop = True
        Me.lblDueDateNotification.Text = "Due Date Notification"
        '
        'btnClose
        '
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(304, 9)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 28)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnExportToExcel
        '
        Me.btnExportToExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportToExcel.Location = New System.Drawing.Point(169, 9)
        Me.btnExportToExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExportToExcel.Name = "btnExportToExcel"
        Me.btnExportToExcel.Size = New System.Drawing.Size(127, 28)
        Me.btnExportToExcel.TabIndex = 7
        Me.btnExportToExcel.Text = "Export to Excel"
        Me.btnExportToExcel.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreview.Location = New System.Drawing.Point(9, 9)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(152, 28)
        Me.btnPreview.TabIndex = 5
        Me.btnPreview.Text = "Preview / Print"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'radPANErrorReport
        '
        Me.radPANErrorReport.AutoSize = True
        Me.radPANErrorReport.BackColor = System.Drawing.Color.Transparent
        Me.radPANErrorReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radPANErrorReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPANErrorReport.Location = New System.Drawing.Point(883, 57)
        Me.radPANErrorReport.Margin = New System.Windows.Forms.Padding(4)
        Me.radPANErrorReport.Name = "radPANErrorReport"
        Me.radPANErrorReport.Size = New System.Drawing.Size(161, 22)
        Me.radPANErrorReport.TabIndex = 4
        Me.radPANErrorReport.TabStop = True
        Me.radPANErrorReport.Text = "PAN Error Report"
        Me.radPANErrorReport.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radPANErrorReport.UseVisualStyleBackColor = False
        '
        'radLatePaymentReport
        '
        Me.radLatePaymentReport.AutoSize = True
        Me.radLatePaymentReport.BackColor = System.Drawing.Color.Transparent
        Me.radLatePaymentReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radLatePaymentReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLatePaymentReport.Location = New System.Drawing.Point(664, 57)
        Me.radLatePaymentReport.Margin = New System.Windows.Forms.Padding(4)
        Me.radLatePaymentReport.Name = "radLatePaymentReport"
        Me.radLatePaymentReport.Size = New System.Drawing.Size(186, 22)
        Me.radLatePaymentReport.TabIndex = 3
        Me.radLatePaymentReport.TabStop = True
        Me.radLatePaymentReport.Text = "Late Payment Report"
        Me.radLatePaymentReport.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radLatePaymentReport.UseVisualStyleBackColor = False
        '
        'radShortDeductionReport
        '
        Me.radShortDeductionReport.AutoSize = True
        Me.radShortDeductionReport.BackColor = System.Drawing.Color.Transparent
        Me.radShortDeductionReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radShortDeductionReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radShortDeductionReport.Location = New System.Drawing.Point(424, 57)
        Me.radShortDeductionReport.Margin = New System.Windows.Forms.Padding(4)
        Me.radShortDeductionReport.Name = "radShortDeductionReport"
        Me.radShortDeductionReport.Size = New System.Drawing.Size(206, 22)
        Me.radShortDeductionReport.TabIndex = 2
        Me.radShortDeductionReport.TabStop = True
        Me.radShortDeductionReport.Text = "Short Deduction Report"
        Me.radShortDeductionReport.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radShortDeductionReport.UseVisualStyleBackColor = False
        '
        'radSummary
        '
        Me.radSummary.AutoSize = True
        Me.radSummary.BackColor = System.Drawing.Color.Transparent
        Me.radSummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSummary.Location = New System.Drawing.Point(9, 57)
        Me.radSummary.Margin = New System.Windows.Forms.Padding(4)
        Me.radSummary.Name = "radSummary"
        Me.radSummary.Size = New System.Drawing.Size(155, 22)
        Me.radSummary.TabIndex = 1
        Me.radSummary.TabStop = True
        Me.radSummary.Text = "Summary Report"
        Me.radSummary.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radSummary.UseVisualStyleBackColor = False
        '
        'radShortPaymentReport
        '
        Me.radShortPaymentReport.AutoSize = True
        Me.radShortPaymentReport.BackColor = System.Drawing.Color.Transparent
        Me.radShortPaymentReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radShortPaymentReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radShortPaymentReport.Location = New System.Drawing.Point(197, 57)
        Me.radShortPaymentReport.Margin = New System.Windows.Forms.Padding(4)
        Me.radShortPaymentReport.Name = "radShortPaymentReport"
        Me.radShortPaymentReport.Size = New System.Drawing.Size(195, 22)
        Me.radShortPaymentReport.TabIndex = 0
        Me.radShortPaymentReport.TabStop = True
        Me.radShortPaymentReport.Text = "Short Payment Report"
        Me.radShortPaymentReport.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radShortPaymentReport.UseVisualStyleBackColor = False
        '
        'pnlShortPayment
        '
        Me.pnlShortPayment.BackColor = System.Drawing.Color.Transparent
        Me.pnlShortPayment.Controls.Add(Me.lnkChallanMatchingStatus)
        Me.pnlShortPayment.Controls.Add(Me.Label6)
        Me.pnlShortPayment.Controls.Add(Me.Label3)
        Me.pnlShortPayment.Controls.Add(Me.sprShortPayment)
        Me.pnlShortPayment.Location = New System.Drawing.Point(65, 91)
        Me.pnlShortPayment.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlShortPayment.Name = "pnlShortPayment"
        Me.pnlShortPayment.Size = New System.Drawing.Size(45, 735)
        Me.pnlShortPayment.TabIndex = 2
        Me.pnlShortPayment.Visible = False
        '
        'lnkChallanMatchingStatus
        '
        Me.lnkChallanMatchingStatus.AutoSize = True
        Me.lnkChallanMatchingStatus.BackColor = System.Drawing.Color.Transparent
        Me.lnkChallanMatchingStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkChallanMatchingStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkChallanMatchingStatus.Location = New System.Drawing.Point(769, 17)
        Me.lnkChallanMatchingStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkChallanMatchingStatus.Name = "lnkChallanMatchingStatus"
        Me.lnkChallanMatchingStatus.Size = New System.Drawing.Size(214, 18)
        Me.lnkChallanMatchingStatus.TabIndex = 13
        Me.lnkChallanMatchingStatus.TabStop = True
        Me.lnkChallanMatchingStatus.Text = "Check Challan Matching Status"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(15, 613)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(1173, 113)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(501, 17)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Short Payment Report"
        '
        'sprShortPayment
        '
        Me.sprShortPayment.About = "3.0.2004.2005"
        Me.sprShortPayment.AccessibleDescription = "sprShortPayment, Sheet1, Row 0, Column 0, "
        Me.sprShortPayment.BackColor = System.Drawing.Color.Transparent
        Me.sprShortPayment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprShortPayment.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprShortPayment.Location = New System.Drawing.Point(19, 41)
        Me.sprShortPayment.Margin = New System.Windows.Forms.Padding(4)
        Me.sprShortPayment.Name = "sprShortPayment"
        Me.sprShortPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprShortPayment.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprShortPayment_Sheet1})
        Me.sprShortPayment.Size = New System.Drawing.Size(1291, 560)
        Me.sprShortPayment.TabIndex = 0
        TipAppearance2.BackColor = System.Drawing.SystemColors.Info
        TipAppearance2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance2.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprShortPayment.TextTipAppearance = TipAppearance2
        Me.sprShortPayment.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprShortPayment_Sheet1
        '
        Me.sprShortPayment_Sheet1.Reset()
        Me.sprShortPayment_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprShortPayment_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprShortPayment_Sheet1.ColumnCount = 8
        Me.sprShortPayment_Sheet1.RowCount = 10
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Challan No."
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Total Deposit Amount"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "TDS Claim in Statement"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Challan Tender Date"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Challan Serial Number / Transfer Vou. Number"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "BSR Code"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Status"
        Me.sprShortPayment_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Short Payment Amount"
        Me.sprShortPayment_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortPayment_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprShortPayment_Sheet1.ColumnHeader.Rows.Get(0).Height = 49.0!
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 10000000.0R
        NumberCellType1.MinimumValue = -10000000.0R
        Me.sprShortPayment_Sheet1.Columns.Get(0).CellType = NumberCellType1
        Me.sprShortPayment_Sheet1.Columns.Get(0).Label = "Challan No."
        Me.sprShortPayment_Sheet1.Columns.Get(0).Width = 93.0!
        NumberCellType2.DecimalPlaces = 2
        NumberCellType2.MaximumValue = 9999999999999.99R
        Me.sprShortPayment_Sheet1.Columns.Get(1).CellType = NumberCellType2
        Me.sprShortPayment_Sheet1.Columns.Get(1).Label = "Total Deposit Amount"
        Me.sprShortPayment_Sheet1.Columns.Get(1).Width = 119.0!
        NumberCellType3.DecimalPlaces = 2
        NumberCellType3.MaximumValue = 9999999999999.99R
        Me.sprShortPayment_Sheet1.Columns.Get(2).CellType = NumberCellType3
        Me.sprShortPayment_Sheet1.Columns.Get(2).Label = "TDS Claim in Statement"
        Me.sprShortPayment_Sheet1.Columns.Get(2).Width = 114.0!
        DateTimeCellType1.Calendar = CType(resources.GetObject("DateTimeCellType1.Calendar"), System.Globalization.Calendar)
        DateTimeCellType1.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2014, 3, 10, 12, 9, 32, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType1.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType1.TimeDefault = New Date(2014, 3, 10, 12, 9, 32, 0)
        DateTimeCellType1.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprShortPayment_Sheet1.Columns.Get(3).CellType = DateTimeCellType1
        Me.sprShortPayment_Sheet1.Columns.Get(3).Label = "Challan Tender Date"
        Me.sprShortPayment_Sheet1.Columns.Get(3).Width = 104.0!
        TextCellType1.CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.Numeric
        Me.sprShortPayment_Sheet1.Columns.Get(4).CellType = TextCellType1
        Me.sprShortPayment_Sheet1.Columns.Get(4).Label = "Challan Serial Number / Transfer Vou. Number"
        Me.sprShortPayment_Sheet1.Columns.Get(4).Width = 123.0!
        TextCellType2.CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.Numeric
        Me.sprShortPayment_Sheet1.Columns.Get(5).CellType = TextCellType2
        Me.sprShortPayment_Sheet1.Columns.Get(5).Label = "BSR Code"
        Me.sprShortPayment_Sheet1.Columns.Get(5).Width = 95.0!
        Me.sprShortPayment_Sheet1.Columns.Get(6).CellType = TextCellType3
        Me.sprShortPayment_Sheet1.Columns.Get(6).Label = "Status"
        Me.sprShortPayment_Sheet1.Columns.Get(6).Width = 87.0!
        NumberCellType4.DecimalPlaces = 2
        NumberCellType4.MaximumValue = 999999999999.99R
        NumberCellType4.MinimumValue = -9999999999.99R
        Me.sprShortPayment_Sheet1.Columns.Get(7).CellType = NumberCellType4
        Me.sprShortPayment_Sheet1.Columns.Get(7).Label = "Short Payment Amount"
        Me.sprShortPayment_Sheet1.Columns.Get(7).Width = 108.0!
        Me.sprShortPayment_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprShortPayment_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprShortPayment_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprShortPayment_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprShortPayment_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortPayment_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprShortPayment_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortPayment_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprShortPayment_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlLatePayment
        '
        Me.pnlLatePayment.BackColor = System.Drawing.Color.Transparent
        Me.pnlLatePayment.Controls.Add(Me.Label10)
        Me.pnlLatePayment.Controls.Add(Me.Label5)
        Me.pnlLatePayment.Controls.Add(Me.Label2)
        Me.pnlLatePayment.Controls.Add(Me.sprLatePayment)
        Me.pnlLatePayment.Location = New System.Drawing.Point(139, 91)
        Me.pnlLatePayment.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlLatePayment.Name = "pnlLatePayment"
        Me.pnlLatePayment.Size = New System.Drawing.Size(24, 736)
        Me.pnlLatePayment.TabIndex = 3
        Me.pnlLatePayment.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(4, 530)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1209, 80)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(4, 613)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1209, 113)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(476, 17)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(282, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Interest on Late Payment Report"
        '
        'sprLatePayment
        '
        Me.sprLatePayment.About = "3.0.2004.2005"
        Me.sprLatePayment.AccessibleDescription = "sprLatePayment, Sheet1, Row 0, Column 0, "
        Me.sprLatePayment.BackColor = System.Drawing.Color.Transparent
        Me.sprLatePayment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprLatePayment.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprLatePayment.Location = New System.Drawing.Point(4, 41)
        Me.sprLatePayment.Margin = New System.Windows.Forms.Padding(4)
        Me.sprLatePayment.Name = "sprLatePayment"
        Me.sprLatePayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprLatePayment.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprLatePayment_Sheet1})
        Me.sprLatePayment.Size = New System.Drawing.Size(1173, 482)
        Me.sprLatePayment.TabIndex = 0
        TipAppearance3.BackColor = System.Drawing.SystemColors.Info
        TipAppearance3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance3.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprLatePayment.TextTipAppearance = TipAppearance3
        Me.sprLatePayment.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprLatePayment_Sheet1
        '
        Me.sprLatePayment_Sheet1.Reset()
        Me.sprLatePayment_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprLatePayment_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprLatePayment_Sheet1.ColumnCount = 15
        Me.sprLatePayment_Sheet1.RowCount = 10
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Challan No."
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Deductee Record No."
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "PAN"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Name"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Amount Paid / Credited"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "TDS Deducted"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Date of Amount Paid/Credited"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Date of Deduction"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Due Date for TDS to be deposited"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Date of Deposit as per OLTAS Challan"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "No. of Months from Date Of Payment to Date of Deduction (@ 1% / 0.75% for Covid-" & _
    "19 period)"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "No. of Months from Date Of Deduction to Date of Deposit (@ 1.5% / 0.75% for Cov" & _
    "id-19 period)"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Interest on Late Payment U/S 201 (1A) (Rs.) (@ 1% / 0.75% for Covid-19 period)"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Interest on Late Payment U/S 201 (1A) (Rs.) (@1.5% / 0.75% for Covid-19 period)"
        Me.sprLatePayment_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Total Interest for Late Payment u/s 201(1A)"
        Me.sprLatePayment_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprLatePayment_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprLatePayment_Sheet1.ColumnHeader.Rows.Get(0).Height = 146.0!
        Me.sprLatePayment_Sheet1.Columns.Get(0).AllowAutoFilter = True
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.MaximumValue = 10000000000.0R
        NumberCellType5.MinimumValue = -10000000.0R
        Me.sprLatePayment_Sheet1.Columns.Get(0).CellType = NumberCellType5
        Me.sprLatePayment_Sheet1.Columns.Get(0).Label = "Challan No."
        Me.sprLatePayment_Sheet1.Columns.Get(0).Width = 66.0!
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.MaximumValue = 10000000000.0R
        NumberCellType6.MinimumValue = -10000000.0R
        Me.sprLatePayment_Sheet1.Columns.Get(1).CellType = NumberCellType6
        Me.sprLatePayment_Sheet1.Columns.Get(1).Label = "Deductee Record No."
        Me.sprLatePayment_Sheet1.Columns.Get(1).Width = 57.0!
        Me.sprLatePayment_Sheet1.Columns.Get(2).AllowAutoFilter = True
        TextCellType4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.sprLatePayment_Sheet1.Columns.Get(2).CellType = TextCellType4
        Me.sprLatePayment_Sheet1.Columns.Get(2).Label = "PAN"
        Me.sprLatePayment_Sheet1.Columns.Get(2).Width = 89.0!
        Me.sprLatePayment_Sheet1.Columns.Get(3).AllowAutoFilter = True
        Me.sprLatePayment_Sheet1.Columns.Get(3).CellType = TextCellType5
        Me.sprLatePayment_Sheet1.Columns.Get(3).Label = "Name"
        Me.sprLatePayment_Sheet1.Columns.Get(3).Width = 179.0!
        NumberCellType7.DecimalPlaces = 2
        NumberCellType7.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(4).CellType = NumberCellType7
        Me.sprLatePayment_Sheet1.Columns.Get(4).Label = "Amount Paid / Credited"
        Me.sprLatePayment_Sheet1.Columns.Get(4).Width = 95.0!
        NumberCellType8.DecimalPlaces = 2
        NumberCellType8.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(5).CellType = NumberCellType8
        Me.sprLatePayment_Sheet1.Columns.Get(5).Label = "TDS Deducted"
        Me.sprLatePayment_Sheet1.Columns.Get(5).Width = 79.0!
        DateTimeCellType2.Calendar = CType(resources.GetObject("DateTimeCellType2.Calendar"), System.Globalization.Calendar)
        DateTimeCellType2.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2014, 3, 10, 12, 57, 20, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType2.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType2.TimeDefault = New Date(2014, 3, 10, 12, 57, 20, 0)
        DateTimeCellType2.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprLatePayment_Sheet1.Columns.Get(6).CellType = DateTimeCellType2
        Me.sprLatePayment_Sheet1.Columns.Get(6).Label = "Date of Amount Paid/Credited"
        Me.sprLatePayment_Sheet1.Columns.Get(6).Width = 80.0!
        DateTimeCellType3.Calendar = CType(resources.GetObject("DateTimeCellType3.Calendar"), System.Globalization.Calendar)
        DateTimeCellType3.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2014, 3, 10, 12, 57, 48, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType3.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType3.TimeDefault = New Date(2014, 3, 10, 12, 57, 48, 0)
        DateTimeCellType3.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprLatePayment_Sheet1.Columns.Get(7).CellType = DateTimeCellType3
        Me.sprLatePayment_Sheet1.Columns.Get(7).Label = "Date of Deduction"
        Me.sprLatePayment_Sheet1.Columns.Get(7).Width = 71.0!
        DateTimeCellType4.Calendar = CType(resources.GetObject("DateTimeCellType4.Calendar"), System.Globalization.Calendar)
        DateTimeCellType4.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType4.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType4.DateDefault = New Date(2014, 3, 10, 12, 58, 11, 0)
        DateTimeCellType4.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType4.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType4.TimeDefault = New Date(2014, 3, 10, 12, 58, 11, 0)
        DateTimeCellType4.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprLatePayment_Sheet1.Columns.Get(8).CellType = DateTimeCellType4
        Me.sprLatePayment_Sheet1.Columns.Get(8).Label = "Due Date for TDS to be deposited"
        Me.sprLatePayment_Sheet1.Columns.Get(8).Width = 78.0!
        Me.sprLatePayment_Sheet1.Columns.Get(9).Label = "Date of Deposit as per OLTAS Challan"
        Me.sprLatePayment_Sheet1.Columns.Get(9).Width = 79.0!
        NumberCellType9.DecimalPlaces = 2
        NumberCellType9.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(10).CellType = NumberCellType9
        Me.sprLatePayment_Sheet1.Columns.Get(10).Label = "No. of Months from Date Of Payment to Date of Deduction (@ 1% / 0.75% for Covid-19 " & _
    "period)"
        Me.sprLatePayment_Sheet1.Columns.Get(10).Width = 66.0!
        NumberCellType10.DecimalPlaces = 2
        NumberCellType10.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(11).CellType = NumberCellType10
        Me.sprLatePayment_Sheet1.Columns.Get(11).Label = "No. of Months from Date Of Deduction to Date of Deposit (@ 1.5% / 0.75% for Covid-19" & _
    " period)"
        NumberCellType11.DecimalPlaces = 2
        NumberCellType11.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(12).CellType = NumberCellType11
        Me.sprLatePayment_Sheet1.Columns.Get(12).Label = "Interest on Late Payment U/S 201 (1A) (Rs.) (@ 1% / 0.75% for Covid-19 period)"
        Me.sprLatePayment_Sheet1.Columns.Get(12).Width = 70.0!
        NumberCellType12.DecimalPlaces = 2
        NumberCellType12.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(13).CellType = NumberCellType12
        Me.sprLatePayment_Sheet1.Columns.Get(13).Label = "Interest on Late Payment U/S 201 (1A) (Rs.) (@1.5% / 0.75% for Covid-19 period)"
        Me.sprLatePayment_Sheet1.Columns.Get(13).Width = 67.0!
        NumberCellType13.DecimalPlaces = 2
        NumberCellType13.MaximumValue = 99999999999.99R
        Me.sprLatePayment_Sheet1.Columns.Get(14).CellType = NumberCellType13
        Me.sprLatePayment_Sheet1.Columns.Get(14).Label = "Total Interest for Late Payment u/s 201(1A)"
        Me.sprLatePayment_Sheet1.Columns.Get(14).Width = 75.0!
        Me.sprLatePayment_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprLatePayment_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprLatePayment_Sheet1.FrozenColumnCount = 4
        Me.sprLatePayment_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprLatePayment_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprLatePayment_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprLatePayment_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprLatePayment_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprLatePayment_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprLatePayment_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.sprLatePayment.SetViewportLeftColumn(0, 0, 4)
        Me.sprLatePayment.SetActiveViewport(0, 0, -1)
        '
        'pnlShortDeduction
        '
        Me.pnlShortDeduction.BackColor = System.Drawing.Color.Transparent
        Me.pnlShortDeduction.Controls.Add(Me.Label1)
        Me.pnlShortDeduction.Controls.Add(Me.sprShortDeductionSalary)
        Me.pnlShortDeduction.Controls.Add(Me.sprShortDeduction)
        Me.pnlShortDeduction.Location = New System.Drawing.Point(195, 91)
        Me.pnlShortDeduction.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlShortDeduction.Name = "pnlShortDeduction"
        Me.pnlShortDeduction.Size = New System.Drawing.Size(18, 736)
        Me.pnlShortDeduction.TabIndex = 4
        Me.pnlShortDeduction.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(467, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Short Deduction Report"
        '
        'sprShortDeductionSalary
        '
        Me.sprShortDeductionSalary.About = "3.0.2004.2005"
        Me.sprShortDeductionSalary.AccessibleDescription = "sprShortDeductionSalary, Sheet1, Row 0, Column 0, "
        Me.sprShortDeductionSalary.BackColor = System.Drawing.Color.Transparent
        Me.sprShortDeductionSalary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprShortDeductionSalary.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprShortDeductionSalary.Location = New System.Drawing.Point(4, 41)
        Me.sprShortDeductionSalary.Margin = New System.Windows.Forms.Padding(4)
        Me.sprShortDeductionSalary.Name = "sprShortDeductionSalary"
        Me.sprShortDeductionSalary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprShortDeductionSalary.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprShortDeductionSalary_Sheet1})
        Me.sprShortDeductionSalary.Size = New System.Drawing.Size(999, 681)
        Me.sprShortDeductionSalary.TabIndex = 2
        TipAppearance4.BackColor = System.Drawing.SystemColors.Info
        TipAppearance4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance4.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprShortDeductionSalary.TextTipAppearance = TipAppearance4
        Me.sprShortDeductionSalary.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprShortDeductionSalary_Sheet1
        '
        Me.sprShortDeductionSalary_Sheet1.Reset()
        Me.sprShortDeductionSalary_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprShortDeductionSalary_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprShortDeductionSalary_Sheet1.ColumnCount = 21
        Me.sprShortDeductionSalary_Sheet1.RowCount = 10
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Salary Detail Record No."
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Category"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "PAN"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Name"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Taxable Income in Salary Annexure"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Disallow Excess Deduction  Claim u/s 16(ii)"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Disallow Excess Deduction Claim u/s 16(iii)"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Taxable Income for Calculating Short Deduction"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Whether New Tax Regime?"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Tax on Taxable Income"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Rebate u/s 87A"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Tax After Rebate"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Surcharge"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Edu. Cess"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Computed Total Tax+SC+Edu. Cess "
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Relief 89"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Net Tax Payable (after Relief)"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Net Tax Payable (after Relief) Reported in Statement"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Total TDS Deducted"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Short Deduction Amount"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Remark"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprShortDeductionSalary_Sheet1.ColumnHeader.Rows.Get(0).Height = 59.0!
        NumberCellType14.DecimalPlaces = 0
        NumberCellType14.MaximumValue = 100000000000.0R
        NumberCellType14.MinimumValue = 0R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(0).CellType = NumberCellType14
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(0).Label = "Salary Detail Record No."
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(0).Width = 56.0!
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(1).AllowAutoFilter = True
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(1).CellType = TextCellType6
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(1).Label = "Category"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(1).Width = 75.0!
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(2).AllowAutoFilter = True
        TextCellType7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(2).CellType = TextCellType7
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(2).Label = "PAN"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(2).Width = 88.0!
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(3).AllowAutoFilter = True
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(3).CellType = TextCellType8
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(3).Label = "Name"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(3).Width = 196.0!
        NumberCellType15.DecimalPlaces = 2
        NumberCellType15.MaximumValue = 99999999999.99R
        NumberCellType15.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(4).CellType = NumberCellType15
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(4).Label = "Taxable Income in Salary Annexure"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(4).Width = 79.0!
        NumberCellType16.DecimalPlaces = 2
        NumberCellType16.MaximumValue = 99999999999.99R
        NumberCellType16.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(5).CellType = NumberCellType16
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(5).Label = "Disallow Excess Deduction  Claim u/s 16(ii)"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(5).Width = 85.0!
        NumberCellType17.DecimalPlaces = 2
        NumberCellType17.MaximumValue = 99999999999.99R
        NumberCellType17.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(6).CellType = NumberCellType17
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(6).Label = "Disallow Excess Deduction Claim u/s 16(iii)"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(6).Width = 83.0!
        NumberCellType18.DecimalPlaces = 2
        NumberCellType18.MaximumValue = 99999999999.99R
        NumberCellType18.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(7).CellType = NumberCellType18
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(7).Label = "Taxable Income for Calculating Short Deduction"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(7).Width = 86.0!
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(8).Label = "Whether New Tax Regime?"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(8).Width = 84.0!
        NumberCellType19.DecimalPlaces = 2
        NumberCellType19.MaximumValue = 99999999999.99R
        NumberCellType19.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(9).CellType = NumberCellType19
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(9).Label = "Tax on Taxable Income"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(9).Width = 79.0!
        NumberCellType20.DecimalPlaces = 2
        NumberCellType20.MaximumValue = 99999999999.99R
        NumberCellType20.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(10).CellType = NumberCellType20
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(10).Label = "Rebate u/s 87A"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(10).Width = 51.0!
        NumberCellType21.DecimalPlaces = 2
        NumberCellType21.MaximumValue = 99999999999.99R
        NumberCellType21.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(11).CellType = NumberCellType21
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(11).Label = "Tax After Rebate"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(11).Width = 72.0!
        NumberCellType22.DecimalPlaces = 2
        NumberCellType22.MaximumValue = 99999999999.99R
        NumberCellType22.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(12).CellType = NumberCellType22
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(12).Label = "Surcharge"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(12).Width = 58.0!
        NumberCellType23.DecimalPlaces = 2
        NumberCellType23.MaximumValue = 99999999999.99R
        NumberCellType23.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(13).CellType = NumberCellType23
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(13).Label = "Edu. Cess"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(13).Width = 62.0!
        NumberCellType24.DecimalPlaces = 2
        NumberCellType24.MaximumValue = 99999999999.99R
        NumberCellType24.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(14).CellType = NumberCellType24
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(14).Label = "Computed Total Tax+SC+Edu. Cess "
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(14).Width = 97.0!
        NumberCellType25.DecimalPlaces = 2
        NumberCellType25.MaximumValue = 99999999999.99R
        NumberCellType25.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(15).CellType = NumberCellType25
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(15).Label = "Relief 89"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(15).Width = 72.0!
        NumberCellType26.DecimalPlaces = 2
        NumberCellType26.MaximumValue = 99999999999.99R
        NumberCellType26.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(16).CellType = NumberCellType26
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(16).Label = "Net Tax Payable (after Relief)"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(16).Width = 72.0!
        NumberCellType27.DecimalPlaces = 2
        NumberCellType27.MaximumValue = 99999999999.99R
        NumberCellType27.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(17).CellType = NumberCellType27
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(17).Label = "Net Tax Payable (after Relief) Reported in Statement"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(17).Width = 87.0!
        NumberCellType28.DecimalPlaces = 2
        NumberCellType28.MaximumValue = 99999999999.99R
        NumberCellType28.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(18).CellType = NumberCellType28
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(18).Label = "Total TDS Deducted"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(18).Width = 72.0!
        NumberCellType29.DecimalPlaces = 2
        NumberCellType29.MaximumValue = 99999999999.99R
        NumberCellType29.MinimumValue = -9999999999.99R
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(19).CellType = NumberCellType29
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(19).Label = "Short Deduction Amount"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(19).Width = 81.0!
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(20).Label = "Remark"
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(20).Visible = False
        Me.sprShortDeductionSalary_Sheet1.Columns.Get(20).Width = 200.0!
        Me.sprShortDeductionSalary_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprShortDeductionSalary_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprShortDeductionSalary_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprShortDeductionSalary_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.sprShortDeductionSalary_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeductionSalary_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprShortDeductionSalary_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeductionSalary_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprShortDeductionSalary_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'sprShortDeduction
        '
        Me.sprShortDeduction.About = "3.0.2004.2005"
        Me.sprShortDeduction.AccessibleDescription = "sprShortDeduction, Sheet1, Row 0, Column 0, "
        Me.sprShortDeduction.BackColor = System.Drawing.Color.Transparent
        Me.sprShortDeduction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprShortDeduction.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprShortDeduction.Location = New System.Drawing.Point(4, 39)
        Me.sprShortDeduction.Margin = New System.Windows.Forms.Padding(4)
        Me.sprShortDeduction.Name = "sprShortDeduction"
        Me.sprShortDeduction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprShortDeduction.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprShortDeduction_Sheet1})
        Me.sprShortDeduction.Size = New System.Drawing.Size(981, 683)
        Me.sprShortDeduction.TabIndex = 0
        TipAppearance5.BackColor = System.Drawing.SystemColors.Info
        TipAppearance5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance5.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprShortDeduction.TextTipAppearance = TipAppearance5
        Me.sprShortDeduction.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprShortDeduction_Sheet1
        '
        Me.sprShortDeduction_Sheet1.Reset()
        Me.sprShortDeduction_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprShortDeduction_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprShortDeduction_Sheet1.ColumnCount = 13
        Me.sprShortDeduction_Sheet1.RowCount = 10
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Challan No."
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Deductee Record No."
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "PAN"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Name"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Section"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Reason  for lower/ Non Deduction"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Amount Paid / Credited (Rs.)"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Rate at which deducted"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Rate Applicable"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "TDS Deducted (Rs.)"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "TDS To be duducted"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Short Deduction Amount"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Remark"
        Me.sprShortDeduction_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeduction_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprShortDeduction_Sheet1.ColumnHeader.Rows.Get(0).Height = 52.0!
        Me.sprShortDeduction_Sheet1.Columns.Get(0).AllowAutoFilter = True
        NumberCellType30.DecimalPlaces = 0
        NumberCellType30.MaximumValue = 100000000000.0R
        NumberCellType30.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(0).CellType = NumberCellType30
        Me.sprShortDeduction_Sheet1.Columns.Get(0).Label = "Challan No."
        NumberCellType31.DecimalPlaces = 0
        NumberCellType31.MaximumValue = 100000000000.0R
        NumberCellType31.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(1).CellType = NumberCellType31
        Me.sprShortDeduction_Sheet1.Columns.Get(1).Label = "Deductee Record No."
        Me.sprShortDeduction_Sheet1.Columns.Get(1).Width = 59.0!
        Me.sprShortDeduction_Sheet1.Columns.Get(2).AllowAutoFilter = True
        TextCellType9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.sprShortDeduction_Sheet1.Columns.Get(2).CellType = TextCellType9
        Me.sprShortDeduction_Sheet1.Columns.Get(2).Label = "PAN"
        Me.sprShortDeduction_Sheet1.Columns.Get(2).Width = 88.0!
        Me.sprShortDeduction_Sheet1.Columns.Get(3).AllowAutoFilter = True
        Me.sprShortDeduction_Sheet1.Columns.Get(3).CellType = TextCellType10
        Me.sprShortDeduction_Sheet1.Columns.Get(3).Label = "Name"
        Me.sprShortDeduction_Sheet1.Columns.Get(3).Width = 195.0!
        Me.sprShortDeduction_Sheet1.Columns.Get(4).AllowAutoFilter = True
        Me.sprShortDeduction_Sheet1.Columns.Get(4).CellType = TextCellType11
        Me.sprShortDeduction_Sheet1.Columns.Get(4).Label = "Section"
        Me.sprShortDeduction_Sheet1.Columns.Get(4).Width = 63.0!
        Me.sprShortDeduction_Sheet1.Columns.Get(5).AllowAutoFilter = True
        Me.sprShortDeduction_Sheet1.Columns.Get(5).CellType = TextCellType12
        Me.sprShortDeduction_Sheet1.Columns.Get(5).Label = "Reason  for lower/ Non Deduction"
        Me.sprShortDeduction_Sheet1.Columns.Get(5).Width = 90.0!
        NumberCellType32.DecimalPlaces = 2
        NumberCellType32.MaximumValue = 99999999999.99R
        NumberCellType32.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(6).CellType = NumberCellType32
        Me.sprShortDeduction_Sheet1.Columns.Get(6).Label = "Amount Paid / Credited (Rs.)"
        Me.sprShortDeduction_Sheet1.Columns.Get(6).Width = 91.0!
        NumberCellType33.DecimalPlaces = 4
        NumberCellType33.MaximumValue = 9999.99R
        NumberCellType33.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(7).CellType = NumberCellType33
        Me.sprShortDeduction_Sheet1.Columns.Get(7).Label = "Rate at which deducted"
        Me.sprShortDeduction_Sheet1.Columns.Get(7).Width = 74.0!
        NumberCellType34.DecimalPlaces = 4
        NumberCellType34.MaximumValue = 9999.0R
        NumberCellType34.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(8).CellType = NumberCellType34
        Me.sprShortDeduction_Sheet1.Columns.Get(8).Label = "Rate Applicable"
        NumberCellType35.DecimalPlaces = 2
        NumberCellType35.MaximumValue = 999999999999.99R
        NumberCellType35.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(9).CellType = NumberCellType35
        Me.sprShortDeduction_Sheet1.Columns.Get(9).Label = "TDS Deducted (Rs.)"
        Me.sprShortDeduction_Sheet1.Columns.Get(9).Width = 77.0!
        NumberCellType36.DecimalPlaces = 2
        NumberCellType36.MaximumValue = 99999999999.99R
        NumberCellType36.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(10).CellType = NumberCellType36
        Me.sprShortDeduction_Sheet1.Columns.Get(10).Label = "TDS To be duducted"
        Me.sprShortDeduction_Sheet1.Columns.Get(10).Width = 72.0!
        NumberCellType37.DecimalPlaces = 2
        NumberCellType37.MaximumValue = 99999999999.99R
        NumberCellType37.MinimumValue = 0R
        Me.sprShortDeduction_Sheet1.Columns.Get(11).CellType = NumberCellType37
        Me.sprShortDeduction_Sheet1.Columns.Get(11).Label = "Short Deduction Amount"
        Me.sprShortDeduction_Sheet1.Columns.Get(11).Width = 79.0!
        TextCellType13.MaxLength = 100000
        TextCellType13.Multiline = True
        TextCellType13.WordWrap = True
        Me.sprShortDeduction_Sheet1.Columns.Get(12).CellType = TextCellType13
        Me.sprShortDeduction_Sheet1.Columns.Get(12).Label = "Remark"
        Me.sprShortDeduction_Sheet1.Columns.Get(12).Width = 209.0!
        Me.sprShortDeduction_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprShortDeduction_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprShortDeduction_Sheet1.FrozenColumnCount = 4
        Me.sprShortDeduction_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprShortDeduction_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprShortDeduction_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeduction_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprShortDeduction_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprShortDeduction_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprShortDeduction_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.sprShortDeduction.SetViewportLeftColumn(0, 0, 4)
        Me.sprShortDeduction.SetActiveViewport(0, 0, -1)
        '
        'pnlSummary
        '
        Me.pnlSummary.BackColor = System.Drawing.Color.Transparent
        Me.pnlSummary.Controls.Add(Me.Label9)
        Me.pnlSummary.Controls.Add(Me.sprSummary)
        Me.pnlSummary.Location = New System.Drawing.Point(236, 91)
        Me.pnlSummary.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(27, 736)
        Me.pnlSummary.TabIndex = 5
        Me.pnlSummary.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(16, 545)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(991, 55)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Notes:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " You may ignore the defaults of Total Amount <= Rs. 5"
        '
        'sprSummary
        '
        Me.sprSummary.About = "3.0.2004.2005"
        Me.sprSummary.AccessibleDescription = "sprSummary, Sheet1, Row 0, Column 0, "
        Me.sprSummary.BackColor = System.Drawing.Color.Transparent
        Me.sprSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprSummary.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprSummary.Location = New System.Drawing.Point(20, 41)
        Me.sprSummary.Margin = New System.Windows.Forms.Padding(4)
        Me.sprSummary.Name = "sprSummary"
        Me.sprSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprSummary.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSummary_Sheet1})
        Me.sprSummary.Size = New System.Drawing.Size(986, 482)
        Me.sprSummary.TabIndex = 0
        TipAppearance6.BackColor = System.Drawing.SystemColors.Info
        TipAppearance6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance6.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprSummary.TextTipAppearance = TipAppearance6
        Me.sprSummary.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'sprSummary_Sheet1
        '
        Me.sprSummary_Sheet1.Reset()
        Me.sprSummary_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprSummary_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprSummary_Sheet1.ColumnCount = 3
        Me.sprSummary_Sheet1.RowCount = 18
        Me.sprSummary_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprSummary_Sheet1.Cells.Get(0, 0).Value = "TAN"
        Me.sprSummary_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprSummary_Sheet1.Cells.Get(0, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(0, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(1, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(1, 0).Value = "Name of Deductor"
        Me.sprSummary_Sheet1.Cells.Get(1, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(1, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(2, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(2, 0).Value = "Form Type"
        Me.sprSummary_Sheet1.Cells.Get(2, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(2, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(3, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(3, 0).Value = "Quarter"
        Me.sprSummary_Sheet1.Cells.Get(3, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(3, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(4, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(4, 0).Value = "FY"
        Me.sprSummary_Sheet1.Cells.Get(4, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(4, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(5, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(5, 0).Value = "Date of Report Generation:"
        Me.sprSummary_Sheet1.Cells.Get(5, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(5, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(6, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.sprSummary_Sheet1.Cells.Get(6, 0).Value = "Date of Return File"
        Me.sprSummary_Sheet1.Cells.Get(6, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(6, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(7, 0).Value = "Return Due Date"
        Me.sprSummary_Sheet1.Cells.Get(7, 1).ColumnSpan = 2
        Me.sprSummary_Sheet1.Cells.Get(7, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(8, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(8, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(8, 0).Value = "Type Of Default"
        Me.sprSummary_Sheet1.Cells.Get(8, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(8, 1).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(8, 1).Value = "No. of Default Count"
        Me.sprSummary_Sheet1.Cells.Get(8, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(8, 2).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(8, 2).Value = "Default Amount"
        Me.sprSummary_Sheet1.Cells.Get(9, 0).Value = "1. Short Payment "
        NumberCellType38.DecimalPlaces = 2
        NumberCellType38.MaximumValue = 99999999999.99R
        NumberCellType38.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(9, 2).CellType = NumberCellType38
        Me.sprSummary_Sheet1.Cells.Get(10, 0).Value = "2. Short Deduction"
        NumberCellType39.DecimalPlaces = 2
        NumberCellType39.MaximumValue = 99999999999.99R
        NumberCellType39.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(10, 2).CellType = NumberCellType39
        Me.sprSummary_Sheet1.Cells.Get(11, 0).Value = "3. Interest on Late payment"
        NumberCellType40.DecimalPlaces = 2
        NumberCellType40.MaximumValue = 99999999999.99R
        NumberCellType40.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(11, 2).CellType = NumberCellType40
        Me.sprSummary_Sheet1.Cells.Get(12, 0).Value = "4. No. of PAN Error"
        NumberCellType41.DecimalPlaces = 2
        NumberCellType41.MaximumValue = 99999999999.99R
        NumberCellType41.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(12, 2).CellType = NumberCellType41
        Me.sprSummary_Sheet1.Cells.Get(13, 0).Value = "5. Fees u/s 234E on Late Filing of Return"
        NumberCellType42.DecimalPlaces = 2
        NumberCellType42.MaximumValue = 99999999999.99R
        NumberCellType42.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(13, 2).CellType = NumberCellType42
        Me.sprSummary_Sheet1.Cells.Get(14, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(14, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(14, 0).Value = "Total Default Amount"
        Me.sprSummary_Sheet1.Cells.Get(14, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(14, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        NumberCellType43.DecimalPlaces = 2
        NumberCellType43.MaximumValue = 99999999999.99R
        NumberCellType43.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(14, 2).CellType = NumberCellType43
        Me.sprSummary_Sheet1.Cells.Get(14, 2).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(14, 2).Formula = "R[-5]C+R[-4]C+R[-3]C+R[-2]C+R[-1]C"
        Me.sprSummary_Sheet1.Cells.Get(14, 2).Value = 0.0R
        Me.sprSummary_Sheet1.Cells.Get(15, 0).Value = "Less: Interst / Other Paid"
        NumberCellType44.DecimalPlaces = 2
        NumberCellType44.MaximumValue = 99999999999.99R
        NumberCellType44.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(15, 2).CellType = NumberCellType44
        Me.sprSummary_Sheet1.Cells.Get(16, 0).Value = "Less: Fees Paid u/s 234E"
        NumberCellType45.DecimalPlaces = 2
        NumberCellType45.MaximumValue = 99999999999.99R
        NumberCellType45.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(16, 2).CellType = NumberCellType45
        Me.sprSummary_Sheet1.Cells.Get(17, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(17, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(17, 0).Value = "Total Amount Due"
        Me.sprSummary_Sheet1.Cells.Get(17, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.Cells.Get(17, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        NumberCellType46.DecimalPlaces = 2
        NumberCellType46.MaximumValue = 99999999999.99R
        NumberCellType46.MinimumValue = 0R
        Me.sprSummary_Sheet1.Cells.Get(17, 2).CellType = NumberCellType46
        Me.sprSummary_Sheet1.Cells.Get(17, 2).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.sprSummary_Sheet1.Cells.Get(17, 2).Formula = "R[-3]C-R[-2]C-R[-1]C"
        Me.sprSummary_Sheet1.Cells.Get(17, 2).Value = 0.0R
        Me.sprSummary_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 3
        Me.sprSummary_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprSummary_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "TaxPro Estimited TDS Default Report"
        Me.sprSummary_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprSummary_Sheet1.ColumnHeader.Rows.Get(0).Height = 31.0!
        Me.sprSummary_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprSummary_Sheet1.Columns.Get(0).Label = "TaxPro Estimited TDS Default Report"
        Me.sprSummary_Sheet1.Columns.Get(0).Width = 281.0!
        Me.sprSummary_Sheet1.Columns.Get(1).Width = 234.0!
        Me.sprSummary_Sheet1.Columns.Get(2).Width = 224.0!
        Me.sprSummary_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprSummary_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprSummary_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprSummary_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprSummary_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Black)
        Me.sprSummary_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.sprSummary_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprSummary_Sheet1.RowHeader.Visible = False
        Me.sprSummary_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprSummary_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprSummary_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Black)
        Me.sprSummary_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlLateFiling
        '
        Me.pnlLateFiling.Controls.Add(Me.Label8)
        Me.pnlLateFiling.Controls.Add(Me.sprFees)
        Me.pnlLateFiling.Controls.Add(Me.Label7)
        Me.pnlLateFiling.Location = New System.Drawing.Point(285, 91)
        Me.pnlLateFiling.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlLateFiling.Name = "pnlLateFiling"
        Me.pnlLateFiling.Size = New System.Drawing.Size(43, 726)
        Me.pnlLateFiling.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(16, 348)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(1173, 162)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'sprFees
        '
        Me.sprFees.About = "3.0.2004.2005"
        Me.sprFees.AccessibleDescription = "sprFees, Sheet1, Row 0, Column 0, "
        Me.sprFees.BackColor = System.Drawing.Color.Transparent
        Me.sprFees.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sprFees.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprFees.Location = New System.Drawing.Point(20, 41)
        Me.sprFees.Margin = New System.Windows.Forms.Padding(4)
        Me.sprFees.Name = "sprFees"
        Me.sprFees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sprFees.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprFees_Sheet1})
        Me.sprFees.Size = New System.Drawing.Size(1135, 289)
        Me.sprFees.TabIndex = 3
        TipAppearance7.BackColor = System.Drawing.SystemColors.Info
        TipAppearance7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TipAppearance7.ForeColor = System.Drawing.SystemColors.InfoText
        Me.sprFees.TextTipAppearance = TipAppearance7
        Me.sprFees.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'sprFees_Sheet1
        '
        Me.sprFees_Sheet1.Reset()
        Me.sprFees_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprFees_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprFees_Sheet1.ColumnCount = 7
        Me.sprFees_Sheet1.RowCount = 5
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Date of Filing the Return"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Due Date of Filing the Return"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Delay in Filing (No. of Days)"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Fees Per Day"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Total Fees for Late Filing of Return"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Total TDS Deducted as per the Statement"
        Me.sprFees_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Fees Payable"
        Me.sprFees_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprFees_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprFees_Sheet1.ColumnHeader.Rows.Get(0).Height = 41.0!
        DateTimeCellType5.Calendar = CType(resources.GetObject("DateTimeCellType5.Calendar"), System.Globalization.Calendar)
        DateTimeCellType5.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType5.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType5.DateDefault = New Date(2014, 3, 15, 14, 24, 39, 0)
        DateTimeCellType5.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType5.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType5.TimeDefault = New Date(2014, 3, 15, 14, 24, 39, 0)
        DateTimeCellType5.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprFees_Sheet1.Columns.Get(0).CellType = DateTimeCellType5
        Me.sprFees_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprFees_Sheet1.Columns.Get(0).Label = "Date of Filing the Return"
        Me.sprFees_Sheet1.Columns.Get(0).Width = 135.0!
        DateTimeCellType6.Calendar = CType(resources.GetObject("DateTimeCellType6.Calendar"), System.Globalization.Calendar)
        DateTimeCellType6.CalendarDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimeCellType6.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType6.DateDefault = New Date(2014, 3, 15, 14, 25, 3, 0)
        DateTimeCellType6.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType6.EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
        DateTimeCellType6.TimeDefault = New Date(2014, 3, 15, 14, 25, 3, 0)
        DateTimeCellType6.UserDefinedFormat = "dd/MM/yyyy"
        Me.sprFees_Sheet1.Columns.Get(1).CellType = DateTimeCellType6
        Me.sprFees_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprFees_Sheet1.Columns.Get(1).Label = "Due Date of Filing the Return"
        Me.sprFees_Sheet1.Columns.Get(1).Width = 159.0!
        NumberCellType47.DecimalPlaces = 0
        NumberCellType47.MaximumValue = 1000000000.0R
        NumberCellType47.MinimumValue = 0R
        Me.sprFees_Sheet1.Columns.Get(2).CellType = NumberCellType47
        Me.sprFees_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprFees_Sheet1.Columns.Get(2).Label = "Delay in Filing (No. of Days)"
        Me.sprFees_Sheet1.Columns.Get(2).Width = 145.0!
        NumberCellType48.DecimalPlaces = 0
        NumberCellType48.MaximumValue = 1000000000.0R
        NumberCellType48.MinimumValue = 0R
        Me.sprFees_Sheet1.Columns.Get(3).CellType = NumberCellType48
        Me.sprFees_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprFees_Sheet1.Columns.Get(3).Label = "Fees Per Day"
        Me.sprFees_Sheet1.Columns.Get(3).Width = 84.0!
        NumberCellType49.DecimalPlaces = 2
        NumberCellType49.MaximumValue = 10000000000.0R
        NumberCellType49.MinimumValue = 0R
        Me.sprFees_Sheet1.Columns.Get(4).CellType = NumberCellType49
        Me.sprFees_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprFees_Sheet1.Columns.Get(4).Label = "Total Fees for Late Filing of Return"
        Me.sprFees_Sheet1.Columns.Get(4).Width = 116.0!
        NumberCellType50.DecimalPlaces = 2
        NumberCellType50.MaximumValue = 99999999999.99R
        NumberCellType50.MinimumValue = 0R
        Me.sprFees_Sheet1.Columns.Get(5).CellType = NumberCellType50
        Me.sprFees_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprFees_Sheet1.Columns.Get(5).Label = "Total TDS Deducted as per the Statement"
        Me.sprFees_Sheet1.Columns.Get(5).Width = 117.0!
        NumberCellType51.DecimalPlaces = 2
        NumberCellType51.MaximumValue = 99999999999.99R
        NumberCellType51.MinimumValue = 0R
        Me.sprFees_Sheet1.Columns.Get(6).CellType = NumberCellType51
        Me.sprFees_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprFees_Sheet1.Columns.Get(6).Label = "Fees Payable"
        Me.sprFees_Sheet1.Columns.Get(6).Width = 91.0!
        Me.sprFees_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Transparent
        Me.sprFees_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprFees_Sheet1.FrozenColumnCount = 4
        Me.sprFees_Sheet1.GrayAreaBackColor = System.Drawing.Color.Transparent
        Me.sprFees_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprFees_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprFees_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprFees_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.sprFees_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprFees_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.sprFees.SetViewportLeftColumn(0, 0, 4)
        Me.sprFees.SetActiveViewport(0, 0, -1)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(224, 7)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(316, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Fees u/s 234E for Late Return Filing"
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1355, 828)
        Me.Controls.Add(Me.pnlLatePayment)
        Me.Controls.Add(Me.pnlSummary)
        Me.Controls.Add(Me.pnlLateFiling)
        Me.Controls.Add(Me.pnlShortDeduction)
        Me.Controls.Add(Me.pnlShortPayment)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlInvalidPANReport)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmReport"
        Me.Text = "Report - TaxPro Estimated TDS Default Notifier"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlInvalidPANReport.ResumeLayout(False)
        Me.pnlInvalidPANReport.PerformLayout()
        CType(Me.sprPANError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprPANError_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlShortPayment.ResumeLayout(False)
        Me.pnlShortPayment.PerformLayout()
        CType(Me.sprShortPayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprShortPayment_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLatePayment.ResumeLayout(False)
        Me.pnlLatePayment.PerformLayout()
        CType(Me.sprLatePayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprLatePayment_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlShortDeduction.ResumeLayout(False)
        Me.pnlShortDeduction.PerformLayout()
        CType(Me.sprShortDeductionSalary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprShortDeductionSalary_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprShortDeduction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprShortDeduction_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSummary.ResumeLayout(False)
        CType(Me.sprSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSummary_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLateFiling.ResumeLayout(False)
        Me.pnlLateFiling.PerformLayout()
        CType(Me.sprFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprFees_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlInvalidPANReport As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radShortPaymentReport As System.Windows.Forms.RadioButton
    Friend WithEvents sprPANError As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprPANError_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlShortPayment As System.Windows.Forms.Panel
    Friend WithEvents sprShortPayment As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprShortPayment_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlLatePayment As System.Windows.Forms.Panel
    Friend WithEvents sprLatePayment As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprLatePayment_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlShortDeduction As System.Windows.Forms.Panel
    Friend WithEvents sprShortDeduction As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprShortDeduction_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSummary As System.Windows.Forms.Panel
    Friend WithEvents sprSummary As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSummary_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents radSummary As System.Windows.Forms.RadioButton
    Friend WithEvents radPANErrorReport As System.Windows.Forms.RadioButton
    Friend WithEvents radLatePaymentReport As System.Windows.Forms.RadioButton
    Friend WithEvents radShortDeductionReport As System.Windows.Forms.RadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnExportToExcel As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents lnkRule119A As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDueDateNotification As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents sprShortDeductionSalary As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprShortDeductionSalary_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlLateFiling As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents sprFees As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprFees_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents radLateFees As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lnkChallanMatchingStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkOrdinanceCovid19 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lnkNotification35Of2020 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkReductionInTDSTCSRates As System.Windows.Forms.LinkLabel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label

End Class
