' Runs one full processing pass over a return text file: it checks the licence and the file's FH
' and BH headers, then scores every DD deductee record for PAN status, short deduction and
' late-payment interest. When chosen, it also checks every CD challan record for a challan
' mismatch, and for a Q4 24Q file it recomputes tax for every SD salary record to find a
' shortfall. Findings are written back into dtFile as flag and value columns from C61 upward, and
' counted in the form's paired total and red "invalid" labels. A PAN cache, dtPANMaster, is loaded
' from PANMAster.xml first, read and extended per record, and saved back only when the pass
' reaches its end. Records are re-fetched by record type and position with dtFile.Select
' throughout, so each filtered order has to stay the same for the whole pass. A runtime error goes
' to ErrLabel, which reports it and then joins the normal exit that re-enables the report button.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments. Its input is the form's path boxes, its check boxes and its form-level
    ''' fields, and its output goes to dtFile, dtPANMaster and the count labels. The check boxes are
    ''' read again on every record rather than once at the start, and Application.DoEvents runs
    ''' inside the loop, so each record uses whatever box state holds at that moment.
    ''' </summary>
    Private Sub ProcessingWithPANVerificationWithoutTRACES()
        ' check if daily limit of file processing is achieved in case of demo
        On Error GoTo ErrLabel
        ' One shared counter for every loop below: the CD sum, the DD loop, the CD challan loop
        ' and the SD loop. Each loop resets it through its For statement.
        Dim struction As Long
        ' Filled from BH column C26 and passed unchanged to both GetReturnDueDate and
        ' CalculateTDSInterestForProfessional.
        Dim strTempPenalty As String = ""
        ' The demo limit applies only to the DEMO_ACTIVE licence type. Other licence types skip
        ' straight to processing.
        If LicenseType = License_Type.DEMO_ACTIVE Then
            ' Blocks only when the counter is exactly 10. Nothing in this method increases it
            ' before UpdateCounter runs at the end of a completed pass.
            If intDemoCounter = 10 Then
                MsgBox("Your 10 Attempt of File Processing in demo version is completed. Please contact Contoso Tax Services, 0000-0000000", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' create blank PANAMSTER table
        If Dir(Application.StartupPath & "\PANMAster.xml") <> "" Then
            ' Replaces the cache dataset and table on every run, so PANs added in earlier runs
            ' survive only through the saved XML. If the XML holds no table named PANMAster,
            ' Tables returns Nothing and the check below catches it.
            Dim file As String = Application.StartupPath & "\PANMAster.xml" : dsPANMaster = New DataSet : dtPANMaster = New DataTable : dsPANMaster.ReadXml(file) : dtPANMaster = dsPANMaster.Tables("PANMAster")
            If IsNothing(dtPANMaster) Then CreateValidPANMaster()
        Else
            ' With no XML file yet, the cache table is built by CreateValidPANMaster instead of
            ' being read.
            CreateValidPANMaster()
        End If
        ' End PANMaster table
        Me.Cursor = Cursors.WaitCursor
        ' Clears any stop request left from an earlier run. blnStop is then polled at each stage
        ' and on each record, and when it is True the method returns early, leaving dtFile flagged
        ' only up to that point.
        blnStop = False
        btnStopProcessing.Enabled = True
        ' Every early Exit Sub from here on returns without passing ExitLabel, so btnViewReport is
        ' only enabled by a run that finishes or by an error.
        If (txtTextFilePath.Text = "") Then
            MsgBox("Please Provide the Text File Path ", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The short-payment check reads challans from the CSI file given in txtCSIFilePath, so
        ' that path is required before any work starts.
        If (chkShortPayment.Checked = True And txtCSIFilePath.Text = "") Then
            MsgBox("Please provide the Challan File (CSI) Path as you have opted for Short Payment Report due to mismath of challan", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The same instance serves the connection test here and the per-challan CheckChallan calls
        ' in the short-payment loop.
        Dim objSystemTPTD As New SystemTPTD
        ' Online PAN verification needs a live connection. When IsConnectionAvailable fails, the
        ' box is unticked and the user must start again, so the run never silently falls back to
        ' CheckPan.
        If chkPANVerification.Checked = True Then
            If objSystemTPTD.IsConnectionAvailable() = False Then
                MsgBox("Internet connection not responding. PAN Verfication will not work. PAN Verification is uncheck now. Please start the process again", MsgBoxStyle.Information)
                chkPANVerification.Checked = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        ' Each check has a total label and an invalid label. The invalid labels start at "0" in
        ' Indigo and turn Red once any record fails that check.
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
        ' Frees the table from the previous run before the new file is loaded into the same
        ' form-level field.
        If IsNothing(dtFile) = False Then
            dtFile.Dispose()
        End If
        dtFile = New DataTable
        ' Call the function to load Text file in Datatable
        dtFile = LoadTextFile(txtTextFilePath.Text)
        If IsNothing(dtFile) Then
            MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If dtFile.Rows.Count = 0 Then
            MsgBox("File not Loaded properly or is an invalid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' load File BH a Batch Header Where PAN To Verify, Amount To Check, Short Pyt To check etc.
        strFY = ""
        strForm = ""
        strFileCreationDate = ""
        strDeductorName = ""
        strQuarter = ""
        strFileTAN = ""
        strDeductorType = ""
        strReturnDueDate = ""
        Dim strRevisedReturn As String = ""

        If Val(dtFile.Select("C2='FH'").Length) > 0 Then
            ' Reformats FH column C5 from ddMMyyyy to dd/MM/yyyy. For example, "15052019" becomes
            ' "15/05/2019". A C5 shorter than 4 characters makes Substring fail and goes to
            ' ErrLabel.
            strFileCreationDate = dtFile.Select("C2='FH'")(0).Item("C5").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='FH'")(0).Item("C5").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='FH'")(0).Item("C5").ToString.Substring(4)
            strRevisedReturn = dtFile.Select("C2='FH'")(0).Item("C4").ToString
        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' FH column C4 equal to "C" marks a revised return, and only original returns are
        ' accepted.
        If strRevisedReturn = "C" Then
            MsgBox("Input File given is of Revised Return. Please Input Text file of Original Return only.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Reset before the BH block sums all challan amounts into it. The total later caps the
        ' late-filing fee.
        dblTotalTDSDeducted = 0
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Val(dtFile.Select("C2='BH'").Length) > 0 Then
            strFileTAN = dtFile.Select("C2='BH'")(0).Item("C13")
            ' Builds the financial year from the first four characters of BH column C17. For
            ' example, "201819..." gives "2018" and Val("2018") + 1 gives 2019, so strFY is
            ' "2018-2019". Every later year test compares this fixed-width string as text.
            strFY = dtFile.Select("C2='BH'")(0).Item("C17").ToString.Substring(0, 4) & "-" & (Val(dtFile.Select("C2='BH'")(0).Item("C17").ToString.Substring(0, 4)) + 1)
            strForm = dtFile.Select("C2='BH'")(0).Item("C5")
            strDeductorName = dtFile.Select("C2='BH'")(0).Item("C19")
            strQuarter = dtFile.Select("C2='BH'")(0).Item("C18")
            strDeductorType = dtFile.Select("C2='BH'")(0).Item("C32")
            strTempPenalty = dtFile.Select("C2='BH'")(0).Item("C26")
            ' Adds column C29 of every CD challan row into dblTotalTDSDeducted. With no CD rows
            ' the loop runs zero times and the total stays 0.
            For struction = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                dblTotalTDSDeducted = dblTotalTDSDeducted + Val(dtFile.Select("C2='CD'")(struction).Item("C29"))
            Next struction
        Else
            MsgBox("Input File given is not valid file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Plain string comparison works here only because both sides use the same "yyyy-yyyy"
        ' layout. For example, "2012-2013" sorts before "2013-2014" and is rejected.
        If (strFY = "" Or strFY < "2013-2014") Then
            MsgBox("Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If LicenseType = License_Type.LICVersionMultiUser Or LicenseType = License_Type.LICVersionSingleUser Then
            ' Same text comparison against the licensed year. A file newer than the licence opens
            ' frmAbout instead of processing.
            If strFY > LicenseFY Then
                MsgBox("Input File given is of Financial Year greater than your License Financial Year", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                frmAbout.Show()
                frmAbout.BringToFront()
                Exit Sub
            End If
        End If
        ' The due date returned here is later parsed with CDate and compared with the file
        ' creation date, so it has to be a date string.
        strReturnDueDate = GetReturnDueDate(strFY, strQuarter, strDeductorType, strTempPenalty, "")
        On Error GoTo ErrLabel
        dblTotal234EFees = 0
        str234ENote = ""
        ' Late filing is judged once per file, not per record. lblLRCount goes up by exactly 1 and
        ' the invalid count by at most 1.
        If chkLateReturnFiling.Checked = True Then
            lblStatus.Text = "Please wait : Processing Late Return Filing Status"
            lblLRCount.Text = Val(lblLRCount.Text) + 1
            If CDate(strFileCreationDate) > CDate(strReturnDueDate) Then
                lblInvalidLRCount.Text = Val(lblInvalidLRCount.Text) + 1
                lblInvalidLRCount.ForeColor = Color.Red
                ' The fee is 200 per day between the due date and the file creation date. For
                ' example, a due date of 31/07/2019 and a file created on 10/08/2019 give 10 days
                ' and a fee of 2000. If the TDS total is 1500, the next step caps the fee at 1500.
                dblTotal234EFees = (200 * Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate))))
                If dblTotal234EFees > dblTotalTDSDeducted Then
                    dblTotal234EFees = dblTotalTDSDeducted
                End If
                ' Note text shown with the fee. The "Max." wording describes the cap applied just
                ' above, not a second calculation.
                str234ENote = "200 * " & Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate))) & "( Max. upto Total TDS Deducted)"
            End If
        End If

        If blnStop = True Then
            Exit Sub
        End If
        ' Main deductee pass. Each DD row is fetched as dtFile.Select("C2='DD'")(struction). The
        ' writes below touch only flag columns, never C2, so the filtered list and the index stay
        ' aligned for the whole loop.
        If Val(dtFile.Select("C2='DD'").Length) > 0 Then
            For struction = 0 To Val(dtFile.Select("C2='DD'").Length) - 1
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Dim blnPANExist As Boolean = False
                Dim strDeducteePAN As String
                ' A null PAN becomes "". That value is then neither a marker nor found in the
                ' cache, so it goes to the online check or to CheckPan like any other PAN.
                strDeducteePAN = IIf(IsDBNull(dtFile.Select("C2='DD'")(struction).Item("C10")) = True, "", dtFile.Select("C2='DD'")(struction).Item("C10"))
                If chkPANVerification.Checked = True Then
                    lblStatus.Text = "Please wait : Processing PAN Verification for PAN :" & strDeducteePAN & "(Deductee Record No. " & (struction + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                End If
                ' Lets the form repaint and handle clicks between records, which is how a stop
                ' request can reach blnStop during a long file.
                Application.DoEvents()
                ' The three marker values stand for a missing PAN and are counted under "no PAN"
                ' only when that box is ticked. Any other value counts toward PAN verification
                ' only when that box is ticked.
                If strDeducteePAN = "PANAPPLIED" Or strDeducteePAN = "PANINVALID" Or strDeducteePAN = "PANNOTAVBL" Then
                    If chkPANNotPresent.Checked = True Then
                        lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                    End If
                Else
                    If chkPANVerification.Checked = True Then
                        lblPANCount.Text = Val(lblPANCount.Text) + 1
                    End If
                End If
                ' A PAN already in the cache is treated as valid with no further check, whichever
                ' boxes are ticked.
                If Val(dtPANMaster.Select("PAN='" & strDeducteePAN & "'").Length) > 0 Then
                    blnPANExist = True
                Else
                    ' Marker values are never checked, so blnPANExist stays False for them. Real
                    ' PANs go to the online check when verification is ticked, and to CheckPan
                    ' otherwise.
                    If strDeducteePAN <> "PANAPPLIED" And strDeducteePAN <> "PANINVALID" And strDeducteePAN <> "PANNOTAVBL" Then
                        If chkPANVerification.Checked = True Then
                            blnPANExist = PANValidation.CheckPANExist(strDeducteePAN)
                        Else
                            blnPANExist = CheckPan(strDeducteePAN)
                        End If
                    End If
                End If
                ' Only PANs confirmed while verification is ticked are added to the cache. The
                ' duplicate guard keeps each PAN to one row, so a PAN repeated across records is
                ' fetched online once.
                If blnPANExist = True Then
                    If chkPANVerification.Checked = True Then
                        If Val(dtPANMaster.Select("PAN='" & strDeducteePAN & "'").Length) = 0 Then
                            Dim drnew As DataRow
                            drnew = dtPANMaster.NewRow
                            drnew.Item("PAN") = strDeducteePAN
                            dtPANMaster.Rows.Add(drnew)
                        End If
                    End If
                Else
                    If chkPANVerification.Checked = True Then
                        If strDeducteePAN <> "PANAPPLIED" And strDeducteePAN <> "PANINVALID" And strDeducteePAN <> "PANNOTAVBL" Then
                            lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                            lblInvalidPANCount.ForeColor = Color.Red
                        End If
                    End If
                    ' A failed PAN sets one flag. C61 marks a marker value and C62 marks a
                    ' real-looking PAN that failed, so a record never carries both.
                    If strDeducteePAN = "PANAPPLIED" Or strDeducteePAN = "PANINVALID" Or strDeducteePAN = "PANNOTAVBL" Then
                        dtFile.Select("C2='DD'")(struction).Item("C61") = 1
                    Else
                        dtFile.Select("C2='DD'")(struction).Item("C62") = 1
                    End If
                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Reset for every record. The short-deduction block fills these values, and the
                ' late-payment block reuses strPaymentCode with a different column.
                Dim strSectionCode As String = ""
                Dim dblTotalExemption As Double = 0
                Dim dblApplicableThreshold As Double = 0
                Dim strDeducteeType As String = ""
                Dim strTaxDeductDate As String = ""
                Dim strPaymentCode As String = ""
                Dim strDeducteeResidence As String = ""
                ' code to process Short Deduction Case
                If chkShortDeduction.Checked = True Then
                    lblStatus.Text = "Please wait : Processing Short Deduction (Deductee Record No. " & (struction + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                    ' 24Q deductee rows are skipped here. Salary short deduction for 24Q is worked
                    ' out from the SD records further down.
                    If strForm <> "24Q" Then
                        lblSDCount.Text = Val(lblSDCount.Text) + 1
                        strDeducteeType = dtFile.Select("C2='DD'")(struction).Item("C30")
                        strSectionCode = dtFile.Select("C2='DD'")(struction).Item("C33")
                        strTaxDeductDate = dtFile.Select("C2='DD'")(struction).Item("C34")
                        dblTotalExemption = Val(dtFile.Select("C2='DD'")(struction).Item("C26"))
                        strPaymentCode = dtFile.Select("C2='DD'")(struction).Item("C36")
                        strDeducteeResidence = dtFile.Select("C2='DD'")(struction).Item("C35")
                        Dim dblNetPaid As Double = 0, dblNetTDS As Double = 0, dblNetSur As Double = 0, dblNetEducess As Double = 0, dblNetSHEducess As Double = 0
                        Dim dblTotPaid As Double = 0, dblTotTDS As Double = 0, dblTotSur As Double = 0, dblTotEducess As Double = 0, dblTotSHEducess As Double = 0

                        ' Deductee type "Y" totals the amounts from all DD rows sharing this PAN
                        ' and this type. Any other type uses only the current row. The PAN is
                        ' placed inside the filter string as it stands.
                        If strDeducteeType = "Y" Then
                            For struction1 As Integer = 0 To Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'").Length) - 1
                                dblNetPaid = dblNetPaid + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C22"))
                                dblNetTDS = dblNetTDS + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C43"))
                                dblNetSur = dblNetSur + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C44"))
                                dblNetEducess = dblNetEducess + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C45"))
                                dblNetSHEducess = dblNetSHEducess + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C46"))
                                dblTotPaid = dblTotPaid + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C47"))
                                dblTotTDS = dblTotTDS + Val(dtFile.Select("C2='DD' And C10='" & strDeducteePAN & "' And C30='" & strDeducteeType & "'")(struction1).Item("C48"))
                            Next struction1
                        Else
                            dblNetPaid = Val(dtFile.Select("C2='DD'")(struction).Item("C22"))
                            dblNetTDS = Val(dtFile.Select("C2='DD'")(struction).Item("C43"))
                            dblNetSur = Val(dtFile.Select("C2='DD'")(struction).Item("C44"))
                            dblNetEducess = Val(dtFile.Select("C2='DD'")(struction).Item("C45"))
                            dblNetSHEducess = Val(dtFile.Select("C2='DD'")(struction).Item("C46"))
                            dblTotPaid = Val(dtFile.Select("C2='DD'")(struction).Item("C47"))
                            dblTotTDS = Val(dtFile.Select("C2='DD'")(struction).Item("C48"))
                        End If

                        ' Deduction date from C23 as dd/MM/yyyy. It is passed to the rate lookup
                        ' along with the raw C34 value held in strTaxDeductDate, and the 27Q
                        ' exception below tests it against 01/06/2016.
                        Dim strTaxDeductDate2 As String = dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(4)
                        ' With a valid PAN, the rate routine is chosen by year: FY 2018-19 onward
                        ' uses GetTDSTCSRateFY1819 and earlier years use GetTDSTCSRate.
                        ' dblApplicableThreshold is passed to it and is what the comparison below
                        ' reads.
                        If blnPANExist = True Then
                            If strFY >= "2018-2019" Then
                                GetTDSTCSRateFY1819(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                                    , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                            Else
                                GetTDSTCSRate(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                              , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                            End If
                        Else
                            ' Without a valid PAN, 27EQ from FY 2017-18 and 27Q still call the
                            ' rate routine and then adjust the result. Every other form gets a
                            ' flat 20.
                            If strForm = "27EQ" And strFY >= "2017-2018" Then ' Code to calculate else rate for 27EQ for exchange deduction
                                If strFY >= "2018-2019" Then
                                    GetTDSTCSRateFY1819(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                                    , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                                Else
                                    GetTDSTCSRate(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                                  , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                                End If
                                ' For 27EQ the result is doubled with a floor of 5. For example, 1
                                ' becomes 2 and then the floor makes it 5, while 4 becomes 8.
                                If dblApplicableThreshold * 2 > 5 Then
                                    dblApplicableThreshold = dblApplicableThreshold * 2
                                Else
                                    dblApplicableThreshold = 5
                                End If
                            ElseIf strForm = "27Q" Then
                                If strFY >= "2018-2019" Then
                                    GetTDSTCSRateFY1819(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                                , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                                Else
                                    GetTDSTCSRate(strFY, strSectionCode, strDeducteePAN, strDeducteeType, strTaxDeductDate, dblNetPaid _
                                              , dblApplicableThreshold, strPaymentCode, strForm, strDeducteeResidence, strTaxDeductDate2)
                                End If
                                ' For 27Q the result is raised to at least 20. For example, 10
                                ' becomes 20, while 30 stays 30.
                                If dblApplicableThreshold < 20 Then
                                    dblApplicableThreshold = 20
                                End If
                            Else
                                dblApplicableThreshold = 20 ' default to 20
                            End If
                        End If
                        ' A shortfall is a C26 value below the threshold worked out above. A
                        ' flagged record gets C64 = 1 and the threshold copied into C65.
                        If dblTotalExemption < dblApplicableThreshold Then
                            ' code to check if 27Q and PBD is more than 1.6.2016 and deductee is not having valid PAN then check either he is individual giving rent
                            ' > 10 lakh per year in nature of Rent - Plant and machinery Hire charges then default ignore Section 194I(a) else force challan mismath
                            If strForm = "27Q" And CDate(strTaxDeductDate2) >= CDate("01/06/2016") And blnPANExist = False Then
                                ' The one exemption applies only to 27Q, a deduction date on or
                                ' after 01/06/2016, no valid PAN and type "C" in C30. Even then
                                ' the record is spared only when C36 is one of the listed codes
                                ' and C39 to C42 are all filled.
                                If dtFile.Select("C2='DD'")(struction).Item("C30") = "C" Then
                                    Select Case Val(dtFile.Select("C2='DD'")(struction).Item("C36"))
                                        Case 21, 27, 31, 49, 52
                                            ' Any one empty field among C39 to C42 is enough to
                                            ' flag the record. If all four are present, the record
                                            ' is left unflagged.
                                            If dtFile.Select("C2='DD'")(struction).Item("C39") = "" Or dtFile.Select("C2='DD'")(struction).Item("C40") = "" Or dtFile.Select("C2='DD'")(struction).Item("C41") = "" Or dtFile.Select("C2='DD'")(struction).Item("C42") = "" Then
                                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                                lblInvalidSDCount.ForeColor = Color.Red
                                                dtFile.Select("C2='DD'")(struction).Item("C64") = 1
                                                dtFile.Select("C2='DD'")(struction).Item("C65") = dblApplicableThreshold
                                            End If
                                        Case Else
                                            lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                            lblInvalidSDCount.ForeColor = Color.Red
                                            dtFile.Select("C2='DD'")(struction).Item("C64") = 1
                                            dtFile.Select("C2='DD'")(struction).Item("C65") = dblApplicableThreshold
                                    End Select
                                Else
                                    lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                    lblInvalidSDCount.ForeColor = Color.Red
                                    dtFile.Select("C2='DD'")(struction).Item("C64") = 1
                                    dtFile.Select("C2='DD'")(struction).Item("C65") = dblApplicableThreshold
                                End If
                            Else
                                lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                                lblInvalidSDCount.ForeColor = Color.Red
                                dtFile.Select("C2='DD'")(struction).Item("C64") = 1
                                dtFile.Select("C2='DD'")(struction).Item("C65") = dblApplicableThreshold
                            End If
                        End If
                    End If
                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Late-payment interest runs for every DD record when its box is ticked, including
                ' 24Q records and whatever the PAN result was.
                If chkLatePayment.Checked = True Then ' check if late payment is to be processed
                    lblStatus.Text = "Please wait : Processing Interest On Late Payment (Deductee Record No. " & (struction + 1).ToString & "/" & Val(dtFile.Select("C2='DD'").Length).ToString
                    Application.DoEvents()
                    lblLPCount.Text = Val(lblLPCount.Text) + 1
                    Dim intInterestOnTDS As Integer = 0
                    Dim intInterestOnTDSLate As Integer = 0
                    Dim dtCalc1 As Double
                    Dim dtCalc11 As Double
                    Dim strInterestNote As String = ""
                    Dim strTaxDeposDate As String = ""
                    Dim dblNetTDS As Double = 0
                    Dim strTaxDeposDate1 As String = ""
                    Dim dblLateDedInt As Double = 0
                    Dim blnInterestOnDeduction1 As Boolean = False
                    Dim bln1Apr2021 As Boolean = True

                    ' Deductor types "A" and "S" switch on the deduction-interest option passed to
                    ' the calculation. Every other type switches it off.
                    If strDeductorType = "A" Or strDeductorType = "S" Then
                        blnInterestOnDeduction1 = True
                    Else
                        blnInterestOnDeduction1 = False
                    End If
                    ' Unlike the short-deduction block, the payment code passed here comes from
                    ' column C28.
                    strPaymentCode = dtFile.Select("C2='DD'")(struction).Item("C28")
                    ' C23 becomes dd/MM/yyyy and is then normalised through CDate, so a
                    ' single-digit day or month parsed by CDate comes out zero-padded. A value
                    ' that is not a date is passed on unchanged.
                    strTaxDeductDate = dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C23").ToString.Substring(4)
                    If IsDate(strTaxDeductDate) = True Then
                        strTaxDeductDate = CDate(strTaxDeductDate).ToString("dd/MM/yyyy")
                    End If

                    ' The deposit date in C24 is optional. When it is empty, strTaxDeposDate1
                    ' stays "" and IsDate leaves it that way.
                    If dtFile.Select("C2='DD'")(struction).Item("C24").ToString <> "" Then
                        strTaxDeposDate1 = dtFile.Select("C2='DD'")(struction).Item("C24").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C24").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='DD'")(struction).Item("C24").ToString.Substring(4)
                    End If
                    If IsDate(strTaxDeposDate1) = True Then
                        strTaxDeposDate1 = CDate(strTaxDeposDate1).ToString("dd/MM/yyyy")
                    End If

                    ' Looks up the challan date from the CD row whose C4 equals this deductee's
                    ' C4. The value is placed in the filter without quotes, so it is compared as a
                    ' number. If no CD row matches, indexing (0) fails and control goes to
                    ' ErrLabel.
                    strTaxDeposDate = dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(struction).Item("C4"))(0).Item("C18").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(struction).Item("C4"))(0).Item("C18").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(struction).Item("C4"))(0).Item("C18").ToString.Substring(4)

                    If IsDate(strTaxDeposDate) = True Then
                        strTaxDeposDate = CDate(strTaxDeposDate).ToString("dd/MM/yyyy")
                    End If
                    ' The amount passed for interest is taken from C17 of the deductee row, not
                    ' from the C43 value used for short deduction.
                    dblNetTDS = Val(dtFile.Select("C2='DD'")(struction).Item("C17"))

                    Dim blnInterestOnLateDeduction1 As Boolean = False
                    ' Only 27EQ files turn on the late-deduction interest option.
                    If strForm = "27EQ" Then
                        blnInterestOnLateDeduction1 = True
                    End If

                    ' Challan column C37 equal to "Y" passes bln1Apr2021 as False. Any other
                    ' value, including empty, passes True.
                    If dtFile.Select("C2='CD' And C4=" + dtFile.Select("C2='DD'")(struction).Item("C4"))(0).Item("C37").ToString = "Y" Then
                        bln1Apr2021 = False
                    Else
                        bln1Apr2021 = True
                    End If

                    ' All of intInterestOnTDS, intInterestOnTDSLate, dtCalc1, dtCalc11,
                    ' strInterestNote and dblLateDedInt are passed in, and the block below writes
                    ' them to C67 to C73 as they stand after the call.
                    CalculateTDSInterestForProfessional(intInterestOnTDS, intInterestOnTDSLate, dtCalc1 _
                                   , dtCalc11, strInterestNote, strPaymentCode, strTaxDeductDate, strFY _
                                   , dblNetTDS, strTaxDeposDate, strTaxDeposDate1, dblLateDedInt,
                                       strTempPenalty, blnInterestOnLateDeduction1, blnInterestOnDeduction1, bln1Apr2021)

                    ' Interest is recorded only when dblLateDedInt is positive. In that case C66
                    ' is set to 1 and the challan date and note are stored with the amounts.
                    If dblLateDedInt > 0 Then
                        lblInvalidLPCount.Text = Val(lblInvalidLPCount.Text) + 1
                        lblInvalidLPCount.ForeColor = Color.Red
                        dtFile.Select("C2='DD'")(struction).Item("C66") = 1
                        dtFile.Select("C2='DD'")(struction).Item("C67") = intInterestOnTDS
                        dtFile.Select("C2='DD'")(struction).Item("C68") = intInterestOnTDSLate
                        dtFile.Select("C2='DD'")(struction).Item("C69") = dtCalc1
                        dtFile.Select("C2='DD'")(struction).Item("C70") = dtCalc11
                        dtFile.Select("C2='DD'")(struction).Item("C71") = strTaxDeposDate
                        dtFile.Select("C2='DD'")(struction).Item("C72") = strInterestNote
                        dtFile.Select("C2='DD'")(struction).Item("C73") = dblLateDedInt
                    End If
                End If
            Next struction
        End If
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Each CD row is checked against the CSI file. A null field becomes "" and a null C27
        ' gives Val("") = 0. A False result from CheckChallan sets C63 = 1 on that challan.
        If chkShortPayment.Checked = True Then
            If Val(dtFile.Select("C2='CD'").Length) > 0 Then
                For struction = 0 To Val(dtFile.Select("C2='CD'").Length) - 1
                    If blnStop = True Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    lblShortPaymentCount.Text = Val(lblShortPaymentCount.Text) + 1
                    lblStatus.Text = "Please wait : Processing Challan Mismatch for Challan  " & (struction + 1) & " / " & Val(dtFile.Select("C2='CD'").Length).ToString
                    Dim strChallanNo As String = ""
                    Dim strCalcOrCetifNo As String = ""
                    Dim strTDSDedDate As String = ""
                    Dim dblShtPay1 As Double = 0
                    strChallanNo = IIf(IsDBNull(dtFile.Select("C2='CD'")(struction).Item("C16")) = True, "", dtFile.Select("C2='CD'")(struction).Item("C16"))
                    strCalcOrCetifNo = IIf(IsDBNull(dtFile.Select("C2='CD'")(struction).Item("C12")) = True, "", dtFile.Select("C2='CD'")(struction).Item("C12"))
                    strTDSDedDate = IIf(IsDBNull(dtFile.Select("C2='CD'")(struction).Item("C18")) = True, "", dtFile.Select("C2='CD'")(struction).Item("C18"))
                    dblShtPay1 = Val(IIf(IsDBNull(dtFile.Select("C2='CD'")(struction).Item("C27")) = True, "", dtFile.Select("C2='CD'")(struction).Item("C27")))
                    ' Passes the file's TAN, the CSI path, the challan number (C16), the C18 date,
                    ' C12 and the C27 amount. The whole match rule is decided inside CheckChallan.
                    If objSystemTPTD.CheckChallan(strFileTAN, txtCSIFilePath.Text, strChallanNo, strTDSDedDate, strCalcOrCetifNo, dblShtPay1) = False Then
                        lblInvalidShortPaymentCount.Text = Val(lblInvalidShortPaymentCount.Text) + 1
                        lblInvalidShortPaymentCount.ForeColor = Color.Red
                        dtFile.Select("C2='CD'")(struction).Item("C63") = 1
                    End If
                Next struction
            End If
        End If
        If blnStop = True Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' code added to handle salary annexure short deduction
        If strForm = "24Q" And strQuarter = "Q4" Then
            ' Salary records are processed only for a 24Q fourth-quarter file, whether or not the
            ' short-deduction box is ticked. The box only decides whether the counters move.
            For struction = 0 To Val(dtFile.Select("C2='SD'").Length) - 1
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                lblStatus.Text = "Please wait : Processing Salary Annexure Short Deduction Record  " & (struction + 1) & " / " & Val(dtFile.Select("C2='SD'").Length).ToString
                If chkShortDeduction.Checked = True Then
                    lblSDCount.Text = Val(lblSDCount.Text) + 1
                End If
                Dim blnPANExist As Boolean = False
                Dim strDeducteePAN As String = ""
                ' The SD PAN comes from column C7. The cache, online check, counters and C61/C62
                ' flags then follow the same steps as the DD loop above.
                strDeducteePAN = IIf(IsDBNull(dtFile.Select("C2='SD'")(struction).Item("C7")) = True, "", dtFile.Select("C2='SD'")(struction).Item("C7"))
                If strDeducteePAN = "PANAPPLIED" Or strDeducteePAN = "PANINVALID" Or strDeducteePAN = "PANNOTAVBL" Then
                    If chkPANNotPresent.Checked = True Then
                        lblNOPAN.Text = Val(lblNOPAN.Text) + 1
                    End If
                Else
                    If chkPANVerification.Checked = True Then
                        lblPANCount.Text = Val(lblPANCount.Text) + 1
                    End If
                End If
                If Val(dtPANMaster.Select("PAN='" & strDeducteePAN & "'").Length) > 0 Then
                    blnPANExist = True
                Else
                    If strDeducteePAN <> "PANAPPLIED" And strDeducteePAN <> "PANINVALID" And strDeducteePAN <> "PANNOTAVBL" Then
                        If chkPANVerification.Checked = True Then
                            blnPANExist = PANValidation.CheckPANExist(strDeducteePAN)
                        Else
                            blnPANExist = CheckPan(strDeducteePAN)
                        End If
                    End If
                End If
                If blnPANExist = True Then
                    If chkPANVerification.Checked = True Then
                        If Val(dtPANMaster.Select("PAN='" & strDeducteePAN & "'").Length) = 0 Then
                            Dim drnew As DataRow
                            drnew = dtPANMaster.NewRow
                            drnew.Item("PAN") = strDeducteePAN
                            dtPANMaster.Rows.Add(drnew)
                        End If
                    End If
                Else
                    If chkPANVerification.Checked = True And strDeducteePAN <> "PANAPPLIED" And strDeducteePAN <> "PANINVALID" And strDeducteePAN <> "PANNOTAVBL" Then
                        lblInvalidPANCount.Text = Val(lblInvalidPANCount.Text) + 1
                        lblInvalidPANCount.ForeColor = Color.Red
                    End If
                    If strDeducteePAN = "PANAPPLIED" Or strDeducteePAN = "PANINVALID" Or strDeducteePAN = "PANNOTAVBL" Then
                        dtFile.Select("C2='SD'")(struction).Item("C61") = 1
                    Else
                        dtFile.Select("C2='SD'")(struction).Item("C62") = 1
                    End If
                End If
                If blnStop = True Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Dim dblSurcharge As Double = 0
                Dim dblInt234E As Double = 0
                Dim dblRebate87A As Double = 0
                Dim dblInt234B As Double = 0
                Dim dblnetTaxPayable As Double = 0
                Dim dblIncomeTax As Double = 0
                Dim dblTDSPaid As Double = 0
                Dim dblTaxAfter234B2A As Double = 0
                Dim dblIncomeAfterAdjust87A As Double = 0
                Dim dblNA As Double
                Dim dblTUS192 As Double = 0
                Dim dblGrossInc As Double = 0, dblTaxBalance As Double = 0, dblTotSal As Double = 0
                Dim blnS115BAC As Boolean
                ' C4 of the SD row is the key used to find this employee's "16(ii)" and "16(iii)"
                ' rows by column C6. Those lookups do not filter on C2.
                Dim strRecordPAN As String = dtFile.Select("C2='SD'")(struction).Item("C4")
                ' in case of 2023-24 onwards default consider all the employee under section 115BAC
                If strFY >= "2023-2024" Then
                    ' From FY 2023-24, blnS115BAC becomes True only when C79 is "N". From FY
                    ' 2020-21 to 2022-23 it is True only when C79 is "Y". Before 2020-21 it keeps
                    ' its default of False.
                    If dtFile.Select("C2='SD'")(struction).Item("C79") = "N" Then
                        blnS115BAC = True
                    Else
                        blnS115BAC = False
                    End If
                Else
                    If strFY >= "2020-2021" Then
                        If dtFile.Select("C2='SD'")(struction).Item("C79") = "Y" Then
                            blnS115BAC = True
                        Else
                            blnS115BAC = False
                        End If
                    End If
                End If

                ' C10 holds the residential status code that drives the tax routines and the
                ' no-PAN floor below. C23 is the pay amount and C27 the TDS already paid.
                Dim strResidentialStatus As String = dtFile.Select("C2='SD'")(struction).Item("C10")
                Dim dblPayToEmployee As Double = Val(dtFile.Select("C2='SD'")(struction).Item("C23"))
                dblTDSPaid = Val(dtFile.Select("C2='SD'")(struction).Item("C27"))
                ' The "16(ii)" amount is added only when C27 TDS paid is 0, reduced by 5000 and
                ' never below 0. For example, 7000 gives 2000 and 4000 gives 0.
                If dtFile.Select("C6='16(ii)' And C4='" & strRecordPAN & "'").Length > 0 And dblTDSPaid = 0 Then
                    dblTUS192 = IIf(Val(dtFile.Select("C6='16(ii)' And C4='" & strRecordPAN & "'")(0).Item("C7")) - 5000 > 0, Val(dtFile.Select("C6='16(ii)' And C4='" & strRecordPAN & "'")(0).Item("C7")) - 5000, 0)
                End If
                ' The "16(iii)" amount follows the same rule with 2500. For example, 3000 gives
                ' 500.
                If dtFile.Select("C6='16(iii)' And C4='" & strRecordPAN & "'").Length > 0 And dblTDSPaid = 0 Then
                    dblGrossInc = IIf(Val(dtFile.Select("C6='16(iii)' And C4='" & strRecordPAN & "'")(0).Item("C7")) - 2500 > 0, Val(dtFile.Select("C6='16(iii)' And C4='" & strRecordPAN & "'")(0).Item("C7")) - 2500, 0)
                End If
                ' Total salary is the pay plus both adjusted amounts. Both are 0 whenever TDS was
                ' already paid.
                dblTotSal = dblPayToEmployee + dblTUS192 + dblGrossInc
                If blnS115BAC = True Then
                    ' The regime flag picks the tax routine. CalculateTaxUnderSec115BAC and
                    ' CalculateTax both take the status, total salary and PAN.
                    dblIncomeTax = CalculateTaxUnderSec115BAC(strResidentialStatus, dblTotSal, strDeducteePAN)
                Else
                    dblIncomeTax = CalculateTax(strResidentialStatus, dblTotSal, strDeducteePAN)
                End If
                ' C29 is what the file itself reports as net tax payable. The computed balance is
                ' compared with it at the end.
                dblnetTaxPayable = Val(dtFile.Select("C2='SD'")(struction).Item("C29"))
                ' Mid(strFY, 6, 4) is the ending year, for example "2026" in "2025-2026". The
                ' branches run newest first, so each year falls into the first band it reaches.
                If blnS115BAC = True And Mid(strFY, 6, 4) >= "2026" Then
                    If dblTotSal <= 1200000 Then
                        If dblIncomeTax > 60000 Then ' Calculate 87A
                            dblRebate87A = 60000
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else ' Add Check and rebate only if total income <=12 lakh
                        If dblIncomeTax >= 60000 And dblTotSal > 1200000 Then
                            dblRebate87A = 0
                            ' Above 1200000 the rebate shrinks by the excess over that limit. For
                            ' example, tax 65000 on 1210000 gives 65000 - 10000 = 55000, leaving
                            ' 10000 of tax. A negative result is floored at 0.
                            dblRebate87A = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTotSal, 0) - 1200000)
                            If dblRebate87A < 0 Then
                                dblRebate87A = 0
                            End If
                        Else
                            dblRebate87A = 0
                        End If
                    End If
                ElseIf blnS115BAC = True And Mid(strFY, 6, 4) >= "2025" Then
                    ' Ending year 2025 under the new regime: a full rebate up to 25000 at or below
                    ' 700000. Above that, the rebate is tax less the excess over 700000, computed
                    ' only when the tax is at least 20000.
                    If dblTotSal <= 700000 Then
                        If dblIncomeTax > 25000 Then ' Calculate 87A
                            dblRebate87A = 25000
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        If dblIncomeTax >= 20000 And dblTotSal > 700000 Then
                            dblRebate87A = 0
                            dblRebate87A = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTotSal, 0) - 700000)
                            If dblRebate87A < 0 Then
                                dblRebate87A = 0
                            End If
                        Else
                            dblRebate87A = 0
                        End If
                    End If
                ElseIf blnS115BAC = True And Mid(strFY, 6, 4) >= "2024" Then
                    ' Ending year 2024 under the new regime: the same 700000 limit and 25000 cap.
                    ' Above the limit, the reduced rebate is computed only when the tax is at
                    ' least 25000.
                    If dblTotSal <= 700000 Then
                        If dblIncomeTax > 25000 Then ' Calculate 87A
                            dblRebate87A = 25000
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        If dblIncomeTax >= 25000 And dblTotSal > 700000 Then
                            dblRebate87A = 0
                            dblRebate87A = Math.Round(dblIncomeTax, 0) - (Math.Round(dblTotSal, 0) - 700000)
                            If dblRebate87A < 0 Then
                                dblRebate87A = 0
                            End If
                        Else
                            dblRebate87A = 0
                        End If
                    End If
                ElseIf Mid(strFY, 6, 4) >= "2020" Then
                    ' Any ending year from 2020 not caught above, whatever the regime: rebate is
                    ' the tax capped at 12500 at or below 500000, and 0 above. For example, tax
                    ' 10000 on 480000 gives a rebate of 10000.
                    If dblTotSal <= 500000 Then
                        If dblIncomeTax > 12500 Then ' Calculate 87A
                            dblRebate87A = 12500
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        dblRebate87A = 0
                    End If
                ElseIf Mid(strFY, 6, 4) >= "2018" Then
                    ' Ending years 2018 and 2019: rebate is the tax capped at 2500 at or below
                    ' 350000.
                    If dblTotSal <= 350000 Then
                        If dblIncomeTax > 2500 Then ' Calculate 87A
                            dblRebate87A = 2500
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        dblRebate87A = 0
                    End If
                ElseIf Mid(strFY, 6, 4) >= "2017" Then
                    ' Ending year 2017: rebate is the tax capped at 5000 at or below 500000.
                    If dblTotSal <= 500000 Then
                        If dblIncomeTax > 5000 Then ' Calculate 87A
                            dblRebate87A = 5000
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        dblRebate87A = 0
                    End If
                ElseIf Mid(strFY, 6, 4) >= "2014" Then
                    ' Ending years 2014 to 2016: rebate is the tax capped at 2000 at or below
                    ' 500000. Earlier years get no rebate.
                    If dblTotSal <= 500000 Then
                        If dblIncomeTax > 2000 Then ' Calculate 87A
                            dblRebate87A = 2000
                        Else
                            dblRebate87A = dblIncomeTax
                        End If
                    Else
                        dblRebate87A = 0
                    End If
                Else
                    dblRebate87A = 0
                End If

                ' Tax after rebate. For a deductee without a valid PAN, the block below may raise
                ' it to a floor.
                dblIncomeAfterAdjust87A = dblIncomeTax - dblRebate87A
                Dim bHRA80GG As Boolean = False
                If Not blnPANExist Then
                    ' Without a valid PAN, tax becomes at least 20% of total salary once salary
                    ' passes a limit set by status and year. For example, status "O" with salary
                    ' 600000 and tax 20000 gives 120000. Applying the floor drops the rebate and
                    ' sets bHRA80GG.
                    If strResidentialStatus = "O" And dblTotSal > 500000 Then
                        dblNA = dblTotSal * 0.2
                        If dblIncomeAfterAdjust87A < dblNA Then
                            dblIncomeAfterAdjust87A = dblNA
                            dblRebate87A = 0
                            bHRA80GG = True
                        End If
                    ElseIf strResidentialStatus = "S" Then
                        ' Status "S" uses a 300000 limit for ending years from 2015 and 250000 for
                        ' 2014. Earlier years get no floor.
                        If Mid(strFY, 6, 4) >= "2015" Then
                            If dblTotSal > 300000 Then
                                dblNA = dblTotSal * 0.2
                                If dblIncomeAfterAdjust87A < dblNA Then
                                    dblIncomeAfterAdjust87A = dblNA
                                    bHRA80GG = True
                                    dblRebate87A = 0
                                End If
                            End If
                        Else
                            If Mid(strFY, 6, 4) >= "2014" Then
                                If dblTotSal > 250000 Then
                                    dblNA = dblTotSal * 0.2
                                    If dblIncomeAfterAdjust87A < dblNA Then
                                        dblIncomeAfterAdjust87A = dblNA
                                        bHRA80GG = True
                                        dblRebate87A = 0
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Every other status uses a 250000 limit for ending years from 2015 and
                        ' 200000 for 2014.
                        If Mid(strFY, 6, 4) >= "2015" Then
                            If dblTotSal > 250000 Then
                                dblNA = dblTotSal * 0.2
                                If dblIncomeAfterAdjust87A < dblNA Then
                                    dblIncomeAfterAdjust87A = dblNA
                                    bHRA80GG = True
                                    dblRebate87A = 0
                                End If
                            End If
                        Else
                            If Mid(strFY, 6, 4) >= "2014" Then
                                If dblTotSal > 200000 Then
                                    dblNA = dblTotSal * 0.2
                                    If dblIncomeAfterAdjust87A < dblNA Then
                                        dblIncomeAfterAdjust87A = dblNA
                                        bHRA80GG = True
                                        dblRebate87A = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Surcharge is computed on the tax after rebate and rounded to whole units before
                ' it is added in.
                dblSurcharge = Math.Round(CalcIndividualSC(strResidentialStatus, dblIncomeAfterAdjust87A, dblTotSal, blnS115BAC), 0)
                ' The levy is skipped whenever the 20% floor was applied. Otherwise it is 4% from
                ' starting year 2018 and 3% before. For example, tax 100000 plus surcharge 0 gives
                ' 4000 from 2018.
                If Not bHRA80GG Then
                    If Mid(strFY, 1, 4) >= "2018" Then
                        dblInt234E = Math.Round((dblIncomeAfterAdjust87A + dblSurcharge) * 0.04, 0)
                    Else
                        dblInt234E = Math.Round((dblIncomeAfterAdjust87A + dblSurcharge) * 0.03, 0)
                    End If

                End If

                ' Balance is tax plus surcharge plus levy, less TDS paid (C27). The shortfall is
                ' that balance less C29. For example, 104000 - 50000 - 50000 gives 4000 and the
                ' record is flagged.
                dblTaxAfter234B2A = (dblIncomeAfterAdjust87A + dblSurcharge + dblInt234E)
                dblTaxBalance = dblTaxAfter234B2A - dblTDSPaid
                dblInt234B = dblTaxBalance - dblnetTaxPayable
                ' A shortfall above 0 always writes the flag and the working values. The check box
                ' controls only the counter labels.
                If dblInt234B > 0 Then
                    If chkShortDeduction.Checked = True Then
                        lblInvalidSDCount.Text = Val(lblInvalidSDCount.Text) + 1
                        lblInvalidSDCount.ForeColor = Color.Red
                    End If
                    ' C64 marks the record. C74 to C85 store each step of the working for it, and
                    ' C79, the column read earlier for the regime choice, now holds the total tax.
                    dtFile.Select("C2='SD'")(struction).Item("C64") = 1
                    dtFile.Select("C2='SD'")(struction).Item("C74") = dblIncomeTax
                    dtFile.Select("C2='SD'")(struction).Item("C75") = dblSurcharge
                    dtFile.Select("C2='SD'")(struction).Item("C76") = dblInt234E
                    dtFile.Select("C2='SD'")(struction).Item("C77") = dblRebate87A
                    dtFile.Select("C2='SD'")(struction).Item("C78") = dblIncomeAfterAdjust87A
                    dtFile.Select("C2='SD'")(struction).Item("C79") = dblTaxAfter234B2A
                    dtFile.Select("C2='SD'")(struction).Item("C80") = dblTaxBalance
                    dtFile.Select("C2='SD'")(struction).Item("C81") = dblInt234B
                    dtFile.Select("C2='SD'")(struction).Item("C82") = dblTUS192
                    dtFile.Select("C2='SD'")(struction).Item("C83") = dblGrossInc
                    dtFile.Select("C2='SD'")(struction).Item("C84") = dblTotSal
                    dtFile.Select("C2='SD'")(struction).Item("C85") = IIf(blnS115BAC = True, "Y", "N")
                End If

            Next
        End If
        ' Reached only when no stage was stopped. UpdateCounter runs, and then the PAN cache,
        ' including PANs confirmed in this run, is written back to the same XML file.
        lblStatus.Text = "Processing Completed Succefully"
        UpdateCounter()
        dsPANMaster.Tables("PANMaster").WriteXml(Application.StartupPath & "\PANMAster.xml")

' Shared exit for a finished run and for an error. It enables the report button and restores the
' cursor.
ExitLabel:
        btnViewReport.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
' Error path. It shows the error text and then resumes at ExitLabel, keeping any flags written
' before the failure and leaving the PAN cache unsaved.
ErrLabel:
        lblStatus.Text = "Processing Incomplete due to error in processing"
        MsgBox("Error at ProcessingWithPANVerificationWithoutTRACES : " & Err.Description)
        Resume ExitLabel
    End Sub

End Class
