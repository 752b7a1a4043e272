''' <summary>
''' The return file jobs (Browse, Verify, the challan file, Start Process, Stop) on the returns in
''' tests/data/process: a 26Q for Q3 and a 24Q for Q4 of FY 2023-24 of TAN MUMA12345B, and the
''' challan (CSI) file of that TAN. The counts and flags expected here were worked out by hand from
''' the program's rules.
''' </summary>
Public Class ProcessTests
    Implements IDisposable

    Private Shared ReadOnly DataFolder As String = IO.Path.GetFullPath(IO.Path.Combine(Application.StartupPath, "..", "..", "..", "data", "process"))
    Private Shared ReadOnly CSIFile As String = IO.Path.Combine(DataFolder, "MUMA12345B.csi")
    Private ReadOnly main As VelteNo.frmMain = StartProgram()
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "VelteNoProcess" & Guid.NewGuid().ToString("N"))
    Private ReadOnly savedMasters As New Dictionary(Of String, Byte())

    ' The PAN masters beside the program hold five valid PANs of the returns and two inoperative
    ' ones; the other PANs are in neither. The masters found there are put back afterwards.
    Public Sub New()
        IO.Directory.CreateDirectory(folder)
        For Each name In {"PANMAster.xml", "InvalidPANMaster.xml"}
            Dim path = IO.Path.Combine(Application.StartupPath, name)
            savedMasters(path) = If(IO.File.Exists(path), IO.File.ReadAllBytes(path), Nothing)
        Next
        WriteMaster("PANMaster", "VALID", "AAACB1234K", "AKTPS4321M", "BNMPR5678L", "AHJPD1111A", "BKLPN2222B")
        WriteMaster("InvalidPANMaster", "INOPERATIVE", "CQWPK2468D", "CMRPG3333C")
        OnUI(Sub()
                 main.txtCSIFilePath.Text = ""
                 main.chkShortPayment.Checked = False
                 main.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = False
             End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each pair In savedMasters
            If pair.Value Is Nothing Then IO.File.Delete(pair.Key) Else IO.File.WriteAllBytes(pair.Key, pair.Value)
        Next
        IO.Directory.Delete(folder, True)
    End Sub

    Private Sub WriteMaster(table As String, status As String, ParamArray pans() As String)
        Dim ds As New DataSet
        Dim dt = ds.Tables.Add(table)
        For Each column In {"PAN", "Status", "VerificationDate"}
            dt.Columns.Add(column)
        Next
        For Each pan In pans
            dt.Rows.Add(pan, status, "01/04/2024")
        Next
        ds.WriteXml(IO.Path.Combine(Application.StartupPath, If(table = "PANMaster", "PANMAster.xml", table & ".xml")))
    End Sub

    ' Puts a copy of a return in the temp folder with its .fvu beside it (here the same lines);
    ' each pair of edits replaces a text of the return.
    Private Function PlaceReturn(name As String, ParamArray edits() As String) As String
        Dim text = IO.File.ReadAllText(IO.Path.Combine(DataFolder, name & ".txt"))
        For i = 0 To edits.Length - 1 Step 2
            text = text.Replace(edits(i), edits(i + 1))
        Next
        Dim path = IO.Path.Combine(folder, name & ".txt")
        IO.File.WriteAllText(path, text)
        IO.File.WriteAllText(IO.Path.ChangeExtension(path, ".fvu"), text)
        Return path
    End Function

    ' Picks the return with Browse and its file dialog, then clicks Verify.
    Private Function Verify(path As String) As String()
        Dim done = Click(main, "btnBrowseTextFile")
        AnswerFileDialog(path)
        WaitUntil(done)
        Return ClickAndWait(main, "btnVerifyFile").ToArray()
    End Function

    ' Verifies and processes a return (with the challan file when given) as a demo run.
    Private Sub Process(path As String, Optional csi As String = "")
        Assert.Equal({"File verified successfully"}, Verify(path))
        OnUI(Sub() main.txtCSIFilePath.Text = csi)
        VelteNo.TPDNF.intDemoCounter = 0
        Assert.Empty(ClickAndWait(main, "btnStartProcessing"))
    End Sub

    Private Function Label(name As String) As String
        Return OnUI(Function() Find(Of Label)(main, name).Text)
    End Function

    ' The texts of one column for the records of one type, in file order.
    Private Shared Function Flags(recordType As String, name As String) As String()
        Return VelteNo.frmMain.dtFile.Select("C2='" & recordType & "'").Select(Function(r) r(name).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub BrowseAndVerifyEnableProcessingAndPickTheDeductor()
        Dim path = PlaceReturn("R26Q")
        OnUI(Sub()
                 VelteNo.TPDNF.dtDeductorMaster.Rows.Add("VELTE TRADERS PVT LTD", "MUMA12345B", "velte01", "secret")
                 main.cboDeductor.Items.Add("VELTE TRADERS PVT LTD")
                 main.cboDeductor.SelectedIndex = -1
             End Sub)
        Try
            Dim done = Click(main, "btnBrowseTextFile")
            AnswerFileDialog(path)
            WaitUntil(done)
            Assert.Equal(path, OnUI(Function() main.txtTextFilePath.Text))
            Assert.True(OnUI(Function() main.btnVerifyFile.Enabled AndAlso Not main.btnStartProcessing.Enabled))
            Assert.Equal({"File verified successfully"}, ClickAndWait(main, "btnVerifyFile").ToArray())
            Assert.True(OnUI(Function() main.btnStartProcessing.Enabled AndAlso main.btnGenerateBulkPANFile.Enabled AndAlso
                                 main.btnUploadPANVerificationFile.Enabled AndAlso main.btnImportPANVerificationFile.Enabled))
            Assert.Equal("VELTE TRADERS PVT LTD", OnUI(Function() main.cboDeductor.Text))
            Assert.Equal("MUMA12345B", OnUI(Function() main.txtTAN.Text))
            ' Cancelling a second Browse keeps the file and its verification.
            done = Click(main, "btnBrowseTextFile")
            AnswerFileDialog(Function(proposed) Nothing)
            WaitUntil(done)
            Assert.Equal(path, OnUI(Function() main.txtTextFilePath.Text))
            Assert.True(OnUI(Function() main.btnStartProcessing.Enabled))
        Finally
            OnUI(Sub()
                     main.cboDeductor.Items.RemoveAt(main.cboDeductor.Items.Count - 1)
                     VelteNo.TPDNF.dtDeductorMaster.Rows.RemoveAt(VelteNo.TPDNF.dtDeductorMaster.Rows.Count - 1)
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub VerifyRefusesCorrectionReturnsAndYearsBefore2013()
        Assert.Equal({"Input File given is of Revised Return. Please Input Text file of Original Return only."},
                     Verify(PlaceReturn("R26Q", "^FH^NS1^R^", "^FH^NS1^C^")))
        Assert.Equal({"Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file"},
                     Verify(PlaceReturn("R26Q", "^202425^202324^", "^201314^201213^")))
        Assert.False(VelteNo.TPDNF.blnValidFile)
        Assert.Equal({"File verified successfully"}, Verify(PlaceReturn("R26Q", "^202425^202324^", "^201415^201314^")))
    End Sub

    <Fact>
    Public Sub ChallanFileTicksShortPaymentAndNoPathIsRefused()
        Dim done = Click(main, "btnBrowseChallanFile")
        AnswerFileDialog(CSIFile)
        WaitUntil(done)
        Assert.Equal(CSIFile, OnUI(Function() main.txtCSIFilePath.Text))
        Assert.True(OnUI(Function() main.chkShortPayment.Checked))
        done = Click(main, "btnBrowseChallanFile")
        AnswerFileDialog(Function(proposed) Nothing)
        WaitUntil(done)
        Assert.Equal(CSIFile, OnUI(Function() main.txtCSIFilePath.Text))
        OnUI(Sub()
                 main.txtCSIFilePath.Text = ""
                 main.chkShortPayment.Checked = False
             End Sub)
        Assert.Equal({"Challan File Path Not Given"}, ClickAndWait(main, "chkShortPayment").ToArray())
        Assert.False(OnUI(Function() main.chkShortPayment.Checked))
    End Sub

    ' Six deductees: a company and an individual paid at the table rate (2% u/s 194C, 10% u/s
    ' 194J), one at 5% u/s 194J, an inoperative PAN, a PAN in neither master and PANNOTAVBL (the last
    ' three at the flat 20%, the last one deducted at 20%). The second challan is in the CSI file
    ' with 8,000 instead of 8,400. Filed on 10/02/2024, ten days after the due date 31/01/2024.
    <Fact>
    Public Sub StartProcessFlagsTheDefaultsOf26Q()
        Process(PlaceReturn("R26Q"), CSIFile)
        Assert.Equal({"5", "2", "1"}, {Label("lblPANCount"), Label("lblInvalidPANCount"), Label("lblNOPAN")})
        Assert.Equal({"6", "3"}, {Label("lblSDCount"), Label("lblInvalidSDCount")})
        Assert.Equal({"6", "5"}, {Label("lblLPCount"), Label("lblInvalidLPCount")})
        Assert.Equal({"2", "1"}, {Label("lblShortPaymentCount"), Label("lblInvalidShortPaymentCount")})
        Assert.Equal({"1", "1"}, {Label("lblLRCount"), Label("lblInvalidLRCount")})
        Assert.Equal({"", "", "", "", "", "1"}, Flags("DD", "C61"))
        Assert.Equal({"", "", "", "1", "1", ""}, Flags("DD", "C62"))
        Assert.Equal({"", "", "", "1", "", ""}, Flags("DD", "C86"))
        Assert.Equal({"", "", "10", "20", "20", ""}, Flags("DD", "C65"))
        Assert.Equal({"", "1"}, Flags("CD", "C63"))
        Assert.Equal(2000, VelteNo.TPDNF.dblTotal234EFees)
        Assert.True(OnUI(Function() main.btnViewReport.Enabled))
        Assert.Equal(1, VelteNo.TPDNF.intDemoCounter)
    End Sub

    <Fact>
    Public Sub StopEndsTheRun()
        Assert.Equal({"File verified successfully"}, Verify(PlaceReturn("R26Q")))
        VelteNo.TPDNF.intDemoCounter = 0
        Dim done = Click(main, "btnStartProcessing")
        Click(main, "btnStopProcessing")
        WaitUntil(done)
        Assert.True(VelteNo.TPDNF.blnStop)
        ' The run ended in the first deductee record, before its short deduction, and is not counted.
        Assert.Equal({"1", "0"}, {Label("lblPANCount"), Label("lblSDCount")})
        Assert.Equal(0, VelteNo.TPDNF.intDemoCounter)
    End Sub

    ' Late deduction is 1% a month from the month of payment to the month of deduction, late
    ' deposit 1.5% a month from the month of deduction to the month of the challan, due on the 7th of
    ' the next month; both count across a year end. Each row's interest is its own.
    <Fact>
    Public Sub LateDeductionAndDepositInterestCountAcrossTheYearEnd()
        Process(PlaceReturn("R26Q"))
        Assert.Equal({"", "1", "1", "1", "1", "1"}, Flags("DD", "C66"))
        Assert.Equal({"", "2", "0", "0", "0", "0"}, Flags("DD", "C67"))
        Assert.Equal({"", "0", "3", "2", "2", "2"}, Flags("DD", "C68"))
        Assert.Equal({"", "100", "0", "0", "0", "0"}, Flags("DD", "C69"))
        Assert.Equal({"", "0", "225", "12", "30", "60"}, Flags("DD", "C70"))
        Assert.Equal({"", "07/11/2023", "07/12/2023", "07/01/2024", "07/01/2024", "07/01/2024"}, Flags("DD", "C72"))
        ' Tax collected at source (27EQ) and deposited late pays 1% a month.
        Process(PlaceReturn("R26Q", "^26Q^", "^27EQ^"))
        Assert.Equal({"", "0", "150", "8", "20", "40"}, Flags("DD", "C70"))
    End Sub

    ' 8,000 deducted on 29/02/2024 and deposited on 10/04/2024: February to April is 3 months, or 2
    ' when the box leaves out the month of a deduction on the last day of a month.
    <Fact>
    Public Sub DoNotConsiderBoxLeavesOutTheMonthOfAMonthEndDeduction()
        Dim path = PlaceReturn("R24Q")
        Process(path)
        Assert.Equal({"0", "3", ""}, Flags("DD", "C68"))
        Assert.Equal({"0", "360", ""}, Flags("DD", "C70"))
        OnUI(Sub() main.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = True)
        Try
            Process(path)
            Assert.Equal({"0", "2", ""}, Flags("DD", "C68"))
            Assert.Equal({"0", "240", ""}, Flags("DD", "C70"))
        Finally
            OnUI(Sub() main.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = False)
        End Try
        ' March's deduction deposited in May, after its due date 30 April: April and May.
        Process(PlaceReturn("R24Q", "^10042024^", "^15052024^"))
        Assert.Equal({"0", "4", "2"}, Flags("DD", "C68"))
    End Sub

    ' The 24Q for Q4 (due 31/05/2024, filed 20/05/2024) after the late 26Q: no fee is left over.
    ' Its salary records are recomputed: 10,00,000 under section 115BAC is 60,000 tax and 2,400
    ' cess against 50,000 deducted; 6,00,000 under the old slabs is 33,800 in all, fully deducted;
    ' the inoperative PAN and the PAN in neither master pay at least 20% of income.
    <Fact>
    Public Sub ASecondFileCarriesNothingOverAndItsSalariesAreRecomputed()
        Process(PlaceReturn("R26Q"), CSIFile)
        Process(PlaceReturn("R24Q"), CSIFile)
        Assert.Equal({"1", "0"}, {Label("lblLRCount"), Label("lblInvalidLRCount")})
        Assert.Equal(0, VelteNo.TPDNF.dblTotal234EFees)
        Assert.Equal("", VelteNo.TPDNF.str234ENote)
        Assert.Equal({"7", "3", "0"}, {Label("lblPANCount"), Label("lblInvalidPANCount"), Label("lblNOPAN")})
        Assert.Equal({"4", "3"}, {Label("lblSDCount"), Label("lblInvalidSDCount")})
        Assert.Equal({"3", "2"}, {Label("lblLPCount"), Label("lblInvalidLPCount")})
        Assert.Equal({"2", "0"}, {Label("lblShortPaymentCount"), Label("lblInvalidShortPaymentCount")})
        ' Paid 28/12/2023 and deducted 05/01/2024: December and January at 1%; March's due date is 30 April.
        Assert.Equal({"2", "0", ""}, Flags("DD", "C67"))
        Assert.Equal({"60", "0", ""}, Flags("DD", "C69"))
        Assert.Equal({"", "", "1"}, Flags("DD", "C86"))
        Assert.Equal({"1", "", "1", "1"}, Flags("SD", "C64"))
        Assert.Equal({"62400", "Y", "140000", "80000"}, Flags("SD", "C79"))
        Assert.Equal({"12400", "", "138000", "80000"}, Flags("SD", "C81"))
        Assert.Equal({"", "", "1", "1"}, Flags("SD", "C62"))
        Assert.Equal({"", "", "1", ""}, Flags("SD", "C86"))
        ' Nor does the late fee report keep the first file's fee.
        Assert.Empty(ClickAndWait(main, "btnViewReport"))
        Dim report = WaitForForm(Of VelteNo.frmReport)()
        Assert.Equal("", OnUI(Function() report.sprFees_Sheet1.Cells(0, 6).Text))
        OnUI(Sub() report.Close())
    End Sub

    ' Masters saved without their table read as empty masters: no PAN of the return is verified.
    <Fact>
    Public Sub MastersWithoutTheirTableReadAsEmpty()
        For Each name In {"PANMAster.xml", "InvalidPANMaster.xml"}
            IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, name), "<NewDataSet />")
        Next
        Process(PlaceReturn("R26Q"))
        Assert.Equal({"5", "5", "1"}, {Label("lblPANCount"), Label("lblInvalidPANCount"), Label("lblNOPAN")})
        Assert.Equal({"1", "1", "1", "1", "1", ""}, Flags("DD", "C62"))
    End Sub

    ' Under section 115BAC the rebate of FY 2022-23 is 12,500 up to 5,00,000: 6,00,000 is 22,500 tax
    ' and 900 cess.
    <Fact>
    Public Sub SalaryRebateFollowsTheYear()
        Process(PlaceReturn("R24Q", "^202425^202324^Q4^", "^202324^202223^Q4^", "^600000.00^^^^0.00^^33800.00^", "^600000.00^^^^0.00^^0.00^"))
        Assert.Equal({"117000", "23400", "140000", "80000"}, Flags("SD", "C79"))
    End Sub

    ' The fee u/s 234E is 200 a day after the due date, up to the tax deducted (17,400 here).
    <Fact>
    Public Sub LateFeeIs200ADayUpToTheTaxDeducted()
        Process(PlaceReturn("R26Q", "^10022024^", "^31012024^"))
        Assert.Equal({"1", "0"}, {Label("lblLRCount"), Label("lblInvalidLRCount")})
        Assert.Equal(0, VelteNo.TPDNF.dblTotal234EFees)
        Process(PlaceReturn("R26Q", "^10022024^", "^10022025^"))
        Assert.Equal(17400, VelteNo.TPDNF.dblTotal234EFees)
        Assert.Equal("200 * 376( Max. upto Total TDS Deducted)", VelteNo.TPDNF.str234ENote)
    End Sub
End Class
