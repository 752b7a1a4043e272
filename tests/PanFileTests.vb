''' <summary>
''' J12 Create PAN Ver. File and J13 Import PAN Ver. Result on a verified return, with the next
''' Start Process reading the imported statuses.
''' </summary>
Public Class PanFileTests
    Implements IDisposable

    ' The deductee PANs of the test return: two unverified well-formed ones (the first twice), one
    ' stored VALID, one stored ACTIVE, a malformed one and the three placeholders.
    Private Shared ReadOnly DeducteePANs As String() = {"PFTPA1001A", "PFTPB1002B", "PFTPA1001A", "PFTPC1003C", "PFTPD1004D", "PFT1234567", "PANAPPLIED", "PANINVALID", "PANNOTAVBL"}
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "PanFileTests" & Guid.NewGuid().ToString("N"))
    Private ReadOnly validMaster As String = IO.Path.Combine(Application.StartupPath, "PANMAster.xml")
    Private ReadOnly invalidMaster As String = IO.Path.Combine(Application.StartupPath, "InvalidPANMaster.xml")

    ' The option boxes are put back as the program starts with them.
    Public Sub Dispose() Implements IDisposable.Dispose
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Dim main = StartProgram()
        OnUI(Sub()
                 For Each box In {main.chkShortDeduction, main.chkLatePayment, main.chkLateReturnFiling, main.chkPANNotPresent}
                     box.Checked = True
                 Next
                 main.chkRecheckAlreadyVerifiedPAN.Checked = False
             End Sub)
    End Sub

    ' One "^" record: field 1 the line number, field 2 the record type, then (field number, value)
    ' pairs as LoadTextFile numbers them (C1..); the other fields stay empty.
    Private Shared Function Record(no As Integer, type As String, count As Integer, ParamArray values As Object()) As String
        Dim fields(count - 1) As String
        fields(0) = no.ToString()
        fields(1) = type
        For i = 0 To values.Length - 1 Step 2
            fields(CInt(values(i)) - 1) = CStr(values(i + 1))
        Next
        Return String.Join("^", fields)
    End Function

    ' Writes a 26Q Q1 2023-24 return with its .fvu, picks it with Browse, ticks PAN verification
    ' alone and verifies it, which enables the PAN-file buttons.
    Private Function OpenReturn() As VelteNo.frmMain
        Dim main = StartProgram()
        IO.Directory.CreateDirectory(folder)
        Dim lines As New List(Of String) From {
            Record(1, "FH", 18, 4, "R", 5, "15072023", 8, "PFTT12345A"),
            Record(2, "BH", 72, 5, "26Q", 13, "PFTT12345A", 17, "202324", 18, "Q1", 19, "PAN FILE TESTS", 26, "19", 32, "O")}
        For i = 0 To DeducteePANs.Length - 1
            lines.Add(Record(3 + i, "DD", 54, 4, "1", 10, DeducteePANs(i)))
        Next
        Dim txt = IO.Path.Combine(folder, "return.txt")
        IO.File.WriteAllText(txt, String.Join(vbCrLf, lines) & vbCrLf)
        IO.File.WriteAllText(IO.Path.ChangeExtension(txt, ".fvu"), lines(0) & vbCrLf & lines(1) & vbCrLf)
        OnUI(Sub()
                 For Each box In {main.chkShortPayment, main.chkShortDeduction, main.chkLatePayment, main.chkLateReturnFiling, main.chkPANNotPresent, main.chkRecheckAlreadyVerifiedPAN}
                     box.Checked = False
                 Next
                 main.chkPANVerification.Checked = True
             End Sub)
        ClickAndPickFile(main, "btnBrowseTextFile", Function(proposed) txt)
        Assert.Equal({"File verified successfully"}, ClickAndWait(main, "btnVerifyFile"))
        Return main
    End Function

    ' Clicks a button whose handler shows a file dialog, types into the dialog the path made from
    ' the file name it proposes and waits for the handler, answering its message boxes; returns
    ' their texts.
    Private Shared Function ClickAndPickFile(main As Form, button As String, pathFor As Func(Of String, String)) As List(Of String)
        Return ClickAndWait(main, button, fileFor:=pathFor)
    End Function

    ' Create PAN Ver. File, saved in the test folder under the name the dialog proposes.
    Private Function CreatePanFile(main As VelteNo.frmMain) As String
        Dim saved As String = Nothing
        Assert.Empty(ClickAndPickFile(main, "btnGenerateBulkPANFile", Function(proposed)
                                                                             saved = IO.Path.Combine(folder, proposed)
                                                                             Return saved
                                                                         End Function))
        Return saved
    End Function

    ' Start Process; returns the PANs of the deductee rows flagged as PAN errors (C62), marked
    ' when flagged inoperative too (C86).
    Private Shared Function PanErrors(main As VelteNo.frmMain) As String()
        VelteNo.TPDNF.intDemoCounter = 0
        Assert.Empty(ClickAndWait(main, "btnStartProcessing"))
        Return OnUI(Function() VelteNo.frmMain.dtFile.Select("C2='DD' And C62='1'").Select(Function(r) r("C10").ToString() & If(r("C86").ToString() = "1", " inoperative", "")).ToArray())
    End Function

    ' Import PAN Ver. Result of a result file with these lines.
    Private Function ImportResult(main As VelteNo.frmMain, ParamArray lines As String()) As List(Of String)
        Dim result = IO.Path.Combine(folder, "result.csv")
        IO.File.WriteAllLines(result, lines)
        Return ClickAndPickFile(main, "btnImportPANVerificationFile", Function(proposed) result)
    End Function

    ' As on a fresh install.
    Private Sub NoMasters()
        IO.File.Delete(validMaster)
        IO.File.Delete(invalidMaster)
    End Sub

    Private Sub StoreValidPans()
        IO.File.WriteAllText(validMaster, "<NewDataSet><PANMaster><PAN>PFTPC1003C</PAN><Status>VALID</Status></PANMaster><PANMaster><PAN>PFTPD1004D</PAN><Status>ACTIVE</Status></PANMaster></NewDataSet>")
    End Sub

    <Fact>
    Public Sub CreatePanFileListsTheUnverifiedWellFormedPans()
        StoreValidPans()
        Dim main = OpenReturn()
        VelteNo.TPDNF.intDemoCounter = 0
        VelteNo.TPDNF.intDemoPanFileGenerationCounter = 0
        Dim csv = CreatePanFile(main)
        Assert.Matches("^BulkPan\d{14}\.csv$", IO.Path.GetFileName(csv))
        Assert.Equal({"PAN", "PFTPA1001A", "PFTPB1002B"}, IO.File.ReadAllLines(csv))
        Assert.Equal(1, VelteNo.TPDNF.intDemoPanFileGenerationCounter)
    End Sub

    <Fact>
    Public Sub RecheckListsActivePansAgainButNotValidOnes()
        StoreValidPans()
        Dim main = OpenReturn()
        OnUI(Sub() main.chkRecheckAlreadyVerifiedPAN.Checked = True)
        VelteNo.TPDNF.intDemoCounter = 0
        VelteNo.TPDNF.intDemoPanFileGenerationCounter = 0
        Assert.Equal({"PAN", "PFTPA1001A", "PFTPB1002B", "PFTPD1004D"}, IO.File.ReadAllLines(CreatePanFile(main)))
    End Sub

    <Fact>
    Public Sub DemoStopsPanFileGenerationAfterFiveFiles()
        Dim main = OpenReturn()
        VelteNo.TPDNF.intDemoCounter = 0
        VelteNo.TPDNF.intDemoPanFileGenerationCounter = 4
        Assert.True(IO.File.Exists(CreatePanFile(main)))
        Assert.Equal({"Your 5 Attempt of File Generation in demo version is completed. Please contact Sample Software Solutions Ltd, 0000-0000000"}, ClickAndWait(main, "btnGenerateBulkPANFile"))
        VelteNo.TPDNF.intDemoPanFileGenerationCounter = 0
    End Sub

    <Fact>
    Public Sub ImportedResultChangesTheNextProcessingsPanErrors()
        NoMasters()
        Dim main = OpenReturn()
        Assert.Equal({"PFTPA1001A", "PFTPB1002B", "PFTPA1001A", "PFTPC1003C", "PFTPD1004D", "PFT1234567"}, PanErrors(main))
        Assert.Equal({"PAN Verification Result Imported and Updated Successfully"},
                     ImportResult(main, "PAN,FULL NAME,STATUS,DATE OF AADHAAR-PAN LINK,REMARKS", "PFTPA1001A,ASHA A,Valid and Operative,01-01-2023,", "PFTPB1002B,BALU B,Inoperative,,", "PFTPC1003C,CHITRA C,Invalid,,"))
        Dim valid As New DataSet, invalid As New DataSet
        valid.ReadXml(validMaster)
        invalid.ReadXml(invalidMaster)
        Assert.Equal({"PFTPA1001A VALID AND OPERATIVE"}, valid.Tables(0).Select().Select(Function(r) r("PAN") & " " & r("Status")).ToArray())
        Assert.Equal({"PFTPB1002B INOPERATIVE", "PFTPC1003C INVALID"}, invalid.Tables(0).Select().Select(Function(r) r("PAN") & " " & r("Status")).ToArray())
        Assert.Equal({"PFTPB1002B inoperative", "PFTPC1003C", "PFTPD1004D", "PFT1234567"}, PanErrors(main))
    End Sub

    <Fact>
    Public Sub ProcessingReadsTheEmptyInvalidMasterOfAnAllValidResult()
        NoMasters()
        Dim main = OpenReturn()
        Assert.Equal({"PAN Verification Result Imported and Updated Successfully"}, ImportResult(main, "PAN,FULL NAME,STATUS", "PFTPA1001A,ASHA A,Valid"))
        Assert.Equal({"PFTPB1002B", "PFTPC1003C", "PFTPD1004D", "PFT1234567"}, PanErrors(main))
    End Sub

    <Fact>
    Public Sub ImportingALineWithoutACommaSaysInvalidFile()
        NoMasters()
        Dim main = OpenReturn()
        ' As when the bulk PAN file is picked by mistake: its lines hold no comma.
        Dim messages = ImportResult(main, "PAN", "PFTPA1001A")
        Assert.Equal("Invalid File. Import proper file", messages(0))
        Assert.False(IO.File.Exists(validMaster))
    End Sub
End Class
