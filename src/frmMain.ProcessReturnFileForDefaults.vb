' Runs one pass of default checks over a quarterly return text file loaded into dtFile. It marks
' problem rows by writing flags and computed values into that table's own columns, and it updates
' the count labels on the form. Before the checks it loads the valid and invalid PAN master tables
' from XML files beside the executable, then reads the first FH and BH header rows for file date,
' financial year, form, quarter and deductor data. Deductee (DD) rows then go through PAN lookup,
' short-deduction rate checks and late-payment interest in one loop, challan (CD) rows are matched
' against the CSI file, and for form 24Q quarter Q4 the salary (SD) rows get a recomputed tax. The
' blnStop field is polled between stages and rows, runtime errors jump to Err_Handler1, and only a
' run that gets past every check writes the PANMaster table back to PANMAster.xml.
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Takes no arguments: it reads paths and check boxes from the form and leaves its results in
    ''' dtFile, dtPANMaster, InvalidPANList and module values such as dblTotal234EFees and
    ''' str234ENote. Early Exit Sub paths skip the handler block, so btnViewReport is enabled only
    ''' when the method falls through to the end or an error is handled.
    ''' </summary>
    Private Sub ProcessReturnFileForDefaults()
        ' Any runtime error from here on lands in Err_Handler1, which reports it and then resumes
        ' at Err_Handler.
        On Error GoTo Err_Handler1
        Dim intRows As Long
        Dim strMessage As String = ""
        ' Rebuilt on each run, so PANs found not valid in an earlier run do not carry over; both
        ' record loops add to it.
        InvalidPANList = New List(Of String)
        If LicenseType = VelteNo.TPDNF.License_Type.DEMO_ACTIVE Then
            ' Demo licences are refused once intDemoCounter reaches 10; UpdateCounter is only
            ' called at the very end of a run that completes.
            If intDemoCounter >= 10 Then
                MsgBox("Your 10 Attempt of File Processing in demo version is completed. Please contact Sample Software Services, 555-0100", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Dim strStatus As String = ""
        ' Dir$ returns an empty string when the file is absent, which sends control to the Else
        ' branch.
        If Dir$(Application.StartupPath & "\PANMAster.xml") <> "" Then
            Dim fileFull As String = Application.StartupPath & "\PANMAster.xml"
            ' A new DataSet per run replaces the one loaded by any earlier run.
            dsPANMaster = New DataSet
            dtPANMaster = New DataTable
            dsPANMaster.ReadXml(fileFull)
            ' If the XML holds no table with this name, an empty master is made instead.
            dtPANMaster = dsPANMaster.Tables("PANMaster")
            If IsNothing(dtPANMaster) Then CreateValidPANMaster()
            ' Create new column and add it to the DataTable.
            Dim col As DataColumn
            ' Status and VerificationDate are added only when missing, so the later Select filters
            ' on Status do not fail on master files that lack that column.
            col = New DataColumn("Status")
            If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("Status") Then
                dtPANMaster.Columns.Add(col)
            End If
            ' Create new column and add it to the DataTable.

            Dim col1 As DataColumn
            col1 = New DataColumn("VerificationDate")
            If Not IsNothing(dtPANMaster) And Not dtPANMaster.Columns.Contains("VerificationDate") Then
                dtPANMaster.Columns.Add(col1)
            End If
        Else
            'Createing Empty PAN Master
            CreateValidPANMaster()
        End If

        ' The invalid master is loaded the same way; its Status text is what the record loops read
        ' to mark an INOPERATIVE PAN.
        If Dir$(Application.StartupPath & "\InvalidPANMaster.xml") <> "" Then
            Dim fileFull As String = Application.StartupPath & "\InvalidPANMaster.xml"
            dsInvalidPANMaster = New DataSet
            dtInvalidPANMaster = New DataTable
            dsInvalidPANMaster.ReadXml(fileFull)
            dtInvalidPANMaster = dsInvalidPANMaster.Tables("InvalidPANMaster")
            If IsNothing(dtInvalidPANMaster) Then CreateInvalidPANMaster()
            ' Create new column and add it to the DataTable.
            Dim col As DataColumn
            col = New DataColumn("Status")
            If Not IsNothing(dtInvalidPANMaster) And Not dtInvalidPANMaster.Columns.Contains("Status") Then
                dtInvalidPANMaster.Columns.Add(col)
            End If

            ' Create new column and add it to the DataTable.
            Dim col1 As DataColumn
            col1 = New DataColumn("VerificationDate")
            If Not IsNothing(dtInvalidPANMaster) And Not dtInvalidPANMaster.Columns.Contains("VerificationDate") Then
                dtInvalidPANMaster.Columns.Add(col1)
            End If
        Else
            'Createing Empty PAN Master
            CreateInvalidPANMaster()
        End If

        'Search text file 
        Me.Cursor = Cursors.WaitCursor
        ' Clears the stop flag before the run; blnStop is checked between stages and on each
        ' record, and each check leaves the method at once.
        blnStop = False
        btnStopProcessing.Enabled = True
        ' Both path checks run after the masters are loaded, so a missing path still leaves the
        ' fresh master tables in place.
        If txtTextFilePath.Text = "" Then
            MsgBox("Please Provide the Text File Path ", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default

            Exit Sub
        End If

        ' The CSI path is needed only when the short payment check is ticked, because CheckChallan
        ' reads it for each challan.
        If chkShortPayment.Checked = True And txtCSIFilePath.Text = "" Then
            MsgBox("Please provide the Challan File (CSI) Path as you have opted for Short Payment Report due to mismath of challan", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default

            Exit Sub
        End If
        Dim objsystem As New SystemTPTD
        ' All count labels start at 0 and are later raised through Val of their own text, so the
        ' labels double as the running counters.
        lblPANCount.Text = "0"
        lblInvalidPANCount.Text = "0"
        ' Invalid counts start in indigo and turn red once any record is counted against them.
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

        ' The previous run's table is disposed before LoadTextFile replaces it; a Nothing result
        ' or a table with no rows ends the run.
        If Not (dtFile Is Nothing) Then
            dtFile.Dispose()
        End If
        dtFile = New DataTable
        dtFile = LoadTextFile(txtTextFilePath.Text)
        If dtFile Is Nothing Then
            MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            If dtFile.Rows.Count = 0 Then
                MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        'Checking Text File Selection

        strFY = ""
        strForm = ""
        strFileCreationDate = ""
        strDeductorName = ""
        strQuarter = ""
        strFileTAN = ""
        strDeductorType = ""
        strReturnDueDate = ""
        Dim strFileType As String = ""
        'Getting Material Statistics
        If Val(dtFile.Select("C2='FH'").Length) > 0 Then
            ' Splits C5 as two characters, two characters, then the rest, so "15072024" becomes
            ' "15/07/2024"; CDate parses this string later. A C5 shorter than four characters
            ' raises an error that goes to Err_Handler1.
            strFileCreationDate = dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='FH'")(0)("C5").ToString.Substring(4)
            strFileType = dtFile.Select("C2='FH'")(0)("C4").ToString
        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' A file type of "C" in the FH row is rejected before any totals or checks are computed.
        If strFileType = "C" Then
            MsgBox("Input File given is of Revised Return. Please Input Text file of Original Return only.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The total is reset here and summed from each CD row's C29 below; it later caps the late
        ' filing fee.
        dblTotalTDSDeducted = 0
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Val(dtFile.Select("C2='BH'").Length) > 0 Then
            ' Header values come from the first BH row only; any later BH rows are ignored.
            strFileTAN = dtFile.Select("C2='BH'")(0)("C13")
            ' Builds the year range from the first four characters of C17 and that number plus
            ' one, so a C17 starting "2023" yields "2023-2024".
            strFY = dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4) & "-" & Val(dtFile.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4)) + 1
            strForm = dtFile.Select("C2='BH'")(0)("C5")
            strDeductorName = dtFile.Select("C2='BH'")(0)("C19")
            strQuarter = dtFile.Select("C2='BH'")(0)("C18")
            strDeductorType = dtFile.Select("C2='BH'")(0)("C32")
            ' strMessage takes BH column C26 and is passed on to GetReturnDueDate and to the
            ' interest calculation.
            strMessage = dtFile.Select("C2='BH'")(0)("C26")
            ' Adds C29 of every CD row; Val turns a blank or non-numeric cell into 0.
            For intRows = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                dblTotalTDSDeducted = dblTotalTDSDeducted + Val(dtFile.Select("C2='CD'")(intRows)("C29"))
            Next
        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The year strings compare as text; with the fixed "yyyy-yyyy" shape that matches numeric
        ' order, so "2012-2013" is rejected and "2014-2015" passes.
        If strFY = "" Or strFY < "2013-2014" Then
            MsgBox("Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        ElseIf (LicenseType = License_Type.LICVersionMultiUser Or LicenseType = License_Type.LICVersionSingleUser) AndAlso strFY > LicenseFY Then
            ' Reached only for licensed single or multi user types whose file year is above
            ' LicenseFY, compared as text the same way; the About form is shown before exiting.
            MsgBox("Input File given is of Financial Year greater than your License Financial Year", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            frmAbout.Show()
            frmAbout.BringToFront()
            Exit Sub
        End If


        ' The due date is derived from year, quarter, deductor type, BH C26 and form, and it feeds
        ' the late filing check below.
        strReturnDueDate = GetReturnDueDate(strFY, strQuarter, strDeductorType, strMessage, strForm)
        ' Re-arms the same handler after the due date call.
        On Error GoTo Err_Handler1
        ' Fee and note start empty, so a file created on time, or a run with the check unticked,
        ' reports no late fee.
        dblTotal234EFees = 0
        str234ENote = ""
        If chkLateReturnFiling.Checked = True Then
            lblStatus.Text = "Please wait : Processing Late Return Filing Status"
            lblLRCount.Text = Val(lblLRCount.Text) + 1
            ' Both dates go through CDate, so their day and month order follows the current
            ' culture; a due date that cannot be parsed raises an error into Err_Handler1.
            If CDate(strFileCreationDate) > CDate(strReturnDueDate) Then
                lblInvalidLRCount.Text = Val(lblInvalidLRCount.Text) + 1
                lblInvalidLRCount.ForeColor = Color.Red
                ' The fee is 200 per day late, capped at the file's total TDS. With due date
                ' 31/07/2024 and creation date 10/08/2024 the gap is 10 days, giving 2000, which
                ' falls to 1500 if the CD rows total 1500.
                dblTotal234EFees = 200 * Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate)))
                If dblTotal234EFees > dblTotalTDSDeducted Then
                    dblTotal234EFees = dblTotalTDSDeducted
                End If
                ' The note records the same day count used for the fee.
                str234ENote = "200 * " & Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate))) & "( Max. upto Total TDS Deducted)"
            End If
        End If
        ' Past this point the record checks run only if the file has DD or SD rows; a file with
        ' neither goes straight to the completion steps.
        If blnStop = True Then Exit Sub
        ''Statring  chkPANVerification
        If Val(dtFile.Select("C2='DD'").Length) > 0 Or Val(dtFile.Select("C2='SD'").Length) > 0 Then

            ' Each DD row runs PAN lookup, then short deduction, then late payment; intRows
            ' indexes a fresh Select result each time, so rows are visited in the order Select
            ' returns them.
            For intRows = 0 To Val(dtFile.Select("C2='DD'").Length) - 1
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' A DBNull PAN becomes an empty string, which matches no placeholder and is then
                ' handled like any other unmatched PAN.
                Dim strPAN As String = IIf(IsDBNull(dtFile.Select("C2='DD'")(intRows)("C10")), "", dtFile.Select("C2='DD'")(intRows)("C10"))
                Dim blnValid As Boolean = False
                strStatus = ""
                If chkPANVerification.Checked = True Then
                    lblStatus.Text = "Please wait : Processing PAN Verification for PAN :" + strPAN + "(Deductee Record No. " & (intRows + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                End If
                ' DoEvents lets pending window messages run, so the status label repaints and
                ' other handlers can act while the loop is busy.
                Application.DoEvents()

                'Finding Out Not Available PAN Count
                If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then
                    ' The three placeholder values are counted as PAN not present; all other
                    ' values count as PANs checked.
                    If chkPANNotPresent.Checked = True Then
                        lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                    End If
                Else
                    If chkPANVerification.Checked = True Then
                        lblPANCount.Text = Val(lblPANCount.Text) + 1
                    End If
                End If
                ' A PAN is valid only if dtPANMaster has a row for it whose Status is one of these
                ' exact spellings; any other status, or no row, leaves blnValid False.
                If Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 Then
                    blnValid = True
                    strStatus = ""
                Else
                    ' Placeholders skip the invalid master lookup and are not added to
                    ' InvalidPANList here.
                    If strPAN <> "PANAPPLIED" And strPAN <> "PANINVALID" And strPAN <> "PANNOTAVBL" Then
                        ' strStatus takes the Status of the first matching invalid master row; if
                        ' the PAN is in neither master it stays empty.
                        If Val(dtInvalidPANMaster.Select("PAN='" & strPAN & "' ").Length) > 0 Then
                            strStatus = dtInvalidPANMaster.Select("PAN='" & strPAN & "' ")(0)("Status").ToString
                            blnValid = False
                        End If
                        ' Each unmatched PAN is listed whether or not the invalid master knows it.
                        If InvalidPANList.Contains(Trim(strPAN)) = False Then
                            InvalidPANList.Add(strPAN)
                        End If
                    End If
                End If
                'This Code is mainly created for mark particular records as invalid so that while populating data each record is verified with dataset so in a way 
                'invalid PAN always creates issues further.This code mark them valid so that when record will be populated it will not check once again in dataset
                'part whether it is valid or invalid rather uses this value
                If blnValid = False Then
                    ' The invalid count includes only real PANs, and only when PAN verification is
                    ' ticked, but the row flags below are set either way.
                    If chkPANVerification.Checked = True Then
                        If Not (strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL") Then
                            lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                            lblInvalidPANCount.ForeColor = Color.Red
                        End If
                    End If
                    ' Placeholders are flagged in C61; other PANs in C62, with C86 also set when
                    ' the invalid master status reads INOPERATIVE in any letter case.
                    If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then
                        dtFile.Select("C2='DD'")(intRows)("C61") = 1
                    Else
                        If InvalidPANList.Contains(Trim(strPAN)) = False Then InvalidPANList.Add(strPAN)
                        dtFile.Select("C2='DD'")(intRows)("C62") = 1
                        If Not String.IsNullOrEmpty(strStatus) And strStatus.ToUpper = "INOPERATIVE" Then
                            dtFile.Select("C2='DD'")(intRows)("C86") = 1
                        End If
                    End If

                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If


                Dim strCode As String = ""
                Dim dblRate As Double = 0
                Dim dblTDS As Double = 0
                Dim strSectionCode As String = ""
                Dim strSubSectionCode As String = ""

                Dim stremployeeID As String = ""
                Dim strTransCode As String = ""
                ' Short deduction for DD rows is skipped for form 24Q; 24Q salary rows are checked
                ' in the SD loop, for Q4 only.
                If chkShortDeduction.Checked Then
                    lblStatus.Text = "Please wait : Processing Short Deduction (Deductee Record No. " & (intRows + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString

                    If strForm <> "24Q" Then
                        lblSDCount.Text = Val(lblSDCount.Text) + 1
                        ' C30, C33, C34, C36 and C35 go to the rate lookup as employee flag, code,
                        ' transaction code, section and sub-section; C26 is the value later
                        ' compared with the rate.
                        stremployeeID = dtFile.Select("C2='DD'")(intRows)("C30")
                        strCode = dtFile.Select("C2='DD'")(intRows)("C33")
                        strTransCode = dtFile.Select("C2='DD'")(intRows)("C34")

                        dblTDS = Val(dtFile.Select("C2='DD'")(intRows)("C26"))
                        strSectionCode = dtFile.Select("C2='DD'")(intRows)("C36")
                        strSubSectionCode = dtFile.Select("C2='DD'")(intRows)("C35")
                        Dim strTransDate As String
                        Dim dblTotalPaid As Double = 0
                        Dim dblTotalPaid194C As Double = 0, dblTotalPaid194H As Double = 0, dblTotalPaid194I As Double = 0, dblTotalPaid194J As Double = 0, dblTotalPaid194Q As Double = 0, dblTotalPaid194O As Double = 0
                        ' When C30 is "Y" the amounts are summed over every DD row with the same
                        ' PAN and C30, so the rate lookup receives the combined C22 amount for
                        ' that PAN; otherwise only this row's amounts are used.
                        If stremployeeID = "Y" Then
                            For intRows1 As Integer = 0 To Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'").Length) - 1
                                dblTotalPaid = dblTotalPaid + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C22"))
                                dblTotalPaid194C = dblTotalPaid194C + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C43"))
                                dblTotalPaid194H = dblTotalPaid194H + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C44"))
                                dblTotalPaid194I = dblTotalPaid194I + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C45"))
                                dblTotalPaid194J = dblTotalPaid194J + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C46"))
                                dblTotalPaid194Q = dblTotalPaid194Q + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C47"))
                                dblTotalPaid194O = dblTotalPaid194O + Val(dtFile.Select("C2='DD' And C10='" & strPAN & "' And C30='" & stremployeeID & "'")(intRows1)("C48"))
                            Next
                        Else
                            dblTotalPaid = Val(dtFile.Select("C2='DD'")(intRows)("C22"))
                            dblTotalPaid194C = Val(dtFile.Select("C2='DD'")(intRows)("C43"))
                            dblTotalPaid194H = Val(dtFile.Select("C2='DD'")(intRows)("C44"))
                            dblTotalPaid194I = Val(dtFile.Select("C2='DD'")(intRows)("C45"))
                            dblTotalPaid194J = Val(dtFile.Select("C2='DD'")(intRows)("C46"))
                            dblTotalPaid194Q = Val(dtFile.Select("C2='DD'")(intRows)("C47"))
                            dblTotalPaid194O = Val(dtFile.Select("C2='DD'")(intRows)("C48"))
                        End If


                        ' The transaction date is rebuilt from C23 by the same two, two, rest
                        ' split as the header date.
                        strTransDate = dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(4)
                        ' With a valid PAN the looked-up rate is used as is; the FY1819 routine is
                        ' chosen from "2018-2019", again by text comparison. dblRate starts at 0
                        ' and is read after the call.
                        If blnValid = True Then
                            If strFY >= "2018-2019" Then
                                GetTDSTCSRateFY1819(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                            Else
                                GetTDSTCSRate(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                            End If
                        Else
                            ' For 27EQ from 2017-2018 with a PAN not valid, the looked-up rate is
                            ' doubled with a floor of 5: a rate of 1 becomes 5 and a rate of 5
                            ' becomes 10.
                            If strForm = "27EQ" And strFY >= "2017-2018" Then
                                If strFY >= "2018-2019" Then
                                    GetTDSTCSRateFY1819(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                                Else
                                    GetTDSTCSRate(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                                End If
                                If dblRate * 2 > 5 Then
                                    dblRate = dblRate * 2
                                Else
                                    dblRate = 5
                                End If
                            ElseIf strForm = "27Q" Then
                                If strFY >= "2018-2019" Then
                                    GetTDSTCSRateFY1819(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                                Else
                                    GetTDSTCSRate(strFY, strCode, strPAN, stremployeeID, strTransCode, dblTotalPaid, dblRate, strSectionCode, strForm, strSubSectionCode, strTransDate)
                                End If
                                ' For 27Q the looked-up rate is raised to at least 20, so 10
                                ' becomes 20 and 30 stays 30.
                                If dblRate < 20 Then
                                    dblRate = 20
                                End If
                            Else
                                ' Any other form with a PAN not valid gets a flat 20 without a
                                ' lookup.
                                dblRate = 20
                            End If
                        End If
                        ' A shortfall exists only when C26 is below the expected rate; an equal or
                        ' higher value leaves the row unflagged.
                        If dblTDS < dblRate Then
                            ' For 27Q rows dated from 01/06/2016 with a PAN not valid and C30 of
                            ' "C", section values 21, 27, 31, 49 and 52 are flagged only when any
                            ' of C39 to C42 is empty; every other case in this block flags the
                            ' row.
                            If strForm = "27Q" And CDate(strTransDate) >= CDate("01/06/2016") And blnValid = False Then
                                If dtFile.Select("C2='DD'")(intRows)("C30") = "C" Then
                                    Select Case Val(dtFile.Select("C2='DD'")(intRows)("C36"))
                                        Case 21, 27, 31, 49, 52
                                            If dtFile.Select("C2='DD'")(intRows)("C39") = "" Or dtFile.Select("C2='DD'")(intRows)("C40") = "" Or dtFile.Select("C2='DD'")(intRows)("C41") = "" Or dtFile.Select("C2='DD'")(intRows)("C42") = "" Then
                                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                                lblInvalidSDCount.ForeColor = Color.Red
                                                ' Each flag path stores 1 in C64 and the expected
                                                ' rate in C65.
                                                dtFile.Select("C2='DD'")(intRows)("C64") = 1
                                                dtFile.Select("C2='DD'")(intRows)("C65") = dblRate
                                            End If
                                        Case Else
                                            lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                            lblInvalidSDCount.ForeColor = Color.Red
                                            dtFile.Select("C2='DD'")(intRows)("C64") = 1
                                            dtFile.Select("C2='DD'")(intRows)("C65") = dblRate
                                    End Select
                                Else
                                    lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                    lblInvalidSDCount.ForeColor = Color.Red
                                    dtFile.Select("C2='DD'")(intRows)("C64") = 1
                                    dtFile.Select("C2='DD'")(intRows)("C65") = dblRate
                                End If
                            Else
                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                lblInvalidSDCount.ForeColor = Color.Red
                                dtFile.Select("C2='DD'")(intRows)("C64") = 1
                                dtFile.Select("C2='DD'")(intRows)("C65") = dblRate
                            End If
                        End If
                    End If
                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Late payment interest runs for each DD row regardless of PAN status.
                If chkLatePayment.Checked Then
                    lblStatus.Text = "Please wait : Processing Interest On Late Payment (Deductee Record No. " & (intRows + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                    Application.DoEvents()
                    lblLPCount.Text = Val(lblLPCount.Text) + 1
                    Dim intMonths As Integer = 0, intDays As Integer = 0, strInterval As String = "", strPaidDate As String = "", strDeductionDate As String = "", dblTDSDeducted As Double = 0, strChallanDate As String = "", strTDSPaidDate As String = "", dblTotalInterest As Double = 0
                    Dim blnOtherThanFebMarch As Boolean = False
                    Dim blnToBeCalculated As Boolean = True
                    Dim dblLateDeductionInterest As Double = 0, dblLatePaymentInterest As Double = 0
                    ' Deductor types A and S set blnOtherThanFebMarch; every other type clears it.
                    If strDeductorType = "A" Or strDeductorType = "S" Then
                        blnOtherThanFebMarch = True
                    Else
                        blnOtherThanFebMarch = False
                    End If

                    ' C28 is passed as it stands, while the deduction, TDS paid and challan dates
                    ' are split into two, two, rest form and then normalised to dd/MM/yyyy when
                    ' IsDate accepts them.
                    strPaidDate = dtFile.Select("C2='DD'")(intRows)("C28")
                    strDeductionDate = dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C23").ToString.Substring(4)
                    If IsDate(strDeductionDate) Then
                        strDeductionDate = CDate(strDeductionDate).ToString("dd/MM/yyyy")
                    End If
                    ' An empty C24 leaves strTDSPaidDate empty, and the IsDate test below keeps it
                    ' that way.
                    If dtFile.Select("C2='DD'")(intRows)("C24").ToString <> "" Then
                        strTDSPaidDate = dtFile.Select("C2='DD'")(intRows)("C24").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C24").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(intRows)("C24").ToString.Substring(4)
                    End If
                    If IsDate(strTDSPaidDate) Then
                        strTDSPaidDate = CDate(strTDSPaidDate).ToString("dd/MM/yyyy")
                    End If
                    ' The challan is the first CD row whose C4 equals this DD row's C4; if no CD
                    ' row matches, the (0) index fails and control goes to Err_Handler1.
                    strChallanDate = dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(intRows)("C4"))(0)("C18").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(intRows)("C4"))(0)("C18").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(intRows)("C4"))(0)("C18").ToString.Substring(4)
                    If IsDate(strChallanDate) Then
                        strChallanDate = CDate(strChallanDate).ToString("dd/MM/yyyy")
                    End If
                    ' The deducted amount comes from DD column C17, not from the C26 value used
                    ' for short deduction.
                    dblTDSDeducted = Val(dtFile.Select("C2='DD'")(intRows)("C17"))
                    ' blnEFilingFee is True only for form 27EQ.
                    Dim blnEFilingFee As Boolean = False
                    If strForm = "27EQ" Then
                        blnEFilingFee = True
                    End If
                    ' A "Y" in the challan's C37 clears blnToBeCalculated for the interest
                    ' routine.
                    If dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(intRows)("C4"))(0)("C37").ToString = "Y" Then
                        blnToBeCalculated = False
                    Else
                        blnToBeCalculated = True
                    End If

                    ' The interest routine's results are read back from the variables passed in:
                    ' months, days, both interest parts, interval text and the total.
                    CalculateTDSInterestForProfessional(intMonths, intDays, dblLateDeductionInterest, dblLatePaymentInterest, strInterval, strPaidDate, strDeductionDate, strFY, dblTDSDeducted, strChallanDate, strTDSPaidDate, dblTotalInterest, strMessage, blnEFilingFee, blnOtherThanFebMarch, blnToBeCalculated)
                    ' Only a positive total flags the row: C66 is set to 1 and C67 to C73 receive
                    ' months, days, the two interest parts, challan date, interval and total.
                    If dblTotalInterest > 0 Then
                        lblInvalidLPCount.Text = Val(lblInvalidLPCount.Text) + 1
                        lblInvalidLPCount.ForeColor = Color.Red
                        dtFile.Select("C2='DD'")(intRows)("C66") = 1
                        dtFile.Select("C2='DD'")(intRows)("C67") = intMonths
                        dtFile.Select("C2='DD'")(intRows)("C68") = intDays
                        dtFile.Select("C2='DD'")(intRows)("C69") = dblLateDeductionInterest
                        dtFile.Select("C2='DD'")(intRows)("C70") = dblLatePaymentInterest
                        dtFile.Select("C2='DD'")(intRows)("C71") = strChallanDate
                        dtFile.Select("C2='DD'")(intRows)("C72") = strInterval
                        dtFile.Select("C2='DD'")(intRows)("C73") = dblTotalInterest
                    End If
                End If
            Next
            If blnStop = True Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Challan matching runs after all DD rows and only when the short payment box is
            ' ticked.
            If chkShortPayment.Checked = True Then
                If Val(dtFile.Select("C2='CD'").Length) > 0 Then
                    For intRows = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                        If blnStop = True Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        lblShortPaymentCount.Text = Val(lblShortPaymentCount.Text) + 1
                        lblStatus.Text = "Please wait : Processing Challan Mismatch for Challan  " & (intRows + 1) & " / " & Val(dtFile.Select("C2='CD'").Length).ToString
                        ' DBNull BSR and dates become empty strings, and a DBNull amount becomes 0
                        ' through Val.
                        Dim strBSR As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(intRows)("C16")), "", dtFile.Select("C2='CD'")(intRows)("C16"))
                        Dim strDeductionDate As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(intRows)("C12")), "", dtFile.Select("C2='CD'")(intRows)("C12"))
                        Dim strPaymentDate As String = IIf(IsDBNull(dtFile.Select("C2='CD'")(intRows)("C18")), "", dtFile.Select("C2='CD'")(intRows)("C18"))
                        Dim dblPaidAmount As Double = Val((IIf(IsDBNull(dtFile.Select("C2='CD'")(intRows)("C27")), "", dtFile.Select("C2='CD'")(intRows)("C27"))))
                        'Source is what we get from challan file (CSI File)
                        Dim blnSource As Boolean = objsystem.CheckChallan(strFileTAN, txtCSIFilePath.Text, strBSR, strPaymentDate, strDeductionDate, dblPaidAmount)
                        ' A False result from CheckChallan against the CSI file flags the CD row
                        ' in C63.
                        If blnSource = False Then
                            lblInvalidShortPaymentCount.Text = Val(lblInvalidShortPaymentCount.Text) + 1
                            lblInvalidShortPaymentCount.ForeColor = Color.Red
                            dtFile.Select("C2='CD'")(intRows)("C63") = 1
                        End If
                    Next
                End If
            End If
            If blnStop = True Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Salary rows are checked only for form 24Q in quarter Q4.
            If strForm = "24Q" And strQuarter = "Q4" Then
                For intRows = 0 To Val(dtFile.Select("C2='SD'").Length) - 1
                    If blnStop = True Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    lblStatus.Text = "Please wait : Processing Salary Annexure Short Deduction Record  " & (intRows + 1) & " / " & Val(dtFile.Select("C2='SD'").Length).ToString
                    If chkShortDeduction.Checked = True Then
                        lblSDCount.Text = Val(lblSDCount.Text) + 1
                    End If

                    ' The salary row PAN comes from C7 and goes through the same master lookup as
                    ' the deductee loop.
                    Dim strPAN As String = IIf(IsDBNull(dtFile.Select("C2='SD'")(intRows)("C7")), "", dtFile.Select("C2='SD'")(intRows)("C7"))
                    Dim blnValid As Boolean = False
                    strStatus = ""

                    'Finding Out Not Available PAN Count
                    If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then
                        If chkPANNotPresent.Checked = True Then
                            lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                        End If
                    Else
                        If chkPANVerification.Checked = True Then
                            lblPANCount.Text = Val(lblPANCount.Text) + 1
                        End If
                    End If
                    ' Same status spellings as the deductee loop decide validity.
                    If Val(dtPANMaster.Select("PAN='" & strPAN & "' And (Status = 'VALID' Or Status = 'Valid' Or Status='ACTIVE' Or Status ='VALID AND OPERATIVE' Or Status ='Valid and Operative')").Length) > 0 Then
                        blnValid = True
                        strStatus = ""
                    Else
                        If strPAN <> "PANAPPLIED" And strPAN <> "PANINVALID" And strPAN <> "PANNOTAVBL" Then
                            If Val(dtInvalidPANMaster.Select("PAN='" & strPAN & "' ").Length) > 0 Then
                                strStatus = dtInvalidPANMaster.Select("PAN='" & strPAN & "' ")(0)("Status").ToString
                                blnValid = False
                            End If
                            If InvalidPANList.Contains(Trim(strPAN)) = False Then
                                InvalidPANList.Add(strPAN)
                            End If
                        End If
                    End If
                    ' As in the deductee loop, the count leaves out PANAPPLIED, PANINVALID and
                    ' PANNOTAVBL.
                    If blnValid = False Then
                        ' Here the C62 and C86 flags, and the row removal below, depend on PAN
                        ' verification being ticked; placeholders still get C61 either way.
                        If chkPANVerification.Checked = True Then
                            If Not (strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL") Then
                                lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                                lblInvalidPANCount.ForeColor = Color.Red
                            End If
                            ' When the invalid master status is INVALID and the PAN also has a row
                            ' in dtPANMaster, that first row is removed, and the change is saved
                            ' to PANMAster.xml at the end of the run.
                            If Val(dtPANMaster.Select("PAN='" & strPAN & "'").Length) > 0 Then
                                If Not String.IsNullOrEmpty(strStatus) And strStatus.ToUpper = "INVALID" Then
                                    dtPANMaster.Rows.Remove(dtPANMaster.Select("PAN='" & strPAN & "'")(0))
                                End If
                            End If
                        End If
                        If strPAN = "PANAPPLIED" Or strPAN = "PANINVALID" Or strPAN = "PANNOTAVBL" Then
                            dtFile.Select("C2='SD'")(intRows)("C61") = 1
                        Else
                            If chkPANVerification.Checked = True Then
                                InvalidPANList.Add(strPAN)
                                dtFile.Select("C2='SD'")(intRows)("C62") = 1
                                If Not String.IsNullOrEmpty(strStatus) And strStatus.ToUpper = "INOPERATIVE" Then

                                    dtFile.Select("C2='SD'")(intRows)("C86") = 1

                                End If

                            End If
                        End If
                    End If
                    If blnStop = True Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Dim strSectionCode As String
                    Dim dblSDGrossAmount As Double = 0, dblSDIndividualTax As Double = 0, dblSDEduCess As Double = 0, dblSDSHECess As Double = 0, dblSD87A As Double = 0, dblSDTotalTax As Double = 0, dblSDTaxDeducted As Double = 0, dblSDTaxToBeDeducted As Double = 0, dblSDTaxShortDeduction As Double = 0, dblSD89_16_ii As Double = 0, dblSD89_16_iii As Double = 0, dblSD89 As Double = 0, dblTaxDeducted As Double = 0, dblSDTaxPaid As Double = 0
                    ' Its C4 value also keys the C6 rows read for 16(ii) and 16(iii) below.
                    Dim strSDRate As String = dtFile.Select("C2='SD'")(intRows)("C4")    'Line No. in Quarterly Statement
                    strSectionCode = dtFile.Select("C2='SD'")(intRows)("C10")
                    Dim blnOldRegime As Boolean = False

                    ' C79 sets blnOldRegime: from 2023-2024 it is True only for "N", from
                    ' 2020-2021 only for "Y", and earlier years leave it False.
                    If strFY >= "2023-2024" Then
                        'New Regime of Section 115BAC is Default
                        If CStr(dtFile.Select("C2='SD'")(intRows)("C79")) = "N" Then
                            blnOldRegime = True
                        Else
                            blnOldRegime = False
                        End If
                    ElseIf strFY >= "2020-2021" Then
                        'Old Regime of Section 115BAC is Default
                        If CStr(dtFile.Select("C2='SD'")(intRows)("C79")) = "Y" Then
                            blnOldRegime = True
                        Else
                            blnOldRegime = False
                        End If
                    End If


                    ' Gross amount comes from C23 and tax already deducted from C27; a nonzero C27
                    ' skips the 16(ii) and 16(iii) additions.
                    dblSDGrossAmount = Val(dtFile.Select("C2='SD'")(intRows)("C23"))
                    dblTaxDeducted = Val(dtFile.Select("C2='SD'")(intRows)("C27"))

                    'Getting 89 Chapter VIA Deductions
                    If dtFile.Select("C6='16(ii)' And C4='" & strSDRate & "'").Length > 0 And dblTaxDeducted = 0 Then
                        'This amount should not be restricted to 50,000 but 5000 as Intercom. Intercom is what is specified in @code="16(ii)"
                        dblSD89_16_ii = IIf(Val(dtFile.Select("C6='16(ii)' And C4='" & strSDRate & "'")(0)("C7")) - 5000 > 0, Val(dtFile.Select("C6='16(ii)' And C4='" & strSDRate & "'")(0)("C7")) - 5000, 0)
                    End If
                    ' 16(iii) adds whatever exceeds 2500, so 4000 adds 1500 and 2000 adds nothing.
                    If dtFile.Select("C6='16(iii)' And C4='" & strSDRate & "'").Length > 0 And dblTaxDeducted = 0 Then
                        dblSD89_16_iii = IIf(Val(dtFile.Select("C6='16(iii)' And C4='" & strSDRate & "'")(0)("C7")) - 2500 > 0, Val(dtFile.Select("C6='16(iii)' And C4='" & strSDRate & "'")(0)("C7")) - 2500, 0)
                    End If
                    ' The base is the gross plus both excesses; it drives the tax, the subtraction
                    ' slabs and the 20 percent floor.
                    dblSD89 = dblSDGrossAmount + dblSD89_16_ii + dblSD89_16_iii
                    ' blnOldRegime True selects CalculateTaxUnderSec115BAC and False selects
                    ' CalculateTax; both take section code, base and PAN.
                    If blnOldRegime = True Then
                        dblSDIndividualTax = CalculateTaxUnderSec115BAC(strSectionCode, dblSD89, strPAN)
                    Else
                        dblSDIndividualTax = CalculateTax(strSectionCode, dblSD89, strPAN)
                    End If
                    ' C29 is the tax paid, subtracted at the end to get the shortfall.
                    dblSDTaxPaid = Val(dtFile.Select("C2='SD'")(intRows)("C29"))

                    ' The ladder compares the last four characters of strFY, the closing year, as
                    ' text; the first three rungs need blnOldRegime True, so rows from later years
                    ' with it False fall to the "2020" rung.
                    If blnOldRegime = True And Strings.Right(strFY, 4) >= "2026" Then
                        ' A base up to 1200000 subtracts the tax capped at 60000; above that, when
                        ' tax is at least 60000, the subtraction is the tax less the excess base,
                        ' floored at 0. Base 1210000 and tax 61500 subtract 51500, leaving 10000.
                        If dblSD89 <= 1200000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 60000, 60000, dblSDIndividualTax)
                        ElseIf dblSDIndividualTax >= 60000 And dblSD89 > 1200000 Then
                            dblSD87A = 0
                            ' Both tax and base are rounded to whole units before the excess is
                            ' taken.
                            dblSD87A = Math.Round(dblSDIndividualTax, 0) - (Math.Round(dblSD89, 0) - 1200000)
                            If dblSD87A < 0 Then
                                dblSD87A = 0
                            End If
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf blnOldRegime = True And Strings.Right(strFY, 4) >= "2025" Then
                        ' Same shape with a 700000 limit and 25000 cap, while the excess branch
                        ' needs tax of at least 20000: base 710000 and tax 26000 subtract 16000,
                        ' leaving 10000.
                        If dblSD89 <= 700000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 25000, 25000, dblSDIndividualTax)
                        ElseIf dblSDIndividualTax >= 20000 And dblSD89 > 700000 Then
                            dblSD87A = 0
                            dblSD87A = Math.Round(dblSDIndividualTax, 0) - (Math.Round(dblSD89, 0) - 700000)
                            If dblSD87A < 0 Then
                                dblSD87A = 0
                            End If
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf blnOldRegime = True And Strings.Right(strFY, 4) >= "2024" Then
                        ' Same again, with the excess branch needing tax of at least 25000.
                        If dblSD89 <= 700000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 25000, 25000, dblSDIndividualTax)
                        ElseIf dblSDIndividualTax >= 25000 And dblSD89 > 700000 Then
                            dblSD87A = 0
                            dblSD87A = Math.Round(dblSDIndividualTax, 0) - (Math.Round(dblSD89, 0) - 700000)
                            If dblSD87A < 0 Then
                                dblSD87A = 0
                            End If
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf Strings.Right(strFY, 4) >= "2020" Then
                        ' From this rung down there is no excess branch: base 500000 with tax
                        ' 13000 subtracts 12500, while base 500001 subtracts nothing.
                        If dblSD89 <= 500000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 12500, 12500, dblSDIndividualTax)
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf Strings.Right(strFY, 4) >= "2018" Then
                        If dblSD89 <= 350000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 2500, 2500, dblSDIndividualTax)
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf Strings.Right(strFY, 4) >= "2017" Then
                        If dblSD89 <= 500000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 5000, 5000, dblSDIndividualTax)
                        Else
                            dblSD87A = 0
                        End If
                    ElseIf Strings.Right(strFY, 4) >= "2014" Then
                        If dblSD89 <= 500000 Then
                            dblSD87A = IIf(dblSDIndividualTax > 2000, 2000, dblSDIndividualTax)
                        Else
                            dblSD87A = 0
                        End If
                    Else
                        ' Closing years before 2014 get nothing subtracted.
                        dblSD87A = 0
                    End If

                    ' The subtraction can bring the total to 0 but not below, since it never
                    ' exceeds the tax.
                    dblSDTotalTax = dblSDIndividualTax - dblSD87A
                    Dim bln87A As Boolean = False
                    ' For a PAN not valid, with verification ticked, the total is raised to 20
                    ' percent of the base once the base passes a limit set by section code and
                    ' year; raising it zeroes the subtraction and sets bln87A, which later skips
                    ' the cess.
                    If blnValid = False And chkPANVerification.Checked = True Then
                        If strSectionCode = "O" And dblSD89 > 500000 Then
                            ' Example: code O, base 600000 and total 30000, which is below 120000,
                            ' so the total becomes 120000.
                            Dim dlb500 As Double = dblSD89 * 0.2
                            If dblSDTotalTax < dlb500 Then
                                dblSDTotalTax = dlb500
                                dblSD87A = 0
                                bln87A = True
                            End If
                        ElseIf strSectionCode = "S" Then
                            ' Code S uses a limit of 300000 from closing year 2015 and 250000 for
                            ' 2014; other codes use 250000 and 200000.
                            If Strings.Right(strFY, 4) >= "2015" Then
                                If dblSD89 > 300000 Then
                                    Dim dlb500 As Double = dblSD89 * 0.2
                                    If dblSDTotalTax < dlb500 Then
                                        dblSDTotalTax = dlb500
                                        bln87A = True
                                        dblSD87A = 0
                                    End If
                                End If
                            ElseIf Strings.Right(strFY, 4) >= "2014" Then
                                If dblSD89 > 250000 Then
                                    Dim dlb500 As Double = dblSD89 * 0.2
                                    If dblSDTotalTax < dlb500 Then
                                        dblSDTotalTax = dlb500
                                        bln87A = True
                                        dblSD87A = 0
                                    End If
                                End If
                            End If
                        Else
                            If Strings.Right(strFY, 4) >= "2015" Then
                                If dblSD89 > 250000 Then
                                    Dim dlb500 As Double = dblSD89 * 0.2
                                    If dblSDTotalTax < dlb500 Then
                                        dblSDTotalTax = dlb500
                                        bln87A = True
                                        dblSD87A = 0
                                    End If
                                End If
                            ElseIf Strings.Right(strFY, 4) >= "2014" Then
                                If dblSD89 > 200000 Then
                                    Dim dlb500 As Double = dblSD89 * 0.2
                                    If dblSDTotalTax < dlb500 Then
                                        dblSDTotalTax = dlb500
                                        bln87A = True
                                        dblSD87A = 0
                                    End If
                                End If
                            End If

                        End If
                    End If

                    ' The CalcIndividualSC result is rounded to whole units before it enters the
                    ' cess.
                    dblSDSHECess = CalcIndividualSC(strSectionCode, dblSDTotalTax, dblSD89, blnOldRegime)
                    dblSDSHECess = Math.Round(dblSDSHECess, 0)
                    ' Cess is 4 percent from 2018-2019 and 3 percent before, on tax plus that
                    ' amount, rounded: 100000 plus 0 gives 4000. It stays 0 when the 20 percent
                    ' floor applied.
                    If bln87A = False Then
                        If strFY >= "2018-2019" Then
                            dblSDEduCess = Math.Round(((dblSDTotalTax + dblSDSHECess) * 0.04), 0)
                        Else
                            dblSDEduCess = Math.Round(((dblSDTotalTax + dblSDSHECess) * 0.03), 0)
                        End If
                    End If

                    ' Example: 100000 + 0 + 4000 = 104000 due; with 50000 in C27 the remainder is
                    ' 54000, and with 40000 in C29 the shortfall is 14000, so the row is flagged.
                    dblSDTaxToBeDeducted = dblSDTotalTax + dblSDSHECess + dblSDEduCess
                    dblSDTaxDeducted = Math.Round(dblSDTaxToBeDeducted - dblTaxDeducted, 0)
                    dblSDTaxShortDeduction = dblSDTaxDeducted - dblSDTaxPaid
                    If dblSDTaxShortDeduction > 0 Then
                        If chkShortDeduction.Checked = True Then
                            lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                            lblInvalidSDCount.ForeColor = Color.Red
                        End If
                        ' C64 and the breakdown in C74 to C85 are written whenever there is a
                        ' shortfall, and the check box only controls the count; the C79 write
                        ' replaces the regime value read from that cell earlier.
                        dtFile.Select("C2='SD'")(intRows)("C64") = 1
                        dtFile.Select("C2='SD'")(intRows)("C74") = dblSDIndividualTax
                        dtFile.Select("C2='SD'")(intRows)("C75") = dblSDSHECess
                        dtFile.Select("C2='SD'")(intRows)("C76") = dblSDEduCess
                        dtFile.Select("C2='SD'")(intRows)("C77") = dblSD87A
                        dtFile.Select("C2='SD'")(intRows)("C78") = dblSDTotalTax
                        dtFile.Select("C2='SD'")(intRows)("C79") = dblSDTaxToBeDeducted
                        dtFile.Select("C2='SD'")(intRows)("C80") = dblSDTaxDeducted
                        dtFile.Select("C2='SD'")(intRows)("C81") = dblSDTaxShortDeduction
                        dtFile.Select("C2='SD'")(intRows)("C82") = dblSD89_16_ii
                        dtFile.Select("C2='SD'")(intRows)("C83") = dblSD89_16_iii
                        dtFile.Select("C2='SD'")(intRows)("C84") = dblSD89
                        dtFile.Select("C2='SD'")(intRows)("C85") = IIf(blnOldRegime, "Y", "N")

                    End If


                Next
            End If
        End If
        ' Reached only when no stop or error ended the run.
        lblStatus.Text = "Processing Completed Succefully"
        ' UpdateCounter runs only for demo licences and only on runs that reach this line.
        If LicenseType = VelteNo.TPDNF.License_Type.DEMO_ACTIVE Then
            UpdateCounter()
        End If
        ' Saves the PANMaster table with its schema, including any rows removed in the SD loop;
        ' dtInvalidPANMaster is not written back.
        dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath & "\PANMAster.xml", XmlWriteMode.WriteSchema)
' A run that finishes falls through into this block, so both success and handled errors enable the
' report button and restore the cursor.
Err_Handler:
        btnViewReport.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
' Err.Description supplies the message text; Resume Err_Handler clears the error and continues at
' the shared cleanup.
Err_Handler1:
        lblStatus.Text = "Processing Incomplete due to error in processing"
        MsgBox("Error at ProcessReturnFileForDefaults : " & Err.Description)
        Resume Err_Handler
    End Sub

End Class
