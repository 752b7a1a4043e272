' Runs one full check of a loaded TDS/TCS statement text file and writes the findings back into
' that file's table. It first validates the license, the TRACES session and the inputs, and loads
' or builds the PAN master cache. It then reads the FH, BH and CD header rows for the dates,
' financial year, form and quarter. After a late-filing check, each DD deductee row goes through
' PAN verification, short deduction and late-payment interest, each CD challan is matched against
' the CSI file, and Q4 24Q files get a salary tax recomputation on their SD rows. Results go into
' flag and amount columns of dtFile and into counters on the form labels, and the PAN master is
' saved back to XML. Portal checks go through either the Chrome driver or WebBrowser1. A run ends
' early after 80 portal queries so the user can log in again.
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports mshtml
Imports SHDocVw


Imports Newtonsoft.Json


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is returned. The results stay in form-level fields (dtFile, dtPANMaster,
    ''' dsPANMaster, strFY, strForm, strQuarter, dblTotal234EFees, str234ENote and the label
    ''' counters), which keep their values after this method ends.
    ''' </summary>
    Private Sub ProcessingWithPANVerificationTRACES()
        ' Any runtime error jumps to L4. L4 reports the error and resumes at L3, so the final save
        ' of the PAN master is skipped, but View Report is still enabled over whatever flags were
        ' written before the error.
        On Error GoTo L4
        ' The list is rebuilt on every run. A PAN that fails once in this run is not sent to the
        ' portal again for later rows. A PAN that failed in an earlier run is queried again.
        InvalidPANList = New List(Of String)
        Dim blnFound As Boolean
        Dim row As System.Data.DataRow
        ' In demo mode the run is refused when intDemoCounter equals 10. UpdateCounter is called
        ' only when processing reaches its successful end.
        If LicenseType = License_Type.DEMO_ACTIVE Then
            If intDemoCounter = 10 Then
                MsgBox("Your 10 Attempt of File Processing in demo version is completed. Please contact Northwind Tax Tools, 000-0000000", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Dim strUserID As String
        Dim strPassword As String
        Dim i As Long
        Dim PANFoundInMAsterCount As Integer = 0
        Dim PANStatus As String = ""


        strUserID = txtLoginID.Text
        strPassword = txtPassword.Text

        ' Session and credential checks apply only when PAN verification is ticked. With it off,
        ' PANs are judged only by the master cache and CheckPan, and no browser is needed.
        If chkPANVerification.Checked = True Then

            ' The Chrome option uses the form-level driver and the other option uses WebBrowser1.
            ' The choice made here must match the branch taken inside the loops, which test
            ' chkUseChrome again for each PAN.
            If chkUseChrome.Checked = True Then
                If IsNothing(driver) Then
                    MsgBox("First Login to TRACES by entering captch code and press 'Go' button. Then minimize the window and then press this button for PAN Verification Or Uncheck PAN Verification Option")
                    Exit Sub
                ElseIf driver.Url() = "" Then
                    MsgBox("Please Login with Captcha by Clicking 'Login to Traces' button, then click on 'PAN Verification Button'")
                    Exit Sub
                End If
            Else
                If IsNothing(WebBrowser1) Then
                    MsgBox("First Login to TRACES by entering captch code and press 'Go' button. Then minimize the window and then press this button for PAN Verification Or Uncheck PAN Verification Option")
                    Exit Sub
                End If
            End If

            ' The ID, password and TAN are needed later. On the WebBrowser1 path they refill the
            ' login form after the 80-query logout, so a missing value is refused up front.
            If strUserID = "" Or strPassword = "" Or txtTAN.Text = "" Then
                MsgBox("You are not register user on www.tdscpc.gov.in with your TAN. Make sure you have given TAN, TRACES Login ID and Password correctly. If you are register then provide LoginID and Password on Main Index", MsgBoxStyle.Information)
                Exit Sub
            End If

        End If

        ' The master cache is read from PANMAster.xml beside the executable. If the file has no
        ' PANMAster table, or the file is absent, CreateValidPANMaster is called instead.
        If Dir(Application.StartupPath & "\PANMAster.xml", FileAttribute.Normal) <> "" Then
            Dim xmlPath As String = Application.StartupPath + "\PANMAster.xml"
            dsPANMaster = New DataSet
            dtPANMaster = New DataTable
            dsPANMaster.ReadXml(xmlPath)
            dtPANMaster = dsPANMaster.Tables("PANMAster")
            If IsNothing(dtPANMaster) Then CreateValidPANMaster()
            ' Masters saved without Status or VerificationDate columns get them added here. The
            ' cache filters below test Status, and the update code writes VerificationDate only
            ' when the column exists.
            Dim ColStatus As New DataColumn("Status")
            If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("Status") Then
                dtPANMaster.Columns.Add(ColStatus)
            End If
            ColStatus = New DataColumn("VerificationDate")
            If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("VerificationDate") Then
                dtPANMaster.Columns.Add(ColStatus)
            End If

        Else
            CreateValidPANMaster()
        End If

        ' blnStop is cleared for this run and polled at each stage boundary and inside every loop.
        ' The Application.DoEvents calls in the loops let a Stop click be handled between records,
        ' not in the middle of a portal query.
        Me.Cursor = Cursors.WaitCursor
        blnStop = False
        btnStopProcessing.Enabled = True

        ' From here on each refusal puts the cursor back to the default, because the wait cursor
        ' has already been set.
        If txtTextFilePath.Text = "" Then
            MsgBox("Please Provide the Text File Path ", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' The CSI challan file is required only when the short-payment check is ticked. It is
        ' passed unchanged to CheckChallan for every CD row.
        If chkShortPayment.Checked = True And txtCSIFilePath.Text = "" Then
            MsgBox("Please provide the Challan File (CSI) Path as you have opted for Short Payment Report due to mismath of challan", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' One SystemTPTD instance is created per run and reused for every challan check in the
        ' short-payment loop.
        Dim stp As New SystemTPTD


        ' All counters are reset to zero and their invalid counterparts to indigo. Each one turns
        ' red only when at least one problem is found in this run.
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


        ' The previous run's table is disposed and replaced with whatever LoadTextFile returns. A
        ' Nothing or zero-row result ends the run before any header is read.
        If Not IsNothing(dtFile) Then
            dtFile.Dispose()
        End If

        dtFile = New DataTable
        dtFile = LoadTextFile(txtTextFilePath.Text)

        If IsNothing(dtFile) Then
            MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub

        ElseIf dtFile.Rows.Count() = 0 Then
            MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        ' The header values are form-level fields. They are cleared so that values from a
        ' previously processed file cannot carry over into this run.
        strFY = ""
        strForm = ""
        strFileCreationDate = ""
        strDeductorName = ""
        strQuarter = ""
        strFileTAN = ""

        strDeductorType = ""
        strReturnDueDate = ""
        Dim strRevisedStatementStatus As String = ""
        ' The FH row's C5 holds the creation date as digits, which are split into day, month and
        ' rest. For example "05082024" becomes "05/08/2024". C4 holds the statement status, and
        ' the value "C" is refused as a revised return.
        If Val(dtFile.Select("C2='FH'").Length) > 0 Then

            strFileCreationDate = dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(4)
            strRevisedStatementStatus = dtFile.Select("C2='FH'")(0)("C4").ToString()
        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        If strRevisedStatementStatus = "C" Then
            MsgBox("Input File given is of Revised Return. Please Input Text file of Original Return only.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim strLowerDeductionCertNo As String
        dblTotalTDSDeducted = 0


        ' This is the first stop check, placed before the BH header is parsed and before any
        ' portal work starts.
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub

        End If
        ' The BH row supplies the TAN (C13), form (C5), quarter (C18), deductor name (C19),
        ' deductor type (C32) and the value passed as strLowerDeductionCertNo (C26). The financial
        ' year is built from the first four characters of C17 plus one, so a value starting "2019"
        ' gives "2019-2020".
        If Val(dtFile.Select("C2='BH'").Length) > 0 Then
            strFileTAN = dtFile.Select("C2='BH'")(0)("C13")
            strFY = dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4) & "-" & Val(dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4)) + 1

            strForm = dtFile.Select("C2='BH'")(0)("C5")

            strDeductorName = dtFile.Select("C2='BH'")(0)("C19")
            strQuarter = dtFile.Select("C2='BH'")(0)("C18")
            strDeductorType = dtFile.Select("C2='BH'")(0)("C32")

            strLowerDeductionCertNo = dtFile.Select("C2='BH'")(0)("C26")

            ' The total TDS is the sum of C29 over every CD row, with blanks counting as 0 through
            ' Val. It later caps the late-filing fee.
            For i = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                dblTotalTDSDeducted = dblTotalTDSDeducted + Val(dtFile.Select("C2='CD'")(i)("C29"))

            Next

        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Financial years are compared as strings. This works because they are fixed-width
        ' "yyyy-yyyy" text, so "2012-2013" sorts below "2013-2014" and is refused.
        If strFY = "" Or strFY < "2013-2014" Then
            MsgBox("Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' For licensed versions the file's year must not sort above LicenseFY in the same string
        ' order. Otherwise the About form is shown so the license can be checked.
        If LicenseType = License_Type.LICVersionMultiUser Or LicenseType = License_Type.LICVersionSingleUser Then
            If strFY > LicenseFY Then
                MsgBox("Input File given is of Financial Year greater than your License Financial Year", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                frmAbout.Show()
                frmAbout.BringToFront()
                Exit Sub
            End If
        End If

        ' The due date comes from GetReturnDueDate and is parsed with CDate in the late-filing
        ' check. Both it and the creation date therefore depend on the current culture reading
        ' "dd/MM/yyyy" as day first.
        strReturnDueDate = GetReturnDueDate(strFY, strQuarter, strDeductorType, strLowerDeductionCertNo, strForm)


        On Error GoTo L4
        dblTotal234EFees = 0
        str234ENote = ""
        ' Late filing is judged once per file, so its counter can only reach 1. For example, a due
        ' date of 31/07/2024 and a creation date of 05/08/2024 give 5 days and a fee of 200 × 5 =
        ' 1000. With a total TDS of only 600, the fee is cut to 600.
        If chkLateReturnFiling.Checked = True Then
            lblStatus.Text = "Please wait : Processing Late Return Filing Status"
            lblLRCount.Text = Val(lblLRCount.Text) + 1
            If CDate(strFileCreationDate) > CDate(strReturnDueDate) Then
                'Late Return Filing
                lblInvalidLRCount.Text = Val(lblInvalidLRCount.Text) + 1
                lblInvalidLRCount.ForeColor = Color.Red
                dblTotal234EFees = 200 * Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate)))

                If dblTotal234EFees > dblTotalTDSDeducted Then
                    dblTotal234EFees = dblTotalTDSDeducted

                End If

                str234ENote = "200 " + "* " & Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate))) & "( Max. upto Total TDS Deducted)"

            End If
        End If
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' All per-record work sits inside this check. The SD salary section is also nested here,
        ' and a file with only SD rows runs the DD loop zero times.
        If Val(dtFile.Select("C2='DD'").Length) > 0 Or Val(dtFile.Select("C2='SD'").Length) > 0 Then

            ' Every access re-runs dtFile.Select("C2='DD'") and indexes it by i, so i must always
            ' land on the same row. This holds because the loop only writes flag and result
            ' columns and never changes C2.
            For i = 0 To Val(dtFile.Select("C2='DD'").Length) - 1
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                blnFound = False
                ' A DBNull PAN becomes an empty string. Placeholder values are counted as no-PAN
                ' only when that option is ticked, and every other value is counted as a PAN check
                ' only when verification is ticked.
                Dim strPAN As String = IIf(IsDBNull(dtFile.Select("C2='DD'")(i)("C10")) = True, "", dtFile.Select("C2='DD'")(i)("C10"))
                If chkPANVerification.Checked = True Then
                    lblStatus.Text = "Please wait : Processing PAN Verification for PAN :" + strPAN + "(Deductee Record No. " & (i + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString

                End If
                Application.DoEvents()
                If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then

                    If chkPANNotPresent.Checked = True Then
                        lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                    End If
                ElseIf chkPANVerification.Checked = True Then
                    lblPANCount.Text = Val(lblPANCount.Text) + 1
                End If


                ' With recheck off, a PAN cached as VALID, ACTIVE or VALID AND OPERATIVE is accepted
                ' without a portal query; with recheck on, ACTIVE is left out, so those PANs are
                ' queried again. PANStatus is cleared so the master update at the end of the loop
                ' body is skipped.
                If Val(dtPANMaster.Select("PAN='" & strPAN & "'" & " And (Status = 'VALID' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = False Or Val(dtPANMaster.Select("PAN='" & strPAN & "'" & " And (Status = 'VALID' Or Status ='VALID AND OPERATIVE')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = True Then

                    blnFound = True
                    PANStatus = ""
                ElseIf strPAN <> "PANAPPLIED" And strPAN <> "PANINVALID" And strPAN <> "PANNOTAVBL" Then

                    ' The portal is queried only when verification is on and CheckPan accepts the
                    ' PAN. Otherwise the Else branch lets CheckPan alone set blnFound, and no
                    ' portal status is produced.
                    If chkPANVerification.Checked = True And CheckPan(strPAN) = True Then

                        ' On the Chrome path each query increments the per-run counter and clears
                        ' PANStatus, so the status read afterwards belongs to this PAN only. A PAN
                        ' already in InvalidPANList gets no query and keeps blnFound False.
                        If chkUseChrome.Checked = True And Not InvalidPANList.Contains(Trim(strPAN)) Then
                            PANFoundInMAsterCount = PANFoundInMAsterCount + 1
                            PANStatus = ""
                            driver.Navigate("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")

                            blnFound = VerifyPANByChrome(Trim(strPAN), strForm, PANStatus)
                            ' The 80th query of a run stops it. This PAN's result is applied to
                            ' the master by the same rules as the normal update, the XML is saved,
                            ' the session is logged out and a new Chrome login is started. The
                            ' rest of the file is left unprocessed, and on the next run PANs
                            ' cached as valid are not queried again.
                            If PANFoundInMAsterCount = 80 Then
                                PANFoundInMAsterCount = 0
                                MsgBox("80 PAN Verification Completed for Single Login Session. For further remaining PAN Verification Again Login with Captcha and Click on Start Processing", MsgBoxStyle.Information)
                                If blnFound = True Then
                                    ' A new master row is added only when the status is ACTIVE,
                                    ' VALID or VALID AND OPERATIVE. An existing row takes any
                                    ' non-empty status, upper-cased, plus today's date in
                                    ' dd-MMM-yyyy form, such as 05-Aug-2024.
                                    If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) = 0 Then
                                        If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then
                                            row = dtPANMaster.NewRow()
                                            row("PAN") = Trim(strPAN)
                                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                row("Status") = PANStatus.ToUpper.Trim
                                            End If
                                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                            End If
                                            dtPANMaster.Rows.Add(row)
                                        End If

                                    Else
                                        row = dtPANMaster.Select("PAN='" & strPAN & "'")(0)
                                        row("PAN") = Trim(strPAN)
                                        If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                            row("Status") = PANStatus.ToUpper.Trim
                                        End If
                                        If dtPANMaster.Columns.Contains("VerificationDate") Then
                                            row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                        End If
                                    End If
                                Else
                                    ' A failed PAN is remembered for this run. Its master row is
                                    ' deleted only when the status is exactly INVALID, so any
                                    ' other failing status leaves the row with whatever status it
                                    ' held before.
                                    InvalidPANList.Add(strPAN)

                                    If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) > 0 Then
                                        If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                            dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPAN & "'")(0))
                                        End If
                                    End If

                                End If


                                ' The master is written before logging out so that the
                                ' verifications done in this run are cached even though the run
                                ' ends here.
                                dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath + "\PANMAster.xml")

                                driver.Navigate("https://www.tdscpc.gov.in/app/logout.xhtml")

                                LoginToTracesChrome()

                                Me.Cursor = Cursors.Default
                                Exit Sub


                            End If

                        ElseIf Not InvalidPANList.Contains(Trim(strPAN)) Then
                            ' On the WebBrowser1 path, Navigate2 returns before the page has
                            ' loaded. The two loops pump messages until Busy clears and ReadyState
                            ' reaches complete, and only then does VerifyPAN read the page.
                            PANFoundInMAsterCount = PANFoundInMAsterCount + 1
                            PANStatus = ""
                            WebBrowser1.Navigate2("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                            While WebBrowser1.Busy = True
                                Application.DoEvents()

                            End While
                            While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE

                                Application.DoEvents()

                            End While
                            blnFound = VerifyPAN(Trim(strPAN), strForm, PANStatus)
                            If PANFoundInMAsterCount = 80 Then
                                PANFoundInMAsterCount = 0

                                MsgBox("80 PAN Verification Completed for Single Login Session. For further remaining PAN Verification Again Login with Captcha and Click on Start Processing", MsgBoxStyle.Information)

                                ' The logout is started before the master update and the save, and
                                ' the wait loops below let it finish before the verification page
                                ' is requested again.
                                WebBrowser1.Navigate2("https://www.tdscpc.gov.in/app/logout.xhtml")
                                If blnFound = True Then
                                    If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) = 0 Then
                                        If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then

                                            row = dtPANMaster.NewRow()
                                            row("PAN") = strPAN
                                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                row("Status") = PANStatus.ToUpper
                                            End If
                                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                            End If
                                            dtPANMaster.Rows.Add(row)
                                        End If
                                    Else
                                        row = dtPANMaster.Select("PAN='" & strPAN & "'")(0)
                                        row("PAN") = strPAN
                                        If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                            row("Status") = PANStatus.ToUpper.Trim
                                        End If
                                        If dtPANMaster.Columns.Contains("VerificationDate") Then
                                            row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                        End If
                                    End If
                                Else

                                    InvalidPANList.Add(strPAN)
                                    If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) > 0 Then
                                        If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                            dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPAN & "'")(0))
                                        End If
                                    End If
                                End If


                                dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath + "\PANMAster.xml")

                                While WebBrowser1.Busy = True
                                    Application.DoEvents()

                                End While

                                While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE


                                    Application.DoEvents()

                                End While

                                ' The browser is shown so the user can finish the new login.
                                ' ZOrder is wrapped in Resume Next so that a failure there does
                                ' not send the run to L4.
                                WebBrowser1.Visible = True
                                On Error Resume Next
                                WebBrowser1.ZOrder()
                                On Error GoTo L4
                                WebBrowser1.AddressBar = True
                                WebBrowser1.Navigate2("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                                While WebBrowser1.Busy = True

                                    Application.DoEvents()

                                End While

                                While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE


                                    Application.DoEvents()

                                End While
                                ' The login form is prefilled with user ID, password and TAN. The
                                ' user ID's onchange handler is fired as a page script would see a
                                ' typed value, which leaves only the captcha for the user to
                                ' enter.
                                WebBrowser1.Document.Forms("loginForm").elements("userId").Value = strUserID

                                WebBrowser1.Document.Forms("loginForm").elements("userId").onchange()

                                WebBrowser1.Document.Forms("loginForm").elements("psw").Value = strPassword
                                WebBrowser1.Document.Forms("loginForm").elements("tanpan").Value = txtTAN.Text

                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                        End If

                    Else
                        blnFound = CheckPan(strPAN)
                    End If
                End If

                ' PANStatus is non-empty only after a portal query in this iteration, because a
                ' cache hit clears it. Cached PANs therefore skip this update. For example, a
                ' portal status "Active" becomes "ACTIVE" and a new master row is inserted.
                If blnFound = True Then
                    If PANStatus <> "" Then
                        If chkPANVerification.Checked = True Then
                            If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) = 0 Then
                                If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then

                                    row = dtPANMaster.NewRow()
                                    row("PAN") = strPAN
                                    If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                        row("Status") = PANStatus.ToUpper.Trim
                                    End If
                                    If dtPANMaster.Columns.Contains("VerificationDate") Then
                                        row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                    End If
                                    dtPANMaster.Rows.Add(row)
                                End If
                            Else
                                row = dtPANMaster.Select("PAN='" & strPAN & "'")(0)
                                If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                    row("Status") = PANStatus.ToUpper.Trim
                                End If
                                If dtPANMaster.Columns.Contains("VerificationDate") Then
                                    row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                End If
                            End If
                        End If
                    End If
                Else
                    ' The invalid counter ignores placeholder PANs. A master row is dropped only
                    ' for an exact INVALID status, as in the 80-query branch.
                    If chkPANVerification.Checked = True Then
                        If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then

                        Else
                            lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                            lblInvalidPANCount.ForeColor = Color.Red

                        End If
                        If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) > 0 Then
                            If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPAN & "'")(0))
                            End If
                        End If
                    End If
                    ' Flags written to the DD row: C61 = 1 for placeholder PANs and C62 = 1 for
                    ' any other PAN not found. C86 is also set to 1 when the portal status was
                    ' INOPERATIVE. Each not-found PAN is appended to InvalidPANList again, so
                    ' later rows with the same PAN skip the portal.
                    If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then

                        dtFile.Select("C2='DD'")(i)("C61") = 1
                    Else
                        InvalidPANList.Add(strPAN)
                        dtFile.Select("C2='DD'")(i)("C62") = 1
                        If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INOPERATIVE" Then
                            dtFile.Select("C2='DD'")(i)("C86") = 1
                        End If
                    End If
                End If

                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Dim strSectionCode As String = ""

                Dim dblTDSRate As Double = 0
                Dim dblTDSDeducted As Double = 0
                Dim strDateOfPayment As String = ""
                Dim strChequeDDNo As String = ""
                Dim strEntityCode As String = ""
                Dim strChallanNo As String = ""
                ' Short deduction for DD rows covers every form except 24Q. 24Q shortfalls are
                ' found only through the SD salary section in Q4.
                If chkShortDeduction.Checked = True Then
                    lblStatus.Text = "Please wait : Processing Short Deduction (Deductee Record No. " & (i + 1).ToString + "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                    ' From this DD row: entity code (C30), section (C33), challan (C34), the value
                    ' compared against the rate (C26), cheque/DD field (C36) and payment date
                    ' (C35).
                    If strForm <> "24Q" Then
                        lblSDCount.Text = Val(lblSDCount.Text) + 1

                        strEntityCode = dtFile.Select("C2='DD'")(i)("C30")
                        strSectionCode = dtFile.Select("C2='DD'")(i)("C33")
                        strChallanNo = dtFile.Select("C2='DD'")(i)("C34")
                        dblTDSDeducted = Val(dtFile.Select("C2='DD'")(i)("C26"))
                        strChequeDDNo = dtFile.Select("C2='DD'")(i)("C36")
                        strDateOfPayment = dtFile.Select("C2='DD'")(i)("C35")

                        Dim dblTotalAmountPaid As Double = 0
                        Dim dblTotalSurcharge As Double = 0
                        Dim dblTotalEducationCess As Double = 0
                        Dim dblTotalSecEducationCess As Double = 0
                        Dim dblTotalInterest As Double = 0
                        Dim dblOtherSurcharge As Double = 0
                        Dim dblTotalNonDeductionAmount As Double = 0
                        ' When C30 is "Y", the amounts are summed over every DD row with the same
                        ' PAN and entity code, so the rate lookup sees the combined total. For
                        ' example, rows of 30000 and 25000 give 55000. For other entity codes only
                        ' this row's amounts are used.
                        If strEntityCode = "Y" Then
                            Dim c As Integer
                            For c = 0 To Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'").Length) - 1
                                dblTotalAmountPaid = dblTotalAmountPaid + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C22"))
                                dblTotalSurcharge = dblTotalSurcharge + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C43"))
                                dblTotalEducationCess = dblTotalEducationCess + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C44"))
                                dblTotalSecEducationCess = dblTotalSecEducationCess + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C45"))
                                dblTotalInterest = dblTotalInterest + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C46"))
                                dblOtherSurcharge = dblOtherSurcharge + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C47"))
                                dblTotalNonDeductionAmount = dblTotalNonDeductionAmount + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & strEntityCode & "'")(c)("C48"))

                            Next
                        Else
                            dblTotalAmountPaid = Val(dtFile.Select("C2='DD'")(i)("C22"))
                            dblTotalSurcharge = Val(dtFile.Select("C2='DD'")(i)("C43"))
                            dblTotalEducationCess = Val(dtFile.Select("C2='DD'")(i)("C44"))
                            dblTotalSecEducationCess = Val(dtFile.Select("C2='DD'")(i)("C45"))
                            dblTotalInterest = Val(dtFile.Select("C2='DD'")(i)("C46"))
                            dblOtherSurcharge = Val(dtFile.Select("C2='DD'")(i)("C47"))
                            dblTotalNonDeductionAmount = Val(dtFile.Select("C2='DD'")(i)("C48"))

                        End If

                        Dim strRecieptNo As String
                        ' C23 is turned into "dd/mm/yyyy" the same way as the FH date. It is
                        ' passed to the rate functions and, for 27Q, compared against 01/06/2016.
                        strRecieptNo = dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(4)

                        ' With a found PAN, the rate comes from GetTDSTCSRateFY1819 from 2018-2019
                        ' on and from GetTDSTCSRate before that. The ElseIf branches handle PANs
                        ' not found.
                        If blnFound = True Then
                            If strFY >= "2018-2019" Then
                                GetTDSTCSRateFY1819(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            Else

                                GetTDSTCSRate(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            End If

                        ElseIf strForm = "27EQ" And strFY >= "2017-2018" Then
                            If strFY >= "2018-2019" Then
                                GetTDSTCSRateFY1819(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            Else
                                GetTDSTCSRate(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            End If
                            If dblTDSRate * 2 > 5 Then
                                dblTDSRate = dblTDSRate * 2
                            Else
                                dblTDSRate = 5
                            End If

                        ElseIf strForm = "27Q" Then
                            If strFY >= "2018-2019" Then
                                GetTDSTCSRateFY1819(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            Else
                                GetTDSTCSRate(strFY, strSectionCode, strPAN, strEntityCode, strChallanNo, dblTotalAmountPaid, dblTDSRate, strChequeDDNo, strForm, strDateOfPayment, strRecieptNo)

                            End If
                            If dblTDSRate < 20 Then
                                dblTDSRate = 20
                            End If
                        Else

                            dblTDSRate = 20
                        End If
                        ' A shortfall exists when C26 is below the rate. A flagged row gets C64 =
                        ' 1 and the rate in C65.
                        If dblTDSDeducted < dblTDSRate Then

                            ' The exception applies only to 27Q receipts on or after 01/06/2016
                            ' with no valid PAN and C30 "C". There, C36 codes 21, 27, 31, 49 and
                            ' 52 are flagged only when any of C39 to C42 is blank, and any other
                            ' code is always flagged.
                            If strForm = "27Q" And CDate(strRecieptNo) >= CDate("01/06/2016") And blnFound = False Then

                                If dtFile.Select("C2='DD'")(i)("C30") = "C" Then

                                    Select Case Val(dtFile.Select("C2='DD'")(i)("C36")) 'Payment U/S Cheque No. or DD No.
                                        Case 21, 27, 31, 49, 52
                                            If dtFile.Select("C2='DD'")(i)("C39") = "" Or dtFile.Select("C2='DD'")(i)("C40") = "" Or dtFile.Select("C2='DD'")(i)("C41") = "" Or dtFile.Select("C2='DD'")(i)("C42") = "" Then

                                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                                lblInvalidSDCount.ForeColor = Color.Red
                                                dtFile.Select("C2='DD'")(i)("C64") = 1
                                                dtFile.Select("C2='DD'")(i)("C65") = dblTDSRate
                                            End If
                                        Case Else
                                            lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                            lblInvalidSDCount.ForeColor = Color.Red
                                            dtFile.Select("C2='DD'")(i)("C64") = 1
                                            dtFile.Select("C2='DD'")(i)("C65") = dblTDSRate

                                    End Select

                                Else
                                    lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                    lblInvalidSDCount.ForeColor = Color.Red
                                    dtFile.Select("C2='DD'")(i)("C64") = 1
                                    dtFile.Select("C2='DD'")(i)("C65") = dblTDSRate
                                End If



                            Else
                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                lblInvalidSDCount.ForeColor = Color.Red
                                dtFile.Select("C2='DD'")(i)("C64") = 1
                                dtFile.Select("C2='DD'")(i)("C65") = dblTDSRate
                            End If

                        End If

                    End If

                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' Interest on late payment is worked out for every DD row when ticked. Deductor
                ' types A and S set the salaried flag passed to the calculation.
                If chkLatePayment.Checked = True Then


                    lblStatus.Text = "Please wait : Processing Interest On Late Payment (Deductee Record No. " & (i + 1).ToString + "/" & Val(dtFile.Select("C2='DD'").Length).ToString

                    Application.DoEvents()
                    lblLPCount.Text = Val(lblLPCount.Text) + 1
                    Dim intsecD As New Integer()
                    Dim intXtraDays As Integer = 0
                    Dim strInterestFor As String = ""
                    Dim strsection As String = ""
                    Dim strrecieptNo As String = ""
                    Dim strDatePayment As String = ""
                    Dim strDepositDate As String = ""
                    Dim dblTdsDeduct As Double = 0
                    Dim dblTotalInterest As Double = 0
                    Dim blnInterestForSalaried As Boolean = False
                    Dim dblLPTotal234EFees As Double
                    Dim dblLPInterestDue As Double

                    If strDeductorType = "A" Or strDeductorType = "S" Then
                        blnInterestForSalaried = True
                    Else
                        blnInterestForSalaried = False
                    End If

                    strsection = dtFile.Select("C2='DD'")(i)("C28") 'Section Code
                    ' The receipt date from C23 is split into "dd/mm/yyyy". It is then normalised
                    ' through CDate whenever IsDate accepts it, so both digit groups end up
                    ' zero-padded.
                    strrecieptNo = dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(i)("C23").ToString.Substring(4) '' Bank Reciept No

                    If IsDate(strrecieptNo) = True Then
                        strrecieptNo = CDate(strrecieptNo).ToString("dd/MM/yyyy")
                    End If

                    ' C24 may be blank, in which case the deposit date stays empty and is passed
                    ' as such.
                    If dtFile.Select("C2='DD'")(i)("C24").ToString <> "" Then
                        strDepositDate = dtFile.Select("C2='DD'")(i)("C24").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(i)("C24").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(i)("C24").ToString.Substring(4)   '' Date of deposition
                    End If
                    If IsDate(strDepositDate) = True Then
                        strDepositDate = CDate(strDepositDate).ToString("dd/MM/yyyy")
                    End If

                    ' The challan row is found through the CD row whose C4 equals this DD row's
                    ' C4, and its C18 gives the payment date. The value is joined without quotes,
                    ' so C4 must be numeric text. If no CD row matches, indexing (0) raises an
                    ' error and the run goes to L4.
                    strDatePayment = dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(i)("C4"))(0)("C18").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(i)("C4"))(0)("C18").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(i)("C4"))(0)("C18").ToString.Substring(4)  'Date of payment

                    If IsDate(strDatePayment) = True Then
                        strDatePayment = CDate(strDatePayment).ToString("dd/MM/yyyy")
                    End If

                    dblTdsDeduct = Val(dtFile.Select("C2='DD'")(i)("C17"))
                    Dim blnSecfor27EQ As Boolean = False
                    If strForm = "27EQ" Then
                        blnSecfor27EQ = True
                    End If
                    Dim blnTDSPayStatus As Boolean = False
                    ' A C37 value of "Y" on the matching CD row sets blnTDSPayStatus to False, and
                    ' any other value sets it to True.
                    If dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(i)("C4"))(0)("C37").ToString = "Y" Then
                        blnTDSPayStatus = False
                    Else
                        blnTDSPayStatus = True
                    End If
                    ' After the calculation, a positive dblTotalInterest marks the row with C66 =
                    ' 1. The values left in intsecD, intXtraDays, dblLPTotal234EFees,
                    ' dblLPInterestDue, strDatePayment, strInterestFor and dblTotalInterest are
                    ' copied into C67 to C73.
                    CalculateTDSInterestForProfessional(intsecD, intXtraDays, dblLPTotal234EFees, dblLPInterestDue, strInterestFor, strsection, strrecieptNo, strFY, dblTdsDeduct, strDatePayment, strDepositDate, dblTotalInterest, strLowerDeductionCertNo, blnSecfor27EQ, blnInterestForSalaried, blnTDSPayStatus)

                    If dblTotalInterest > 0 Then

                        lblInvalidLPCount.Text = Val(lblInvalidLPCount.Text) + 1
                        lblInvalidLPCount.ForeColor = Color.Red
                        dtFile.Select("C2='DD'")(i)("C66") = 1
                        dtFile.Select("C2='DD'")(i)("C67") = intsecD
                        dtFile.Select("C2='DD'")(i)("C68") = intXtraDays

                        dtFile.Select("C2='DD'")(i)("C69") = dblLPTotal234EFees
                        dtFile.Select("C2='DD'")(i)("C70") = dblLPInterestDue
                        dtFile.Select("C2='DD'")(i)("C71") = strDatePayment
                        dtFile.Select("C2='DD'")(i)("C72") = strInterestFor
                        dtFile.Select("C2='DD'")(i)("C73") = dblTotalInterest


                    End If

                End If

            Next

            If blnStop = True Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Each CD row's BSR code (C16), challan number (C12), challan date (C18) and amount
            ' (C27) are checked with the file TAN against the CSI file. A DBNull amount goes
            ' through Val("") as 0. A False result marks the CD row with C63 = 1.
            If chkShortPayment.Checked = True Then

                If Val(dtFile.Select("C2='CD'").Length) > 0 Then

                    For i = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                        If blnStop = True Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                        lblShortPaymentCount.Text = Val(lblShortPaymentCount.Text) + 1
                        lblStatus.Text = "Please wait : Processing Challan Mismatch for Challan  " & (i + 1) & " / " & Val(dtFile.Select("C2='CD'").Length).ToString
                        Dim strBsrCode As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(i)("C16")) = True, "", dtFile.Select("C2='CD'")(i)("C16"))

                        Dim strChallanNo As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(i)("C12")) = True, "", dtFile.Select("C2='CD'")(i)("C12"))

                        Dim strChallanDate As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(i)("C18")) = True, "", dtFile.Select("C2='CD'")(i)("C18"))


                        Dim dblAmount = Val(IIf(IsDBNull(dtFile.Select("C2='CD'")(i)("C27")) = True, "", dtFile.Select("C2='CD'")(i)("C27")))

                        Dim blnChallanvalid As Boolean = True

                        blnChallanvalid = stp.CheckChallan(strFileTAN, txtCSIFilePath.Text, strBsrCode, strChallanDate, strChallanNo, dblAmount)

                        If blnChallanvalid = False Then
                            lblInvalidShortPaymentCount.Text = Val(lblInvalidShortPaymentCount.Text) + 1
                            lblInvalidShortPaymentCount.ForeColor = Color.Red
                            dtFile.Select("C2='CD'")(i)("C63") = 1
                        End If

                    Next
                End If

            End If
            If blnStop = True Then
                Me.Cursor = Cursors.Default
                Exit Sub

            End If
            ' The salary recomputation runs only for 24Q statements of quarter Q4, so SD rows in
            ' any other file are left untouched.
            If strForm = "24Q" And strQuarter = "Q4" Then
                For i = 0 To Val(dtFile.Select("C2='SD'").Length) - 1
                    If blnStop = True Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    lblStatus.Text = "Please wait : Processing Salary Annexure Short Deduction Record  " & (i + 1) & " / " & Val(dtFile.Select("C2='SD'").Length).ToString

                    If chkShortDeduction.Checked = True Then
                        lblSDCount.Text = Val(lblSDCount.Text) + 1
                    End If


                    Dim blnPANFound = False
                    ' The SD PAN comes from C7 and goes through the same cache, portal, 80-query
                    ' and master rules as the DD loop. Here the InvalidPANList test uses the
                    ' untrimmed value, while the portal call gets the trimmed one.
                    Dim strPANValue As String = IIf(IsDBNull(dtFile.Select("C2='SD'")(i)("C7")) = True, "", dtFile.Select("C2='SD'")(i)("C7"))
                    If strPANValue = "PANAPPLIED" Or strPANValue = "PANINVALID" Or strPANValue = "PANNOTAVBL" Then
                        If chkPANNotPresent.Checked = True Then
                            lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                        End If
                    ElseIf chkPANVerification.Checked = True Then
                        lblPANCount.Text = Val(lblPANCount.Text) + 1
                    End If

                    If Val(dtPANMaster.Select("PAN='" & strPANValue & "'" & "And (Status = 'VALID' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = False Or Val(dtPANMaster.Select("PAN='" & strPANValue & "' And (Status = 'VALID' Or Status ='VALID AND OPERATIVE')").Length) > 0 And chkRecheckAlreadyVerifiedPAN.Checked = True Then

                        blnPANFound = True
                        PANStatus = ""
                    ElseIf strPANValue <> "PANAPPLIED" And strPANValue <> "PANINVALID" And strPANValue <> "PANNOTAVBL" Then
                        If chkPANVerification.Checked = True And CheckPan(strPANValue) = True Then
                            If chkUseChrome.Checked = True And Not InvalidPANList.Contains(strPANValue) Then
                                PANFoundInMAsterCount = PANFoundInMAsterCount + 1
                                PANStatus = ""
                                driver.Navigate("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                                blnPANFound = VerifyPANByChrome(Trim(strPANValue), strForm, PANStatus)
                                ' The same stop at 80 queries applies. The counter is shared with
                                ' the DD loop, so DD and SD queries together count toward the one
                                ' limit.
                                If PANFoundInMAsterCount = 80 Then
                                    PANFoundInMAsterCount = 0

                                    MsgBox("80 PAN Verification Completed for Single Login Session. For further remaining PAN Verification Again Login with Captcha and Click on Start Processing", MsgBoxStyle.Information)
                                    If blnPANFound = True Then
                                        If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) = 0 Then

                                            If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then
                                                row = dtPANMaster.NewRow()
                                                row("PAN") = Trim(strPANValue)
                                                If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                    row("Status") = PANStatus.ToUpper.Trim
                                                End If
                                                If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                    row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                                End If
                                                dtPANMaster.Rows.Add(row)
                                            End If
                                        Else
                                            row = dtPANMaster.Select("PAN='" & strPANValue & "'")(0)
                                            row("PAN") = Trim(strPANValue)
                                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                row("Status") = PANStatus.ToUpper.Trim
                                            End If
                                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                            End If
                                        End If
                                    Else
                                        InvalidPANList.Add(strPANValue)
                                        If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) > 0 Then
                                            If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                                dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPANValue & "'")(0))
                                            End If
                                        End If
                                    End If

                                    dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath + "\PANMAster.xml")

                                    driver.Navigate("https://www.tdscpc.gov.in/app/logout.xhtml")

                                    LoginToTracesChrome()

                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If


                            ElseIf Not InvalidPANList.Contains(strPANValue) Then

                                PANFoundInMAsterCount = PANFoundInMAsterCount + 1
                                PANStatus = ""
                                ' The same wait-for-load pattern is used as in the DD loop, so
                                ' VerifyPAN runs only on a fully loaded page.
                                WebBrowser1.Navigate("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                                While WebBrowser1.Busy = True
                                    Application.DoEvents()
                                End While
                                While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE
                                    Application.DoEvents()
                                End While
                                blnPANFound = VerifyPAN(Trim(strPANValue), strForm, PANStatus)
                                If PANFoundInMAsterCount = 80 Then
                                    PANFoundInMAsterCount = 0

                                    MsgBox("80 PAN Verification Completed for Single Login Session. For further remaining PAN Verification Again Login with Captcha and Click on Start Processing", MsgBoxStyle.Information)
                                    ' Same recovery as the DD branch: log out, update and save the
                                    ' master, then show the browser and prefill the login form for
                                    ' a new captcha login.
                                    WebBrowser1.Navigate("https://www.tdscpc.gov.in/app/logout.xhtml")
                                    If blnPANFound = True Then
                                        If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) = 0 Then
                                            If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then
                                                row = dtPANMaster.NewRow()
                                                row("PAN") = Trim(strPANValue)
                                                If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                    row("Status") = PANStatus.ToUpper.Trim
                                                End If
                                                If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                    row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                                End If
                                                dtPANMaster.Rows.Add(row)
                                            End If

                                        Else
                                            row = dtPANMaster.Select("PAN='" & strPANValue & "'")(0)
                                            row("PAN") = Trim(strPANValue)
                                            If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                                row("Status") = PANStatus.ToUpper.Trim
                                            End If
                                            If dtPANMaster.Columns.Contains("VerificationDate") Then
                                                row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                            End If
                                        End If

                                    Else
                                        InvalidPANList.Add(strPANValue)
                                        If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) > 0 Then
                                            If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                                dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPANValue & "'")(0))
                                            End If
                                        End If
                                    End If


                                    dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath + "\PANMAster.xml")

                                    While WebBrowser1.Busy = True
                                        Application.DoEvents()

                                    End While
                                    While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE

                                        Application.DoEvents()

                                    End While

                                    WebBrowser1.Visible = True
                                    On Error Resume Next
                                    WebBrowser1.ZOrder()
                                    On Error GoTo L4

                                    WebBrowser1.AddressBar = True
                                    WebBrowser1.Navigate("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                                    While WebBrowser1.Busy = True

                                        Application.DoEvents()

                                    End While

                                    While WebBrowser1.ReadyState <> tagREADYSTATE.READYSTATE_COMPLETE


                                        Application.DoEvents()

                                    End While

                                    WebBrowser1.Document.Forms("loginForm").elements("userId").Value = strUserID
                                    WebBrowser1.Document.Forms("loginForm").elements("userId").onchange()

                                    WebBrowser1.Document.Forms("loginForm").elements("psw").Value = strPassword



                                    WebBrowser1.Document.Forms("loginForm").elements("tanpan").Value = txtTAN.Text


                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If

                            End If
                        Else
                            blnPANFound = CheckPan(strPANValue)
                        End If

                    End If
                    ' Portal results for SD PANs are cached exactly as for DD rows. A cache hit or
                    ' a CheckPan-only decision leaves PANStatus empty and skips the update.
                    If blnPANFound = True Then
                        If PANStatus <> "" Then
                            If chkPANVerification.Checked = True Then
                                If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) = 0 Then

                                    If Not String.IsNullOrEmpty(PANStatus) And (PANStatus.ToUpper = "ACTIVE" Or PANStatus.ToUpper = "VALID" Or PANStatus.ToUpper = "VALID AND OPERATIVE") And Not PANStatus.ToUpper.Contains("INVALID") And Not PANStatus.ToUpper.Contains("INOPERATIVE") Then
                                        row = dtPANMaster.NewRow()
                                        row("PAN") = strPANValue
                                        If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                            row("Status") = PANStatus.ToUpper.Trim
                                        End If
                                        If dtPANMaster.Columns.Contains("VerificationDate") Then
                                            row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                        End If
                                        dtPANMaster.Rows.Add(row)
                                    End If
                                Else
                                    row = dtPANMaster.Select("PAN='" & strPANValue & "'")(0)
                                    row("PAN") = strPANValue
                                    If dtPANMaster.Columns.Contains("Status") And Not String.IsNullOrEmpty(PANStatus) Then
                                        row("Status") = PANStatus.ToUpper.Trim
                                    End If
                                    If dtPANMaster.Columns.Contains("VerificationDate") Then
                                        row("VerificationDate") = Date.Today.ToString("dd-MMM-yyyy")
                                    End If
                                End If
                            End If
                        End If
                    Else

                        ' The same SD flags as on DD rows: C61 for placeholders, C62 for other
                        ' failures, plus C86 for an INOPERATIVE status.
                        If chkPANVerification.Checked = True Then
                            If Not (strPANValue = "PANAPPLIED" Or strPANValue = "PANINVALID" Or strPANValue = "PANNOTAVBL") Then
                                lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                                lblInvalidPANCount.ForeColor = Color.Red
                            End If
                            If Val(dtPANMaster.Select("PAN='" & strPANValue & "'").Length) > 0 Then
                                If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INVALID" Then
                                    dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPANValue & "'")(0))
                                End If
                            End If

                        End If
                        If strPANValue = "PANAPPLIED" Or strPANValue = "PANINVALID" Or strPANValue = "PANNOTAVBL" Then


                            dtFile.Select("C2='SD'")(i)("C61") = 1
                        Else
                            InvalidPANList.Add(strPANValue)
                            dtFile.Select("C2='SD'")(i)("C62") = 1
                            If Not String.IsNullOrEmpty(PANStatus) And PANStatus.ToUpper = "INOPERATIVE" Then
                                dtFile.Select("C2='SD'")(i)("C86") = 1
                            End If
                        End If

                    End If

                    If blnStop = True Then

                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    ' dblTdsDeducted holds the taxable base for this employee, not tax deducted.
                    ' The tax actually deducted is read from C29 into dblActualTDS.
                    Dim dblClaculateSurcharge As Double = 0
                    Dim dblClaculateEduCess As Double = 0
                    Dim dblTaxIncEduCess As Double = 0
                    Dim dblIncomeTax As Double = 0
                    Dim dblNetPayableTax As Double = 0
                    Dim dblBalanceTaxPayable As Double = 0
                    Dim dblNetBalanceTaxPayable As Double = 0
                    Dim dblTdsDeducted As Double = 0
                    Dim dblActualTDS As Double = 0
                    Dim dblPreviouslyPaidIntrest As Double = 0
                    Dim strChallanNo As String = ""

                    Dim dblSalaryAmount As Double = 0


                    Dim strNewRegimeUS115BAC As String
                    ' C4 links this SD row to its 16(ii) and 16(iii) detail rows below. C10 is the
                    ' regime code passed to the tax functions and tested for "O" and "S" in the
                    ' minimum-tax step.
                    strChallanNo = dtFile.Select("C2='SD'")(i)("C4")
                    strNewRegimeUS115BAC = dtFile.Select("C2='SD'")(i)("C10")

                    Dim blnNewTaxRegimeOptStatus As Boolean = False
                    Dim strIsNewTaxRegimeOption As String = ""
                    ' From 2023-2024 on, a C79 value of "N" sets the new-regime flag. From
                    ' 2020-2021 to 2022-2023, the value "Y" sets it. Earlier years keep the flag
                    ' False.
                    If strFY >= "2023-2024" Then

                        strIsNewTaxRegimeOption = dtFile.Select("C2='SD'")(i)("C79")
                        If strIsNewTaxRegimeOption = "N" Then
                            blnNewTaxRegimeOptStatus = True
                        Else
                            blnNewTaxRegimeOptStatus = False

                        End If
                    ElseIf strFY >= "2020-2021" Then


                        strIsNewTaxRegimeOption = dtFile.Select("C2='SD'")(i)("C79")
                        If strIsNewTaxRegimeOption = "Y" Then
                            blnNewTaxRegimeOptStatus = True
                        Else
                            blnNewTaxRegimeOptStatus = False

                        End If

                    End If

                    dblSalaryAmount = Val(dtFile.Select("C2='SD'")(i)("C23"))

                    dblPreviouslyPaidIntrest = Val(dtFile.Select("C2='SD'")(i)("C27"))

                    Dim dblStandardDeduction As Double = 0
                    Dim dblOtherChapterVIADeduction As Double = 0

                    ' The 16(ii) row is matched on C6 and C4 only, whatever its C2. Its C7 less
                    ' 5000, floored at 0, is added back, so 50000 gives 45000 and 4000 gives 0.
                    ' This happens only when C27 is 0.
                    If dtFile.Select("C6='16(ii)' And C4='" & strChallanNo & "'").Length > 0 And dblPreviouslyPaidIntrest = 0 Then 'Standard Deduction
                        dblStandardDeduction = IIf(Val(dtFile.Select("C6='16(ii)' And C4='" & strChallanNo & "'")(0)("C7")) - 5000 > 0, Val(dtFile.Select("C6='16(ii)' And C4='" & strChallanNo & "'")(0)("C7")) - 5000, 0)
                    End If

                    ' The 16(iii) row is treated the same way with 2500 taken off, for example
                    ' 12000 gives 9500, again only when C27 is 0.
                    If dtFile.Select("C6='16(iii)' And C4='" & strChallanNo & "'").Length > 0 And dblPreviouslyPaidIntrest = 0 Then 'Deduction VIA Except Section 80CCD(2)
                        dblOtherChapterVIADeduction = IIf(Val(dtFile.Select("C6='16(iii)' And C4='" & strChallanNo & "'")(0)("C7")) - 2500 > 0, Val(dtFile.Select("C6='16(iii)' And C4='" & strChallanNo & "'")(0)("C7")) - 2500, 0)
                    End If


                    ' The base adds C23 and the two amounts worked out above. For example, 800000
                    ' + 45000 + 9500 = 854500.
                    dblTdsDeducted = dblSalaryAmount + dblStandardDeduction + dblOtherChapterVIADeduction

                    ' The regime flag picks CalculateTaxUnderSec115BAC or CalculateTax. Both
                    ' receive the C10 code, the base and the PAN.
                    If blnNewTaxRegimeOptStatus = True Then
                        dblIncomeTax = CalculateTaxUnderSec115BAC(strNewRegimeUS115BAC, dblTdsDeducted, strPANValue)
                    Else
                        dblIncomeTax = CalculateTax(strNewRegimeUS115BAC, dblTdsDeducted, strPANValue)
                    End If


                    dblActualTDS = Val(dtFile.Select("C2='SD'")(i)("C29"))
                    Dim dblMarginalRelief As Double = 0

                    ' The year band is taken from the last four characters of strFY, so
                    ' "2025-2026" gives "2026". Under the new regime in that band, a base up to
                    ' 1200000 gets relief equal to the tax, capped at 60000. Above that, relief
                    ' applies only when the tax is at least 60000. For example, a base of 1250000
                    ' with tax of 65000 gives 65000 − 50000 = 15000, floored at 0.
                    If blnNewTaxRegimeOptStatus = True And Microsoft.VisualBasic.Right(strFY, 4) >= "2026" Then
                        If dblTdsDeducted <= 1200000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 60000, 60000, dblIncomeTax)

                        ElseIf dblIncomeTax >= 60000 And dblTdsDeducted > 1200000 Then

                            dblMarginalRelief = 0
                            dblMarginalRelief = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTdsDeducted, 0) - 1200000)
                            If dblMarginalRelief < 0 Then
                                dblMarginalRelief = 0
                            End If
                        Else
                            dblMarginalRelief = 0
                        End If

                    ElseIf blnNewTaxRegimeOptStatus = True And Microsoft.VisualBasic.Right(strFY, 4) >= "2025" Then
                        If dblTdsDeducted <= 700000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 25000, 25000, dblIncomeTax)

                        ElseIf dblIncomeTax >= 20000 And dblTdsDeducted > 700000 Then

                            dblMarginalRelief = 0
                            dblMarginalRelief = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTdsDeducted, 0) - 700000)
                            If dblMarginalRelief < 0 Then
                                dblMarginalRelief = 0
                            End If
                        Else
                            dblMarginalRelief = 0
                        End If
                    ElseIf blnNewTaxRegimeOptStatus = True And Microsoft.VisualBasic.Right(strFY, 4) >= "2024" Then
                        If dblTdsDeducted <= 700000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 25000, 25000, dblIncomeTax)

                        ElseIf dblIncomeTax >= 25000 And dblTdsDeducted > 700000 Then
                            dblMarginalRelief = 0
                            dblMarginalRelief = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTdsDeducted, 0) - 700000)
                            If dblMarginalRelief < 0 Then
                                dblMarginalRelief = 0
                            End If
                        Else
                            dblMarginalRelief = 0
                        End If
                    ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2020" Then
                        If dblTdsDeducted <= 500000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 12500, 12500, dblIncomeTax)

                        Else
                            dblMarginalRelief = 0
                        End If
                    ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2018" Then
                        If dblTdsDeducted <= 350000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 2500, 2500, dblIncomeTax)

                        Else
                            dblMarginalRelief = 0
                        End If
                    ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2017" Then

                        If dblTdsDeducted <= 500000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 5000, 5000, dblIncomeTax)

                        Else
                            dblMarginalRelief = 0
                        End If

                    ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2014" Then
                        If dblTdsDeducted <= 500000 Then
                            dblMarginalRelief = IIf(dblIncomeTax > 2000, 2000, dblIncomeTax)

                        Else
                            dblMarginalRelief = 0
                        End If
                    Else
                        dblMarginalRelief = 0
                    End If

                    dblBalanceTaxPayable = dblIncomeTax - dblMarginalRelief


                    Dim blnPrevisionUS8Limit As Boolean = False
                    ' Only for a PAN not found, the balance is raised to 20% of the base once the
                    ' base passes a limit. The limits are 500000 for code "O"; for "S", 300000
                    ' from end year 2015 or 250000 for 2014; for other codes, 250000 from 2015 or
                    ' 200000 for 2014. For example, code "O" with a base of 600000 and a balance
                    ' of 30000 becomes 120000.
                    If blnPANFound = False Then
                        If strNewRegimeUS115BAC = "O" And dblTdsDeducted > 500000 Then
                            Dim dblMinimumTaxBal = dblTdsDeducted * 0.2
                            If dblBalanceTaxPayable < dblMinimumTaxBal Then
                                dblBalanceTaxPayable = dblMinimumTaxBal
                                ' When the 20% floor applies, relief is reported as 0 and
                                ' blnPrevisionUS8Limit is set so that no cess is added on top.
                                dblMarginalRelief = 0
                                blnPrevisionUS8Limit = True
                            End If

                        ElseIf strNewRegimeUS115BAC = "S" Then
                            If Microsoft.VisualBasic.Right(strFY, 4) >= "2015" Then
                                If dblTdsDeducted > 300000 Then

                                    Dim dblMinimumTaxBal = dblTdsDeducted * 0.2
                                    If dblBalanceTaxPayable < dblMinimumTaxBal Then
                                        dblBalanceTaxPayable = dblMinimumTaxBal
                                        blnPrevisionUS8Limit = True
                                        dblMarginalRelief = 0
                                    End If
                                End If
                            ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2014" Then
                                If dblTdsDeducted > 250000 Then
                                    Dim dblMinimumTaxBal = dblTdsDeducted * 0.2
                                    If dblBalanceTaxPayable < dblMinimumTaxBal Then
                                        dblBalanceTaxPayable = dblMinimumTaxBal
                                        blnPrevisionUS8Limit = True
                                        dblMarginalRelief = 0
                                    End If
                                End If
                            End If

                        ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2015" Then

                            If dblTdsDeducted > 250000 Then
                                Dim dblMinimumTaxBal = dblTdsDeducted * 0.2
                                If dblBalanceTaxPayable < dblMinimumTaxBal Then
                                    dblBalanceTaxPayable = dblMinimumTaxBal
                                    blnPrevisionUS8Limit = True
                                    dblMarginalRelief = 0

                                End If
                            End If
                        ElseIf Microsoft.VisualBasic.Right(strFY, 4) >= "2014" Then

                            If dblTdsDeducted > 200000 Then
                                Dim dblMinimumTaxBal = dblTdsDeducted * 0.2
                                If dblBalanceTaxPayable < dblMinimumTaxBal Then
                                    dblBalanceTaxPayable = dblMinimumTaxBal
                                    blnPrevisionUS8Limit = True
                                    dblMarginalRelief = 0
                                End If
                            End If
                        End If
                    End If

                    ' The surcharge comes from CalcIndividualSC on the balance, the base and the
                    ' regime flag, rounded to whole rupees before the cess uses it.
                    dblClaculateSurcharge = Math.Round(CalcIndividualSC(strNewRegimeUS115BAC, dblBalanceTaxPayable, dblTdsDeducted, blnNewTaxRegimeOptStatus), 0)

                    ' Cess is 4% from 2018-2019 and 3% before that, taken on balance plus
                    ' surcharge and rounded. For example, 100000 + 0 gives 4000. It is skipped
                    ' when the 20% floor was applied.
                    If blnPrevisionUS8Limit = False Then
                        If strFY >= "2018-2019" Then
                            dblClaculateEduCess = Math.Round((dblBalanceTaxPayable + dblClaculateSurcharge) * 0.04, 0)
                        Else
                            dblClaculateEduCess = Math.Round((dblBalanceTaxPayable + dblClaculateSurcharge) * 0.03, 0)
                        End If
                    End If
                    dblTaxIncEduCess = dblBalanceTaxPayable + dblClaculateSurcharge + dblClaculateEduCess

                    ' C27 is taken off the total and the result is rounded. C29, the tax actually
                    ' deducted, is then subtracted. For example, 104000 − 0 − 90000 = 14000, which
                    ' counts as a shortfall.
                    dblNetPayableTax = Math.Round(dblTaxIncEduCess - dblPreviouslyPaidIntrest, 0)

                    dblNetBalanceTaxPayable = dblNetPayableTax - dblActualTDS
                    ' C64 and the result columns are written whenever a shortfall exists, while
                    ' the counter moves only when Short Deduction is ticked.
                    If dblNetBalanceTaxPayable > 0 Then
                        If chkShortDeduction.Checked = True Then
                            lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                            lblInvalidSDCount.ForeColor = Color.Red
                        End If

                        dtFile.Select("C2='SD'")(i)("C64") = 1
                        dtFile.Select("C2='SD'")(i)("C74") = dblIncomeTax
                        dtFile.Select("C2='SD'")(i)("C75") = dblClaculateSurcharge
                        dtFile.Select("C2='SD'")(i)("C76") = dblClaculateEduCess
                        dtFile.Select("C2='SD'")(i)("C77") = dblMarginalRelief
                        dtFile.Select("C2='SD'")(i)("C78") = dblBalanceTaxPayable
                        ' This overwrites C79, which earlier in the same iteration held the regime
                        ' option. The derived regime flag is kept as "Y" or "N" in C85.
                        dtFile.Select("C2='SD'")(i)("C79") = dblTaxIncEduCess
                        dtFile.Select("C2='SD'")(i)("C80") = dblNetPayableTax
                        dtFile.Select("C2='SD'")(i)("C81") = dblNetBalanceTaxPayable
                        dtFile.Select("C2='SD'")(i)("C82") = dblStandardDeduction
                        dtFile.Select("C2='SD'")(i)("C83") = dblOtherChapterVIADeduction
                        dtFile.Select("C2='SD'")(i)("C84") = dblTdsDeducted
                        dtFile.Select("C2='SD'")(i)("C85") = IIf(blnNewTaxRegimeOptStatus, "Y", "N")
                    End If

                Next

            End If
        End If

        ' Reaching here means every stage finished without error or stop. Only then is the demo
        ' counter updated and the master written with all statuses gathered in this run.
        lblStatus.Text = "Processing Completed Succefully"
        If LicenseType = License_Type.DEMO_ACTIVE Then
            UpdateCounter()
        End If

        dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath + "\PANMAster.xml")
' L3 is the common exit for success and for the error path. Both end with View Report enabled and
' the cursor restored.
L3:

        btnViewReport.Enabled = True


        Me.Cursor = Cursors.Default


        Exit Sub
' The handler shows the error text and resumes at L3, which clears the error. PAN master changes
' made in this run stay in memory but are not written to the XML, apart from any save already made
' at the 80-query limit.
L4:
        lblStatus.Text = "Processing Incomplete due to error in processing"
        MsgBox("Error at ProcessingWithPANVerificationTRACES : " & Err.Description)
        Resume L3


    End Sub


End Class
