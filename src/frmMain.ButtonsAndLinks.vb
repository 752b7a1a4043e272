' Handles the main form's settings panel, help panel, report shortcuts, challan-file controls,
' browser links and the login action. Saving settings rewrites the first row of the License table
' in LicenseNew.xml in the startup folder. Verifying a file reads the header lines of the FVU file
' beside the chosen text file and sets blnValidFile only when the file header, batch header and
' year checks all pass. Each report button needs btnViewReport to be enabled, opens the report
' through btnViewReport_Click and then picks the matching report type on frmReport. The challan
' path box and the short-payment checkbox drive each other: a path that exists ticks the box, and
' the box refuses to stay ticked while the path is empty.
Imports System.IO
Imports System.Data
Imports System.Data.odbc
Imports MySql.Data.MySqlClient

Imports System.Xml
Imports RestSharp
Imports WebDriver
Imports WebDriver.Support
Imports Newtonsoft.Json
Imports PELVINORLicense
Imports FarPoint.Win.Spread.Model


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub radClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radClient.CheckedChanged

        ' Only the Checked side acts, because a radio group also raises this event on the button
        ' that loses the check; radStandalone_CheckedChanged hides the same two controls again.
        If radClient.Checked = True Then
            lblServerName.Visible = True
            txtServerPCName.Visible = True
        End If

    End Sub

    Private Sub radStandalone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radStandalone.CheckedChanged

        If radStandalone.Checked = True Then
            lblServerName.Visible = False
            txtServerPCName.Visible = False
        End If

    End Sub

    Private Sub btnCloseSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseSetting.Click
        grpApplicationSetting.Visible = False
    End Sub

    Private Sub btnSaveSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSetting.Click

        ' The message comes before the file write, so it appears even if the write then fails; the
        ' new values are read only at the next start.
        MsgBox("Rerun the Application to view the effect of Change Setting", MsgBoxStyle.Information)

        Dim strLicenseFilePath As String
        strLicenseFilePath = Application.StartupPath & "\" & "LicenseNew.xml"

        Dim dtXMLData As DataTable
        Dim ds As DataSet
        dtXMLData = New DataTable
        ds = New DataSet

        ' LoadNew.xml is not needed elsewhere here, but LicenseNew.xml must exist and hold a
        ' License table with at least one row, because only row 0 is updated.
        ds.ReadXml(strLicenseFilePath)
        dtXMLData = ds.Tables("License")
        If radClient.Checked = True Then
            ' Both branches write the server box text to ServerPCName and SiteKeyComputerName;
            ' only InstallationType differs between Client and StandaloneOrServer.
            dtXMLData.Rows(0)("InstallationType") = "Client"
            dtXMLData.Rows(0)("ServerPCName") = txtServerPCName.Text
            dtXMLData.Rows(0)("SiteKeyComputerName") = txtServerPCName.Text
        Else
            dtXMLData.Rows(0)("InstallationType") = "StandaloneOrServer"
            dtXMLData.Rows(0)("ServerPCName") = txtServerPCName.Text
            dtXMLData.Rows(0)("SiteKeyComputerName") = txtServerPCName.Text
        End If

        ' Only the License table is written back, over the file that was read.
        ds.Tables("License").WriteXml(Application.StartupPath & "\" & "LicenseNew.xml")
        grpApplicationSetting.Visible = False

        ds.Dispose()
        dtXMLData.Dispose()

    End Sub

    Private Sub btnChangeSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        grpApplicationSetting.Visible = True
        grpApplicationSetting.BringToFront()
        ' This size and position match lnkSetting_LinkClicked, so the panel opens the same way
        ' from either control.
        grpApplicationSetting.Left = 153
        grpApplicationSetting.Top = 5
        grpApplicationSetting.Width = 816
        grpApplicationSetting.Height = 508

    End Sub

    Private Sub lblAbout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAbout.LinkClicked

        frmAbout.Show()
        frmAbout.BringToFront()
    End Sub

    Private Sub picAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAbout.Click
        frmAbout.Show()
        frmAbout.BringToFront()

    End Sub

    Private Sub lnkSetting_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSetting.LinkClicked
        grpApplicationSetting.Visible = True
        grpApplicationSetting.BringToFront()
        grpApplicationSetting.Left = 153
        grpApplicationSetting.Top = 5
        grpApplicationSetting.Width = 816
        grpApplicationSetting.Height = 508
    End Sub


    Private Sub btnStopProcessing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopProcessing.Click
        ' Stopping is cooperative: this handler only raises blnStop and halts nothing by itself.
        blnStop = True

    End Sub

    Private Sub btnVerifyFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerifyFile.Click

        ' Any runtime error, such as a missing field, shows its description and resumes at L0 so
        ' the tables are disposed.
        On Error GoTo L1

        blnValidFile = False

        Dim dtXMLData As DataSet
        Dim dtTXTHolder As DataTable
        dtXMLData = New DataSet
        dtTXTHolder = New DataTable

        ' The FVU path comes from replacing ".txt" in the chosen text path, so "abc.txt" is
        ' checked as "abc.fvu".
        If System.IO.File.Exists(txtTextFilePath.Text.Replace(".txt", ".fvu")) = False Then
            MsgBox("File not verified. Make sure FVU file and all file generated along with FVU present in the folder for the proper result from the utility", MsgBoxStyle.Information)
            btnStartProcessing.Enabled = True
            GoTo L0
        End If

        Dim i As Integer
        Dim k As Integer
        ' Builds 87 columns named C1 to C87; a line with more than 87 caret-separated fields
        ' raises an error, which goes to L1.
        For i = 0 To 86
            dtTXTHolder.Columns.Add(("C" + (i + 1).ToString))
        Next

        Dim strArr() As String
        Dim strArr1() As String
        Dim rowTA As DataRow
        Dim sr As StreamReader
        Dim lngRow As Integer
        lngRow = 0
        k = 0



        sr = New System.IO.StreamReader(txtTextFilePath.Text.Replace(".txt", ".fvu"))
        ' The split is on carriage return only, so each later line keeps a leading line feed in
        ' its first field; the checks below read C2 and later fields and are not affected.
        strArr = sr.ReadToEnd().Split(Chr(13))
        sr.Close()
        Do While lngRow < Val(strArr.Length)
            ' The loop stops at index 2, so only the first two lines (file header and batch
            ' header) are loaded.
            If strArr(lngRow) Is Nothing Or lngRow = 2 Then
                Exit Do
            Else
                strArr1 = Split(strArr(lngRow), "^")
                rowTA = dtTXTHolder.NewRow
                For k = 0 To Val(strArr1.Length) - 1
                    rowTA.Item(k) = strArr1(k)
                Next
                dtTXTHolder.Rows.Add(rowTA)
            End If
            lngRow = lngRow + 1
        Loop

        Dim strRType As String
        Dim strTAN As String
        strRType = ""
        strTAN = ""
        ' C2 holds the record type; the first FH row gives the return type from C4 and the TAN
        ' from C8.
        If Val(dtTXTHolder.Select("C2='FH'").Length) > 0 Then
            strRType = dtTXTHolder.Select("C2='FH'")(0)("C4").ToString
            strTAN = dtTXTHolder.Select("C2='FH'")(0)("C8").ToString
        Else
            MsgBox("Input File given is not valid file. No File Header Present in File", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' A return type of "C" is rejected, so only original returns go on.
        If strRType = "C" Then
            MsgBox("Input File given is of Revised Return. Please Input Text file of Original Return only.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim strForYear As String
        strForYear = ""
        If Val(dtTXTHolder.Select("C2='BH'").Length) > 0 Then
            ' The year is the first four characters of C17 plus the next year, so a C17 starting
            ' "2015" gives "2015-2016"; a C17 shorter than four characters raises an error handled
            ' at L1.
            strForYear = dtTXTHolder.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4) + "-" + CStr(Val(dtTXTHolder.Select("C2='BH'")(0)("C17").ToString.Substring(0, 4)) + 1)
        Else
            MsgBox("Input File given is not valid file. No Batch Header present in File", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The check compares strings, which works because the year is four digits: "2012-2013" is
        ' below "2013-2014" and is rejected, while "2014-2015" passes.
        If strForYear = "" _
        Or strForYear < "2013-2014" Then
            MsgBox("Invalid File : Only FY 2013-14 Onwards files will be processed. Please give the proper file", MsgBoxStyle.Information)
            Exit Sub
        End If
        MsgBox("File verified successfully", MsgBoxStyle.Information)
        blnValidFile = True
        btnStartProcessing.Enabled = True

        ' Runs the PAN verification checkbox handler again now that the file is known to be valid.
        chkPANVerification_CheckedChanged(sender, Nothing)

        ' The deductor is filled in only when the list has entries and nothing is chosen yet;
        ' single quotes in the TAN are doubled so the DataTable filter string stays well formed.
        If cboDeductor.Items.Count > 0 And cboDeductor.Text = "" Then
            If dtDeductorMaster.Select("TAN='" & strTAN.Replace("'", "''") & "'").Length > 0 Then
                cboDeductor.Text = dtDeductorMaster.Select("TAN='" & strTAN.Replace("'", "''") & "'")(0)("DName")
            End If
        End If

' Early exits from the header checks leave the sub directly and do not pass through here.
L0:
        dtXMLData.Dispose()
        dtTXTHolder.Dispose()
        Exit Sub

L1:
        MsgBox("Error at btnVerifyFile_Click :" & Err.Description)
        Resume L0

    End Sub
    Private Sub timNewVersionBlink_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timNewVersionBlink.Tick

        ' Each tick flips the panel's visibility, so the panel blinks at the timer interval until
        ' the download link turns the timer off.
        pnlNewVersion.Visible = Not pnlNewVersion.Visible

    End Sub

    Private Sub lnkDownloadNewVersion_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownloadNewVersion.LinkClicked

        On Error Resume Next
        ' Passing the address to explorer opens it in the default handler; under Resume Next a
        ' failed launch is silent and the blinking still stops.
        Shell("explorer " & strUpdateLink, AppWinStyle.MaximizedFocus)
        timNewVersionBlink.Enabled = False

    End Sub

    Private Sub chkShortPayment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShortPayment.CheckedChanged
        ' Setting Checked to False inside the handler raises it again, but that second call does
        ' nothing because the box is then unchecked.
        If chkShortPayment.Checked = True And txtCSIFilePath.Text = "" Then
            MsgBox("Challan File Path Not Given", MsgBoxStyle.Information)
            chkShortPayment.Checked = False
            Exit Sub
        End If
    End Sub

    Private Sub btnPANReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPANReport.Click

        On Error GoTo L1

        ' An enabled View Report button is the sign that processing has finished; the chosen
        ' report type is set on frmReport after btnViewReport_Click has run.
        If btnViewReport.Enabled = True Then
            btnViewReport_Click(sender, e)
            frmReport.radPANErrorReport.Checked = True
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If

L0:
        Exit Sub

L1:
        MsgBox("Error at btnPANReport_Click :" & Err.Description)
        Resume L0
    End Sub

    Private Sub btnShortPaymentReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShortPaymentReport.Click

        On Error GoTo L1

        If btnViewReport.Enabled = True Then
            ' Val reads the count label's leading number, so empty or non-numeric text counts as 0
            ' and no report is opened.
            If Val(lblInvalidShortPaymentCount.Text) = 0 Then
                MsgBox("No Defaults for Short Payment", MsgBoxStyle.Information)
                Exit Sub
            Else
                btnViewReport_Click(sender, e)
                frmReport.radShortPaymentReport.Checked = True
            End If
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If

L0:
        Exit Sub

L1:
        MsgBox("Error at btnShortPaymentReport_Click :" & Err.Description)
        Resume L0

    End Sub

    Private Sub btnSDReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSDReport.Click

        On Error GoTo L1

        If btnViewReport.Enabled = True Then
            ' Same pattern as the short payment report, gated on the short deduction count label.
            If Val(lblInvalidSDCount.Text) = 0 Then
                MsgBox("No Defaults for Short Deduction", MsgBoxStyle.Information)
                Exit Sub
            Else

                btnViewReport_Click(sender, e)
                frmReport.radShortDeductionReport.Checked = True
            End If
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If


L0:
        Exit Sub
L1:
        MsgBox("Error at btnSDReport_Click :" & Err.Description)
        Resume L0
    End Sub

    Private Sub btnLatePaymentReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLatePaymentReport.Click
        On Error GoTo L1
        If btnViewReport.Enabled = True Then
            ' Same pattern, gated on the late payment interest count label.
            If Val(lblInvalidLPCount.Text) = 0 Then
                MsgBox("No Defaults for Interest on Late Payment", MsgBoxStyle.Information)
                Exit Sub
            Else

                btnViewReport_Click(sender, e)
                frmReport.radLatePaymentReport.Checked = True
            End If
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If

L0:
        Exit Sub
L1:
        MsgBox("Error at btnLatePaymentReport_Click :" & Err.Description)
        Resume L0
    End Sub

    Private Sub btnLateFeeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLateFeeReport.Click

        On Error GoTo L1

        If btnViewReport.Enabled = True Then
            ' Same pattern, gated on the late fee count label.
            If Val(lblInvalidLRCount.Text) = 0 Then
                MsgBox("No Defaults for Late Fees u/s 234E", MsgBoxStyle.Information)
                Exit Sub
            Else

                btnViewReport_Click(sender, e)
                frmReport.radLateFees.Checked = True
            End If
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If


L0:
        Exit Sub
L1:
        MsgBox("Error at btnLateFeeReport_Click :" & Err.Description)
        Resume L0
    End Sub

    Private Sub btnSummaryReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummaryReport.Click
        On Error GoTo L1

        ' The summary has no count check and opens whenever processing is complete.
        If btnViewReport.Enabled = True Then

            btnViewReport_Click(sender, e)
            frmReport.radSummary.Checked = True
        Else
            MsgBox("Processing of file is not completed or is in process", MsgBoxStyle.Information)
        End If

L0:
        Exit Sub
L1:
        MsgBox("Error at btnSummaryReport_Click :" & Err.Description)
        Resume L0
    End Sub

    Private Sub btnCloseHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseHelp.Click
        grpHelp.Visible = False
    End Sub

    Private Sub lnkHowToUse_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHowToUse.LinkClicked
        ' Position and size are fixed so the help panel covers the same area each time it opens.
        grpHelp.Visible = True
        grpHelp.BringToFront()
        grpHelp.Left = 150
        grpHelp.Top = 3
        grpHelp.Width = 819
        grpHelp.Height = 495
    End Sub

    Private Sub btnBrowseChallanFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseChallanFile.Click

        On Error GoTo L1

        Dim dlgBrowse As OpenFileDialog
        dlgBrowse = New OpenFileDialog()

        ' Only .csi challan files are listed in the dialog.
        dlgBrowse.Filter = "Challan File - CSI (*.csi)|*.csi"
        dlgBrowse.FilterIndex = 0
        ' Cancel keeps the path chosen before.
        If dlgBrowse.ShowDialog() = Windows.Forms.DialogResult.Cancel Then GoTo L0
        ' Setting the path raises txtCSIFilePath_TextChanged, which ticks short payment when the
        ' file exists.
        txtCSIFilePath.Text = dlgBrowse.FileName
        dlgBrowse.Dispose()

L0:
        Exit Sub

L1:
        MsgBox("Error at btnBrowseChallanFile_Click : " & Err.Description)
        Resume L0
    End Sub

    Private Sub txtCSIFilePath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSIFilePath.TextChanged
        ' The box is only ever ticked here, never cleared; chkShortPayment_CheckedChanged then
        ' accepts the tick because the path is not empty.
        If txtCSIFilePath.Text <> "" Then
            If System.IO.File.Exists(txtCSIFilePath.Text) = True Then
                chkShortPayment.Checked = True
            End If
        End If
    End Sub

    Private Sub lnkDownloadChallanFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownloadChallanFile.LinkClicked
        On Error Resume Next
        On Error Resume Next
        Dim objIE4 As SHDocVw.InternetExplorer
        ' Drives a visible Internet Explorer window through COM automation so the user can see the
        ' challan page.
        objIE4 = New SHDocVw.InternetExplorer()
        objIE4.Visible = True
        objIE4.Navigate("https://tin.tin.nsdl.com/oltas/index.html")

        ' Waits for the browser to be idle and then fully loaded before touching the page.
        ' DoEvents keeps the form responsive meanwhile. A browser closed by the user fails when
        ' asked, which ends the wait.
        While Err.Number = 0 AndAlso objIE4.Busy = True
            System.Windows.Forms.Application.DoEvents()
        End While

        While Err.Number = 0 AndAlso objIE4.ReadyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            System.Windows.Forms.Application.DoEvents()
        End While

        ' Once the page is complete it presses the element named submit in form4; under Resume
        ' Next a missing form or element is skipped without a message.
        objIE4.Document.Forms("form4").elements("submit").click()

        While Err.Number = 0 AndAlso objIE4.Busy = True
            System.Windows.Forms.Application.DoEvents()
        End While

    End Sub

    Private Sub lnkViewChanges_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkViewChanges.LinkClicked
        On Error Resume Next
        ' Opens the change notes document through explorer; launch failures are ignored.
        Shell("explorer https://products.example/temp/TDS%20Notifier%20Update.pdf", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub btnDeductorMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeductorMaster.Click
        ' A new instance is created on each click, so several deductor master windows can be open
        ' at once.
        Dim frmDedMaster As frmDeductorMaster = New frmDeductorMaster
        frmDedMaster.Show()
        frmDedMaster.BringToFront()
    End Sub
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        On Error GoTo L1

        ' The checkbox picks between the Chrome-driven login and LoginTOTraces; errors from either
        ' are reported here.
        If chkUseChrome.Checked = True Then
            LoginToTracesChrome()
        Else
            LoginTOTraces()
        End If

L0:
        Exit Sub
L1:
        MsgBox("Error at frmMain : btnLogin_Click" & vbNewLine & Err.Description, MsgBoxStyle.Information)
        Resume L0

    End Sub

    Private Sub LoginToTracesChrome()
        Try
            ' The earlier session is closed and the field cleared first, so the check below always
            ' creates a new driver on each call.
            driver.DisposeForDriver()
            driver = Nothing
        Catch ex As Exception

        End Try

        Dim strLID As String
        Dim strPWD As String


        strLID = txtLoginID.Text
        strPWD = txtPassword.Text

        ' All three of login ID, password and TAN are needed; the check runs before a browser is
        ' started, so no window opens when one is missing.
        If strLID = "" Or strPWD = "" Or txtTAN.Text = "" Then
            MsgBox("You are not register user on www.tdscpc.gov.in with your TAN. Make sure you have given TAN, LoginID and Password. If you are register then provide LoginID and Password on Main Index", MsgBoxStyle.Information)
            Exit Sub
        End If

        If IsNothing(driver) = True Then
            driver = New DriverForAutomation()
        Else
            driver.BringToFront()
        End If

        ' Opens the PAN verification page and fills in the login fields by their element ids.
        driver.Navigate("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")

        ' The form is filled but not submitted here, leaving the final step to the user in the
        ' browser window.
        driver.PerformsendKeysById("userId", strLID)
        driver.PerformsendKeysById("psw", strPWD)
        driver.PerformsendKeysById("tanpan", txtTAN.Text)


    End Sub

End Class
