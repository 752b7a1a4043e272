''' <summary>
''' Reports (J7-J11). Each test first processes tests/data/reports/Q1RPT.txt (26Q Q1 2022-23 filed
''' 10 days late; deductee 1 has a PAN not in the master, 10 % deducted and a challan deposited
''' late and missing from the CSI file; deductee 2 has PANNOTAVBL, 20 % and a challan on time)
''' through the main window, then opens the reports as the user does.
''' </summary>
Public Class ReportTests
    Private Shared ReadOnly Panels As String() = {"pnlSummary", "pnlShortPayment", "pnlShortDeduction", "pnlLatePayment", "pnlInvalidPANReport", "pnlLateFiling"}
    Private Shared ReadOnly Radios As String() = {"radSummary", "radShortPaymentReport", "radShortDeductionReport", "radLatePaymentReport", "radPANErrorReport", "radLateFees"}

    ' The path box is set as Browse sets it (the file dialog is not clicked).
    Private Shared Function ProcessReturn(shortPayment As Boolean) As VelteNo.frmMain
        Dim main = StartProgram()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "rpt" & Guid.NewGuid().ToString("N"))
        Dim data = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(ReportTests).Assembly.CodeBase).LocalPath), "..", "..", "..", "data", "reports")
        IO.Directory.CreateDirectory(dir)
        For Each f In IO.Directory.GetFiles(data)
            IO.File.Copy(f, IO.Path.Combine(dir, IO.Path.GetFileName(f)))
        Next
        ' No PAN is verified yet.
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "PANMAster.xml"))
        OnUI(Sub()
                 main.txtTextFilePath.Text = IO.Path.Combine(dir, "Q1RPT.txt")
                 main.btnVerifyFile.Enabled = True
             End Sub)
        Assert.Equal({"File verified successfully"}, ClickAndWait(main, "btnVerifyFile"))
        OnUI(Sub()
                 main.txtCSIFilePath.Text = IO.Path.Combine(dir, "Q1RPT.csi")
                 main.chkShortPayment.Checked = shortPayment
             End Sub)
        VelteNo.TPDNF.intDemoCounter = 0
        Assert.Empty(ClickAndWait(main, "btnStartProcessing"))
        Return main
    End Function

    Private Shared Function ViewAllReport(main As VelteNo.frmMain) As VelteNo.frmReport
        Assert.Empty(ClickAndWait(main, "btnViewReport"))
        Return WaitForForm(Of VelteNo.frmReport)()
    End Function

    ' The rows of a sheet, each as its cell texts joined by "|".
    Private Shared Function Rows(sheet As FarPoint.Win.Spread.SheetView, Optional count As Integer = -1) As String()
        Return OnUI(Function() Enumerable.Range(0, If(count < 0, sheet.RowCount, count)).Select(Function(r) String.Join("|", Enumerable.Range(0, sheet.ColumnCount).Select(Function(c) sheet.Cells(r, c).Text))).ToArray())
    End Function

    Private Shared Function SummaryAmounts(rpt As VelteNo.frmReport) As String()
        Return Rows(rpt.sprSummary_Sheet1).Skip(9).Select(Function(r) r.Split("|"c)(2)).ToArray()
    End Function

    <Fact>
    Public Sub ViewAllReportFillsEveryGridFromTheProcessedReturn()
        Dim rpt = ViewAllReport(ProcessReturn(True))
        Assert.Equal({"1|1|ASHA VERMA|RPTAA1111R"}, Rows(rpt.sprPANError_Sheet1))
        Assert.Equal({"1|1000.00|1000.00|20/07/2022|00011|0510308|Unmatch|1000.00"}, Rows(rpt.sprShortPayment_Sheet1))
        Assert.Equal({"1|1|RPTAA1111R|ASHA VERMA|||10000.00|10.0000|20.0000|1000.00|2000.00|1000.00|Possible reason: Due to Invalid PAN. Check proper reason selected for lower deduction/ no deduction"}, Rows(rpt.sprShortDeduction_Sheet1))
        Assert.Equal({"1|1|RPTAA1111R|ASHA VERMA|10000.00|1000.00|15/04/2022|15/04/2022|07/05/2022|20/07/2022|0.00|4.00|0.00|60.00|60.00"}, Rows(rpt.sprLatePayment_Sheet1))
        Assert.Equal({"10/08/2022|31/07/2022|10|200|2000.00|6000.00|2000.00"}, Rows(rpt.sprFees_Sheet1, 1))
        Assert.Equal({"RPTA12345R", "REPORT TEST TRADERS", "26Q", "Q1", "2022-2023"}, Rows(rpt.sprSummary_Sheet1, 5).Select(Function(r) r.Split("|"c)(1)))
        ' Rows 9-13: the totals of the grids and the 234E fee; 14 their sum; 15-16 interest and
        ' fee paid by the challans not short; 17 the balance.
        Assert.Equal({"1000.00", "1000.00", "60.00", "", "2000.00", "4060.00", "100.00", "500.00", "3460.00"}, SummaryAmounts(rpt))
        ClickAndWait(rpt, "btnClose")
    End Sub

    <Fact>
    Public Sub ReportButtonsOpenTheirReportOrSayThereIsNone()
        Dim main = ProcessReturn(False)
        Assert.Equal({"No Defaults for Short Payment"}, ClickAndWait(main, "btnShortPaymentReport"))
        Dim buttons = {"btnSummaryReport", "", "btnSDReport", "btnLatePaymentReport", "btnPANReport", "btnLateFeeReport"}
        For i = 0 To 5
            If buttons(i) = "" Then Continue For
            Assert.Empty(ClickAndWait(main, buttons(i)))
            Dim rpt = WaitForForm(Of VelteNo.frmReport)()
            Assert.True(OnUI(Function() Find(Of RadioButton)(rpt, Radios(i)).Checked AndAlso Find(Of Panel)(rpt, Panels(i)).Visible), buttons(i))
            ClickAndWait(rpt, "btnClose")
        Next
    End Sub

    <Fact>
    Public Sub RadioButtonsShowOnlyTheirReportPanel()
        Dim rpt = ViewAllReport(ProcessReturn(True))
        For i = 5 To 0 Step -1
            ClickAndWait(rpt, Radios(i))
            Assert.Equal({Panels(i)}, OnUI(Function() Panels.Where(Function(p) Find(Of Panel)(rpt, p).Visible).ToArray()))
        Next
        ClickAndWait(rpt, "btnClose")
    End Sub

    <Fact>
    Public Sub PreviewShowsThePrintPreviewOfTheShownReport()
        Dim rpt = ViewAllReport(ProcessReturn(True))
        ClickAndWait(rpt, "radLatePaymentReport")
        Dim done = Click(rpt, "btnPreview")
        Dim preview = WaitForForm(Of PrintPreviewDialog)()
        Dim pages = OnUI(Function()
                             Dim controller As New Drawing.Printing.PreviewPrintController()
                             preview.Document.PrintController = controller
                             preview.Document.Print()
                             Return controller.GetPreviewPageInfo().Length
                         End Function)
        Assert.Equal("Late Payment Report", OnUI(Function() preview.Text))
        Assert.Equal(1, pages)
        OnUI(Sub() preview.Close())
        WaitUntil(done)
        ClickAndWait(rpt, "btnClose")
    End Sub

    ' The preview's own Print button (Mono's ToolBar) puts the report on the default cups-pdf queue.
    <Fact>
    Public Sub PrintOfThePreviewSendsTheReportToThePrinter()
        Dim CompletedJobs = Function() Process.Start(New ProcessStartInfo("lpstat", "-W completed -o") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Dim rpt = ViewAllReport(ProcessReturn(True))
        ClickAndWait(rpt, "radShortPaymentReport")
        Dim jobsBefore = CompletedJobs()
        Dim done = Click(rpt, "btnPreview")
        Dim preview = WaitForForm(Of PrintPreviewDialog)()
        OnUI(Sub()
                 Dim bar = preview.Controls.OfType(Of ToolBar)().Single()
                 GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
             End Sub)
        ' The list of completed jobs changes (counting would stop at CUPS' limit of kept jobs).
        WaitUntil(Function() CompletedJobs() <> jobsBefore)
        OnUI(Sub() preview.Close())
        WaitUntil(done)
        ClickAndWait(rpt, "btnClose")
    End Sub

    ' The Save dialog (Mono's own form) is driven: the file name box is typed and Save clicked.
    <Fact>
    Public Sub ExportToExcelWritesTheShownGridAsAnHtmlTable()
        Dim rpt = ViewAllReport(ProcessReturn(True))
        ClickAndWait(rpt, "radPANErrorReport")
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "xls" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        ' A workbook whose name is the saved name's text before its first dot stays as it is.
        IO.File.WriteAllText(IO.Path.Combine(dir, "PAN.xls"), "another workbook")
        Dim done = Click(rpt, "btnExportToExcel")
        Assert.StartsWith("The report will be exported in Excel Format only.", AnswerMessage(DialogResult.Yes))
        AnswerFileDialog(IO.Path.Combine(dir, "PAN.Q1.xls"))
        Assert.Equal("Report Successfully exported on " & dir & "\PAN.Q1.xls", AnswerMessage())
        WaitUntil(done)
        Assert.Equal("another workbook", IO.File.ReadAllText(IO.Path.Combine(dir, "PAN.xls")))
        Dim html = IO.File.ReadAllText(IO.Path.Combine(dir, "PAN.Q1.xls"))
        Assert.Contains("<tr><th>Challan No.</th><th>Deductee Record Number</th><th>Deductee Name</th><th>PAN </th></tr>", html)
        Assert.Contains("<tr><td>1</td><td>1</td><td>ASHA VERMA</td><td>RPTAA1111R</td></tr>", html)
        ClickAndWait(rpt, "btnClose")
    End Sub

    ' The totals are worked out again on each view, and the formula rows follow them on screen.
    <Fact>
    Public Sub SummaryFormulaRowsFollowTheLatestProcessing()
        ClickAndWait(ViewAllReport(ProcessReturn(True)), "btnClose")
        Dim rpt = ViewAllReport(ProcessReturn(False))
        Assert.Equal({"0.00", "1000.00", "60.00", "", "2000.00", "3060.00", "100.00", "500.00", "2460.00"}, SummaryAmounts(rpt))
        Dim grid = CType(rpt.sprSummary.Controls(0), DataGridView)
        Assert.Equal({"3060.00", "2460.00"}, OnUI(Function() {grid.Rows(14).Cells(2).Value, grid.Rows(17).Cells(2).Value}))
        ClickAndWait(rpt, "btnClose")
    End Sub
End Class
