' Builds a CSV of PANs to send for bulk verification from a TDS text return, and merges the
' verification results back into two local XML masters. Generation loads PANMAster.xml into the
' shared dsPANMaster/dtPANMaster and parses the return with LoadTextFile. It checks the FH and BH
' header records, then walks the PAN-bearing records, skipping PANs the master already holds as
' valid and collecting the rest through CheckPan into InvalidPANList, which becomes the CSV.
' Import reads a result CSV through LoadPANVerificationResultFile and moves each PAN into
' PANMAster.xml or InvalidPANMaster.xml by its status. blnStop is shared with form closing, which
' sets it so running loops exit and then shuts the browser driver.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.DevTools


Imports OpenQA.Selenium.Firefox

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub lnkIESettingForCaptcha_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIESettingForCaptcha.LinkClicked
        Try
            ' IESettingForCaptcha shows its own error and passes it on, so the success message
            ' shows only when the setting was made.
            IESettingForCaptcha()
            MessageBox.Show("Setting Done Successfully")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Errors from either driver call are ignored, so the form still closes when no browser session
    ''' is open.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The generation loops poll this flag, so setting it before shutting the driver stops
            ' them at their next check.
            blnStop = True
            driver.DisposeForDriverAsync()
            driver.QuitForDriver()
        Catch
        End Try
    End Sub

    Private Sub btnGenerateBulkPANFile_Click(sender As Object, e As EventArgs) Handles btnGenerateBulkPANFile.Click
        Try

            ' Any master and table left from an earlier run are released before the master is read
            ' again from disk.
            If Not dsPANMaster Is Nothing Then
                dsPANMaster.Dispose()
            End If
            txtStatus.Text = ""
            If Not dtPANMaster Is Nothing Then
                dtPANMaster.Dispose()
            End If
            ' The list starts with the literal "PAN", so it becomes the header row of the CSV that
            ' is written later.
            InvalidPANList = New List(Of String)
            InvalidPANList.Add("PAN")
            ' Each generated list counts once (below, beside UpdateCounter); a demo licence stops
            ' once it has reached exactly 5.
            If LicenseType = License_Type.DEMO_ACTIVE AndAlso intDemoPanFileGenerationCounter = 5 Then
                MsgBox("Your 5 Attempt of File Generation in demo version is completed. Please contact Sample Software Solutions Ltd, 0000-0000000", MsgBoxStyle.Information)
                Return
            End If
            ' Dir returns an empty string when the file is absent, and in that case the master is
            ' created fresh.
            If Dir(Application.StartupPath & "\PANMAster.xml", FileAttribute.Normal) <> "" Then
                Dim strFileName As String = Application.StartupPath & "\PANMAster.xml"
                dsPANMaster = New DataSet
                dtPANMaster = New DataTable
                dsPANMaster.ReadXml(strFileName)
                ' The table is looked up by name, and if the XML holds no such table the master is
                ' created instead.
                dtPANMaster = dsPANMaster.Tables("PANMAster")
                If IsNothing(dtPANMaster) Then CreateValidPANMaster()
                ' Older master files may lack these columns, and the Select filters below test
                ' Status, so any missing column is added here.
                Dim dc As New DataColumn("Status")
                If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("Status") Then
                    dtPANMaster.Columns.Add(dc)
                End If
                dc = New DataColumn("VerificationDate")
                If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("VerificationDate") Then
                    dtPANMaster.Columns.Add(dc)
                End If

            Else
                CreateValidPANMaster()
            End If

            Me.Cursor = Cursors.WaitCursor


            ' The flag is cleared for this run, and the stop button becomes usable while the loops
            ' below check the flag.
            blnStop = False
            btnStopProcessing.Enabled = True
            If txtTextFilePath.Text = "" Then
                MsgBox("Please Provide the Text File Path ", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim objExcel As New SystemTPTD



            ' All count labels go back to zero and the invalid counts go back to the neutral
            ' colour before a new file is read.
            lblPANCount.Text = "0"
            lblInvalidPANCount.Text = "0"
            lblInvalidPANCount.ForeColor = Color.Indigo

            lblShortPaymentCount.Text = "0"
            lblInvalidShortPaymentCount.Text = "0"
            lblInvalidShortPaymentCount.ForeColor = Color.Indigo

            lblSDCount.Text = "0"
            lblInvalidSDCount.Text = "0"
            lblInvalidSDCount.ForeColor = Color.Indigo

            lblLPCount.Text = "0"
            lblInvalidLPCount.Text = "0"
            lblInvalidLPCount.ForeColor = Color.Indigo

            lblLRCount.Text = "0"
            lblInvalidLRCount.Text = "0"
            lblInvalidLRCount.ForeColor = Color.Indigo

            lblNOPAN.Text = "0"

            If Not dtFile Is Nothing Then dtFile.Dispose()
            dtFile = New DataTable
            ' LoadTextFile returns rows whose column C2 holds the record type (FH, BH, DD, SD),
            ' and the header and detail records are found by filtering on it.
            dtFile = LoadTextFile(txtTextFilePath.Text)
            If dtFile Is Nothing Then
                MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf dtFile.Rows.Count = 0 Then
                MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            strFY = ""
            strForm = ""

            strFileCreationDate = ""
            strDeductorName = ""
            strQuarter = ""
            strFileTAN = ""
            strDeductorType = ""
            strReturnDueDate = ""
            Dim strFileType As String = ""
            ' The FH record's C5 is taken as eight digits in day, month, year order and is rebuilt
            ' with slashes: characters 1–2, then 3–4, then the rest.
            If Val(dtFile.Select("C2='FH'").Length) > 0 Then
                strFileCreationDate = dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(0, 2) & "/" &
                dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(4)
                strFileType = dtFile.Select("C2='FH'")(0)("C4").ToString
            Else
                MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' A file type of "C" in FH column C4 is refused, so only original returns go further.
            If strFileType = "C" Then
                MsgBox("Input File given is of Revised Return. Please Input Text file of Original Return only.", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            dblTotalTDSDeducted = 0


            If blnStop Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Without a BH record there is no TAN, year, form or quarter, so the file is refused.
            If Val(dtFile.Select("C2='BH'").Length) = 0 Then
                MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                strFileTAN = dtFile.Select("C2='BH'")(0)("C13")
                ' C17's first four characters are the start year, and the year string is built
                ' from it. Because + binds tighter than &, "2019…" gives "2019" & "-" & 2020,
                ' which is "2019-2020".
                strFY = dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4) & "-" & Val(dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4)) + 1
                strForm = dtFile.Select("C2='BH'")(0)("C5")
                strDeductorName = dtFile.Select("C2='BH'")(0)("C19")
                strQuarter = dtFile.Select("C2='BH'")(0)("C18")
                strDeductorType = dtFile.Select("C2='BH'")(0)("C32")
                Dim strDueDate As String = dtFile.Select("C2='BH'")(0)("C26")

                ' The check compares text, not numbers. It still orders correctly because every
                ' value has the same "yyyy-yyyy" shape: "2012-2013" sorts below "2013-2014" and is
                ' refused.
                If strFY = "" Or strFY < "2013-2014" Then
                    MsgBox("Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file", MsgBoxStyle.Information)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Only the two full licence types are held to LicenseFY, using the same text
                ' comparison, and the About form is opened so the licence can be looked at.
                If (LicenseType = License_Type.LICVersionMultiUser Or LicenseType = License_Type.LICVersionSingleUser) AndAlso strFY > LicenseFY Then
                    MsgBox("Input File given is of Financial Year greater than your License Financial Year", MsgBoxStyle.Information)
                    Me.Cursor = Cursors.Default
                    frmAbout.Show()
                    frmAbout.BringToFront()
                    Exit Sub
                End If

            End If
            lblStatus.Text = "Please Wait ...Generate Bulk PAN Verification file is in progress.."
            Application.DoEvents()


            ' Every Exit Sub after this point leaves the cursor to the Finally block, which resets
            ' it on every path.
            If blnStop Then
                Exit Sub
            End If
            ' The loop runs when either record type is present; SD records are walked only for
            ' form 24Q quarter Q4 further down.
            If Val(dtFile.Select("C2='DD'").Length) > 0 Or Val(dtFile.Select("C2='SD'").Length) > 0 Then


                Dim i As Long
                ' PANs of DD records come from column C10, and a DBNull value becomes an empty
                ' string.
                For i = 0 To Val(dtFile.Select("C2='DD'").Length) - 1

                    If blnStop Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    '------------Code for Pan Updation as no record at TRACES-------------------------
                    Dim strPAN As String = IIf(IsDBNull(dtFile.Select("C2='DD'")(i)("C10")), "", dtFile.Select("C2='DD'")(i)("C10"))


                    ' VB's And binds tighter than Or, so this reads as (valid-or-ACTIVE And
                    ' recheck off) Or (valid And recheck on). With recheck on, a PAN stored as
                    ' ACTIVE is checked again; PANs stored as VALID or VALID AND OPERATIVE are
                    ' always skipped.
                    If Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = False _
                        Or Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = True Then
                        '---No Need to Recheck Pan has already been checked valid.---
                    ElseIf strPAN <> "PANAPPLIED" And strPAN <> "PANINVALID" And strPAN <> "PANNOTAVBL" Then


                        ' VB's And evaluates both operands, so CheckPan runs here whether or not
                        ' the box is checked. A PAN joins the output list only when the box is
                        ' checked and CheckPan returns True; the list never holds the same PAN
                        ' twice.
                        If chkPANVerification.Checked = True And CheckPan(strPAN) Then

                            If Not InvalidPANList.Contains(Trim(strPAN)) Then
                                InvalidPANList.Add(strPAN)
                            End If

                        Else
                            CheckPan(strPAN)
                        End If
                    End If


                    If blnStop Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                If blnStop Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If strForm = "24Q" And strQuarter = "Q4" Then
                    For i = 0 To Val(dtFile.Select("C2='SD'").Length) - 1

                        If blnStop Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        ' Shows progress as position over total; for example, the third of ten SD
                        ' records shows "3 / 10".
                        lblStatus.Text = "Please wait : Processing Salary Annexure Short Deduction Record  " & i + 1 & " / " & (Val(dtFile.Select("C2='SD'").Length)).ToString
                        If chkShortDeduction.Checked = True Then


                            ' The SD count grows only while short-deduction processing is switched
                            ' on.
                            lblSDCount.Text = Val(lblSDCount.Text) + 1
                        End If
                        ' PANs of SD records come from column C7, and the same skip rule and list
                        ' rule as for DD records apply.
                        Dim strPAN As String = IIf(IsDBNull(dtFile.Select("C2='SD'")(i)("C7")), "", dtFile.Select("C2='SD'")(i)("C7"))
                        If Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = False _
                        Or Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = True Then
                            '---No Need to Recheck Pan has already been checked valid.---
                        ElseIf strPAN <> "PANAPPLIED" And strPAN <> "PANINVALID" And strPAN <> "PANNOTAVBL" Then

                            If chkPANVerification.Checked = True And CheckPan(strPAN) Then
                                If Not InvalidPANList.Contains(strPAN) Then
                                    InvalidPANList.Add(strPAN)
                                End If

                            Else
                                CheckPan(strPAN)
                            End If
                        End If
                    Next
                End If

            End If

            lblStatus.Text = "Please Wait ...Iinvalid PAN Collected for Generate Bulk PAN Verification file.."
            Application.DoEvents()


            ' The attempt is counted before the save dialog opens, so cancelling the dialog still
            ' uses one of the five demo attempts.
            UpdateCounter()
            intDemoPanFileGenerationCounter += 1

            Dim saveFileDialog1 = New SaveFileDialog
            saveFileDialog1.Filter = "Microsoft Excel Files (*.csv)|*.csv"
            saveFileDialog1.FilterIndex = 1


            ' The default file name is "BulkPan" followed by a fourteen-digit ddMMyyyyHHmmss
            ' timestamp, so each run suggests a different name.
            saveFileDialog1.FileName = "BulkPan" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".csv"


            If saveFileDialog1.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If

            Dim strWebTXTFileName As String = saveFileDialog1.FileName

            ' Writes one PAN per line under the "PAN" header and replaces any file already at that
            ' path; Encoding.UTF8 writes a byte-order mark first.
            File.WriteAllLines(strWebTXTFileName, InvalidPANList, Encoding.UTF8)
            lblStatus.Text = "Bulk PAN Verification file generated at " & strWebTXTFileName
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure in the steps above ends here, and no CSV is written.
            lblStatus.Text = "Bulk PAN Verification file generation incomplete due to error in processing : " & ex.Message
            MsgBox("Error at ProcessingWithPANVerificationTRACES : " & ex.Message)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The three PAN-file buttons are usable only while verification is ticked and Start is
    ''' enabled. The pair is checked only when this box changes.
    ''' </summary>
    Private Sub chkPANVerification_CheckedChanged(sender As Object, e As EventArgs) Handles chkPANVerification.CheckedChanged
        If chkPANVerification.Checked = True And btnStartProcessing.Enabled = True Then
            btnGenerateBulkPANFile.Enabled = True
            btnUploadPANVerificationFile.Enabled = True
            btnImportPANVerificationFile.Enabled = True
        Else
            btnGenerateBulkPANFile.Enabled = False
            btnUploadPANVerificationFile.Enabled = False
            btnImportPANVerificationFile.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' The results CSV is parsed into a table of PAN, FullName, Status, DateOfAadhaarPANLink and
    ''' Other, and each row is applied to the two masters.
    ''' </summary>
    Private Sub btnImportPANVerificationFile_Click(sender As Object, e As EventArgs) Handles btnImportPANVerificationFile.Click
        Try
            Dim dlg As New OpenFileDialog
            dlg.Filter = "Text File (*.csv)|*.csv"

            dlg.FilterIndex = 0
            If dlg.ShowDialog() = DialogResult.Cancel Then
                dlg.Dispose()
                Exit Sub
            End If
            Dim dtTracesResult As New DataTable

            dtTracesResult = LoadPANVerificationResultFile(dlg.FileName)
            dlg.Dispose()

            ' With no rows, neither master is loaded or written, and the success message still
            ' shows.
            If dtTracesResult.Rows.Count > 0 Then

                Dim strFileName As String
                Dim drR As DataRow
                Dim dr As DataRow
                If Dir(Application.StartupPath & "\PANMAster.xml", FileAttribute.Normal) <> "" Then
                    strFileName = Application.StartupPath & "\PANMAster.xml"
                    dsPANMaster = New DataSet
                    dtPANMaster = New DataTable
                    dsPANMaster.ReadXml(strFileName)
                    dtPANMaster = dsPANMaster.Tables("PANMAster")
                    If IsNothing(dtPANMaster) Then CreateValidPANMaster()
                    Dim dc As New DataColumn("Status")
                    If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("Status") Then
                        dtPANMaster.Columns.Add(dc)
                    End If
                    dc = New DataColumn("VerificationDate")
                    If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("VerificationDate") Then
                        dtPANMaster.Columns.Add(dc)
                    End If

                Else
                    CreateValidPANMaster()
                End If

                ' The invalid master is loaded the same way as the valid one: it is created when
                ' the file or table is missing, and the two columns are added when absent.
                If Dir(Application.StartupPath & "\InvalidPANMaster.xml", FileAttribute.Normal) <> "" Then
                    strFileName = Application.StartupPath & "\InvalidPANMaster.xml"
                    dsInvalidPANMaster = New DataSet
                    dtInvalidPANMaster = New DataTable
                    dsInvalidPANMaster.ReadXml(strFileName)
                    dtInvalidPANMaster = dsInvalidPANMaster.Tables("InvalidPANMaster")
                    If IsNothing(dtInvalidPANMaster) Then CreateInvalidPANMaster()
                    Dim dc As New DataColumn("Status")
                    If Not IsNothing(dtInvalidPANMaster) And Not dtInvalidPANMaster.Columns.Contains("Status") Then
                        dtInvalidPANMaster.Columns.Add(dc)
                    End If
                    dc = New DataColumn("VerificationDate")
                    If Not IsNothing(dtInvalidPANMaster) And Not dtInvalidPANMaster.Columns.Contains("VerificationDate") Then
                        dtInvalidPANMaster.Columns.Add(dc)
                    End If

                Else
                    CreateInvalidPANMaster()
                End If
                ' The lookup below uses the PAN as read from the CSV, while any new row stores it
                ' trimmed and upper-cased.
                For i = 0 To dtTracesResult.Rows.Count - 1
                    drR = dtTracesResult.Rows(i)

                    If Val(dtPANMaster.Select("PAN='" & drR("PAN").ToString & "'").Length) > 0 Then


                        ' An INVALID status, or any status containing INOPERATIVE, removes the PAN
                        ' from the valid master. The row is not added to the invalid master in
                        ' this branch.
                        If drR("Status").ToString.ToUpper = "INVALID" Or drR("Status").ToString.ToUpper.Contains("INOPERATIVE") Then
                            'Remove record from PAN master
                            dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & drR("PAN").ToString & "'")(0))
                        Else
                            ' Other statuses overwrite the stored status in upper case, unless the
                            ' result's status is empty, and stamp today's date as dd-MMM-yyyy.
                            dr = dtPANMaster.Select("PAN='" & drR("PAN").ToString & "'")(0)

                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(drR("Status").ToString) Then
                                dr("Status") = drR("Status").ToString.Trim.ToUpper
                            End If
                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                dr("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")

                            End If
                        End If

                    Else
                        ' A PAN not in the valid master goes there when its status is not invalid.
                        ' Otherwise its existing invalid-master row is updated, or a new
                        ' invalid-master row is added.
                        If Not drR("Status").ToString.ToUpper = "INVALID" And Not drR("Status").ToString.ToUpper.Contains("INOPERATIVE") Then
                            dr = dtPANMaster.NewRow

                            dr("PAN") = Trim(drR("PAN").ToString.ToUpper)
                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(drR("Status").ToString) Then
                                dr("Status") = drR("Status").ToString.Trim.ToUpper
                            End If
                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                dr("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")

                            End If
                            dtPANMaster.Rows.Add((dr))
                        ElseIf Val(dtInvalidPANMaster.Select("PAN='" & drR("PAN").ToString & "'").Length) > 0 Then
                            dr = dtInvalidPANMaster.Select("PAN='" & drR("PAN").ToString & "'")(0)

                            If dtInvalidPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(drR("Status").ToString) Then
                                dr("Status") = drR("Status").ToString.Trim.ToUpper
                            End If
                            If dtInvalidPANMaster.Columns.Contains("VerificationDate") Then
                                dr("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")

                            End If
                        Else
                            dr = dtInvalidPANMaster.NewRow
                            dr("PAN") = Trim(drR("PAN").ToString.ToUpper)
                            If dtInvalidPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(drR("Status").ToString) Then
                                dr("Status") = drR("Status").ToString.Trim.ToUpper
                            End If
                            If dtInvalidPANMaster.Columns.Contains("VerificationDate") Then
                                dr("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")

                            End If
                            dtInvalidPANMaster.Rows.Add((dr))
                        End If

                    End If

                Next
                ' Both files are written only after every row is processed, so an exception
                ' mid-loop leaves both XML files as they were. Table lookup by name falls back to
                ' case-insensitive matching, so "PANMaster" finds the "PANMAster" table. The schema
                ' is written too, so a master without rows still reads back as a table.
                dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath & "\PANMAster.xml", XmlWriteMode.WriteSchema)
                dsInvalidPANMaster.Tables("InvalidPANMaster").WriteXml(Application.StartupPath & "\InvalidPANMaster.xml", XmlWriteMode.WriteSchema)

            End If
            ' The message also shows when the result file yielded no rows.
            MessageBox.Show("PAN Verification Result Imported and Updated Successfully")
        Catch ex As Exception
            MsgBox("Error at btnImportPANVerificationFile_Click : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the result CSV line by line into a five-column table. Each line is split on every
    ''' comma, with no handling of quotes, and only the first five fields are kept. For example,
    ''' "P1,N1,VALID,,E,F" stores P1, N1, VALID, an empty field and E, and drops F; a line with
    ''' fewer fields leaves the remaining columns DBNull.
    ''' </summary>
    Private Function LoadPANVerificationResultFile(ByVal strCsvFile As String) As DataTable
        ' On any runtime error the handler at L1 shows the message and resumes at L0. The function
        ' then returns whatever was assigned to it, which is Nothing if the error came before an
        ' assignment.
        On Error GoTo L1
        Dim dtTRACESResult As New DataTable
        dtTRACESResult.Columns.Add("PAN")
        dtTRACESResult.Columns.Add("FullName")
        dtTRACESResult.Columns.Add("Status")
        dtTRACESResult.Columns.Add("DateOfAadhaarPANLink")
        dtTRACESResult.Columns.Add("Other")


        Dim [strText] As String
        Dim intIndex As Integer = 0
        Dim drSheet As DataRow
        Dim sr As New IO.StreamReader(strCsvFile)
        Do While Not sr.EndOfStream
            [strText] = sr.ReadLine()
            Dim strSplit() As String = Split([strText], ",")
            ' A line with no comma, including a blank line, stops the read. It returns the rows
            ' gathered so far after showing the message.
            If strSplit.Length = 1 Then
                MessageBox.Show("Invalid File. Import proper file")
                sr.Close()
                LoadPANVerificationResultFile = dtTRACESResult
                sr.Dispose()
                Exit Function
            End If
            ' Lines beginning "PAN,FULL" are taken as header rows and skipped, wherever they
            ' appear in the file.
            If Not [strText].StartsWith("PAN,FULL") Then
                drSheet = dtTRACESResult.NewRow()
                For intIndex = 0 To Val(strSplit.Length) - 1
                    ' Only indexes 0–4 exist in the table, so later fields are ignored instead of
                    ' raising an error.
                    If intIndex <= 4 Then
                        drSheet(intIndex) = strSplit(intIndex)
                    End If

                Next

                dtTRACESResult.Rows.Add(drSheet)

            End If

        Loop
        sr.Close()
        LoadPANVerificationResultFile = dtTRACESResult
        sr.Dispose()
L0:
        Exit Function
L1:
        MsgBox("Error at LoadPANVerificationResultFile  " & Err.Description)
        Resume L0
    End Function

    Private Sub chkUseChrome_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseChrome.CheckedChanged

    End Sub

    ''' <summary>
    ''' Disposes the designer-created components only when disposing explicitly, then hands off to
    ''' the base form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
