Imports System.ComponentModel
Imports OpenQA.Selenium
Imports FarPoint.Win.Spread
Imports TaxProTaxAudit
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports mshtml
Imports System.Threading
Imports WebDriver

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Get Result from Traces Login Details"
    ''' <summary>
    ''' Opens an Internet Explorer window through COM automation, loads the PAN verification page,
    ''' waits for it to load and fills the login form from the TAN, login ID and password boxes.
    ''' WebBrowser1 is a form field, and VerifyPAN reads the page this method leaves open in it, so
    ''' this must run first. An error before the credential check shows a message through the
    ''' handler below. After that check, On Error Resume Next skips each failing step instead.
    ''' </summary>
    Private Sub LoginTOTraces()
        On Error GoTo err_LoginTOTraces
        'IE object used for Internet Explorer
        WebBrowser1 = Nothing
        ' When the SysWOW64 folder exists, the medium-integrity Internet Explorer class is used;
        ' otherwise the plain class is used.
        If Directory.Exists("C:\Windows\SysWOW64") = True Then
            WebBrowser1 = New SHDocVw.InternetExplorerMediumClass()
        Else
            WebBrowser1 = New SHDocVw.InternetExplorerClass()
        End If
        WebBrowser1.visible = True
        Dim strLoginID As String
        Dim strPassword As String

        strLoginID = txtLoginID.Text
        strPassword = txtPassword.Text

        ' If any of the three values is empty, the method exits here. The browser opened above
        ' stays open, and the cursor has not yet been changed.
        If strLoginID = "" Or strPassword = "" Or txtTAN.Text = "" Then
            MsgBox("You are not register user on www.tdscpc.gov.in with your TAN. Make sure you have given TAN, LoginID and Password. If you are register then provide LoginID and Password on Main Index", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' From here on, a failing line is skipped and the next one runs, so the err_LoginTOTraces
        ' handler no longer fires.
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        WebBrowser1.left = 0
        WebBrowser1.top = 0
        ' The window is sized to the screen's working area, which excludes the taskbar.
        WebBrowser1.Width = My.Computer.Screen.WorkingArea.Width
        WebBrowser1.Height = My.Computer.Screen.WorkingArea.Height
        WebBrowser1.Navigate2("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
        ' A browser that fails while being asked (closed by the user) ends the wait.
        While Err.Number = 0 AndAlso WebBrowser1.Busy = True
            Application.DoEvents()
        End While

        Dim cntr As Long

        ' Each DoEvents pass while the page loads is counted. After 10000 passes without
        ' completion, a fresh browser is opened and navigated once. The loop then exits without
        ' waiting for that browser.
        Do Until WebBrowser1.ReadyState = SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            Application.DoEvents()
            cntr = cntr + 1
            If cntr > 10000 Then
                cntr = 0
                ' ShellWindows lists the open Explorer and Internet Explorer windows. Each one
                ' whose address starts with the site root is quit, which can include the current
                ' WebBrowser1.
                Dim p As New SHDocVw.ShellWindows()
                Dim ie As SHDocVw.InternetExplorer
                For Each ie In p
                    If ie.LocationURL.StartsWith("https://www.tdscpc.gov.in") Then
                        ie.Quit()
                    End If
                Next
                ' Program is not responding to Navigate or SetFocus to set focus to WebSite
                ' Then Open it again
                If Directory.Exists("C:\Windows\SysWOW64") = True Then
                    WebBrowser1 = New SHDocVw.InternetExplorerClass()
                Else
                    WebBrowser1 = New SHDocVw.InternetExplorerMediumClass()
                End If
                WebBrowser1.visible = True
                WebBrowser1.left = 0
                WebBrowser1.top = 0
                WebBrowser1.Width = My.Computer.Screen.WorkingArea.Width
                WebBrowser1.Height = My.Computer.Screen.WorkingArea.Height
                WebBrowser1.Navigate2("https://www.tdscpc.gov.in/app/ded/panverify.xhtml")
                Exit Do
            End If
        Loop

        ' An error met while waiting above is cleared, so that only the browser's own ends the wait.
        Err.Clear()
        ' These waits also cover a browser reopened after the 10000-pass limit, which the loop
        ' above left unwaited.
        While Err.Number = 0 AndAlso WebBrowser1.Busy = True
            Application.DoEvents()
        End While
        While Err.Number = 0 AndAlso WebBrowser1.readyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            Application.DoEvents()
        End While

        WebBrowser1.visible = True
        On Error Resume Next
        ' Fields are reached by name inside the form named loginForm. Calling onchange after
        ' setting a value runs the page's change handler, which a plain Value assignment does not
        ' fire.
        WebBrowser1.Document.Forms("loginForm").elements("ded").Checked = True
        WebBrowser1.Document.Forms("loginForm").elements("userId").Value = strLoginID
        WebBrowser1.Document.Forms("loginForm").elements("userId").onchange
        WebBrowser1.Document.Forms("loginForm").elements("psw").Value = strPassword
        WebBrowser1.Document.Forms("loginForm").elements("psw").onchange
        WebBrowser1.Document.Forms("loginForm").elements("tanpan").Value = txtTAN.Text

        ' The userId change handler runs again after the TAN is filled, and is raised once more
        ' through GetElementById.
        WebBrowser1.Document.Forms("loginForm").elements("userId").onchange

        WebBrowser1.Document.GetElementById("userId").RaiseEvent("onchange")
        ' Nothing is submitted here; the filled form is left in the open window with its address
        ' bar turned on.
        WebBrowser1.AddressBar = True
        Me.Cursor = Cursors.Default
Exit_LoginTOTraces:
        Exit Sub
err_LoginTOTraces:
        MsgBox("Error at frmMain : LoginTOTraces" & vbCrLf & Err.Description, MsgBoxStyle.Information)
        Resume Exit_LoginTOTraces
    End Sub
#End Region

#Region "VerifyPan"
    ''' <summary>
    ''' Works on the page already open in WebBrowser1. It fills in the PAN and the return type,
    ''' clicks Go, waits 1.5 seconds and reads the result. It returns True only when a name was
    ''' found and the status is exactly "VALID", "Active" or "Valid and Operative". PANStatus
    ''' receives the status in upper case and is left unchanged when no status is found.
    ''' </summary>
    Private Function VerifyPAN(ByVal strPAN As String, ByVal strRForm As String, ByRef PANStatus As String) As Boolean
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        VerifyPAN = False

        Dim strLoginID As String
        Dim strPassword As String

        strLoginID = txtLoginID.Text
        strPassword = txtPassword.Text

        ' Unlike VerifyPANByChrome, this check also requires the TAN.
        If strLoginID = "" Or strPassword = "" Or txtTAN.Text = "" Then
            MsgBox("You have not given Login A/c Details in master for TRACES Login on www.tdscpc.gov.in. Please provide the details in main index.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Function
        End If

        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        ' A browser that fails while being asked (closed by the user) ends the wait.
        While Err.Number = 0 AndAlso WebBrowser1.Busy = True
            Application.DoEvents()
        End While
        While Err.Number = 0 AndAlso WebBrowser1.ReadyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            Application.DoEvents()
        End While

        ' The new document object is replaced at once by the browser's current document, and only
        ' that one is read.
        Dim aDoc As mshtml.HTMLDocument = New HTMLDocumentClass()
        aDoc = WebBrowser1.Document
        Dim aCollection As IHTMLElementCollection = aDoc.getElementsByName("pannumber")

        ' Every element named pannumber receives the trimmed, upper-cased PAN; e.g. " abcde1234f "
        ' becomes "ABCDE1234F".
        For Each ele As mshtml.IHTMLElement In aCollection
            ele.setAttribute("value", UCase(Trim(strPAN)), 1)
        Next

        aCollection = aDoc.getElementsByName("frmType1")

        ' Only 24Q, 26Q, 27Q and 27EQ set frmType1; any other value leaves the field as it was.
        For Each ele As mshtml.IHTMLElement In aCollection
            If strRForm = "24Q" Then
                ele.setAttribute("value", "24Q", 1)
            End If
            If strRForm = "26Q" Then
                ele.setAttribute("value", "26Q", 1)
            End If
            If strRForm = "27Q" Then
                ele.setAttribute("value", "27Q", 1)
            End If
            If strRForm = "27EQ" Then
                ele.setAttribute("value", "27EQ", 1)
            End If
        Next

        aCollection = aDoc.getElementsByName("clickGo1")

        For Each ele As mshtml.IHTMLElement In aCollection
            ele.setAttribute("value", "Go", 1)
            ele.click()
        Next

        ' A fixed 1.5-second sleep is the only wait for the result. It blocks the UI thread, and
        ' no DoEvents runs during it.
        Thread.Sleep(1500)
        Dim scurStatus As String = ""

        aCollection = aDoc.getElementsByName("status")

        ' When several elements are named status, the last one with text wins.
        For Each ele As mshtml.IHTMLElement In aCollection
            If Not IsNothing(ele.innerText) Then
                scurStatus = ele.innerText.ToString()
            End If
        Next

        ' If no status element has text, table cells are scanned instead. A cell containing both
        ' "Valid and" and "Inoperative" yields the fixed text "Valid and Inoperative".
        If String.IsNullOrEmpty(scurStatus) Then
            aCollection = aDoc.getElementsByTagName("td")
            For Each ele As mshtml.IHTMLElement In aCollection
                If Not IsNothing(ele.innerText) Then
                    If ele.innerText.Contains("Inoperative") And ele.innerText.Contains("Valid and") Then
                        scurStatus = "Valid and Inoperative"
                    End If
                End If
            Next
        End If

        If Not String.IsNullOrEmpty(scurStatus) Then
            PANStatus = scurStatus.ToUpper()
        End If

        Dim scurANme As String = ""
        aCollection = aDoc.getElementsByName("name")

        ' The last element named name wins. An element with null text raises an error that is
        ' skipped, so the previous name is kept.
        For Each ele As mshtml.IHTMLElement In aCollection
            scurANme = ele.innerText.ToString()
        Next

        ' The test uses the status before upper-casing, so case must match exactly. For example,
        ' "Valid and Inoperative" from the cell scan gives False.
        If scurANme <> "" And (scurStatus = "VALID" Or scurStatus = "Active" Or scurStatus = "Valid and Operative") Then
            VerifyPAN = True
        Else
            VerifyPAN = False
        End If
        Me.Cursor = Cursors.Default
        Exit Function
    End Function

    ''' <summary>
    ''' Performs the same lookup through the driver field. It types the PAN by id, selects the
    ''' return type in the frmType1 dropdown, clicks clickGo1, then polls for up to 30 seconds for
    ''' an element with id name. The status is read by id, with the userList text as a fallback. The
    ''' PAN, name and status are appended to txtStatus as one log line. With no declared return
    ''' type, the function returns an Object holding True or False.
    ''' </summary>
    Public Function VerifyPANByChrome(ByVal strPAN As String, ByVal strRForm As String, ByRef PANStatus As String)
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Dim aDoc As mshtml.HTMLDocument = New HTMLDocumentClass()
        Dim strLoginID As String
        Dim strPassword As String

        strLoginID = txtLoginID.Text
        strPassword = txtPassword.Text

        VerifyPANByChrome = False

        ' Only the login ID and password are checked here; the TAN is not.
        If strLoginID = "" Or strPassword = "" Then
            MsgBox("You have not given Login A/c Details in master for TRACES Login on www.tdscpc.gov.in. Please provide the details in main index.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Function
        End If

        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        driver.PerformsendKeysById("pannumber", "")
        driver.PerformsendKeysById("pannumber", UCase(Trim(strPAN)))

        If strRForm = "24Q" Then
            driver.PerformDropdownselectByValueById("frmType1", "24Q")
        End If
        If strRForm = "26Q" Then
            driver.PerformDropdownselectByValueById("frmType1", "26Q")
        End If
        If strRForm = "27Q" Then
            driver.PerformDropdownselectByValueById("frmType1", "27Q")
        End If
        If strRForm = "27EQ" Then
            driver.PerformDropdownselectByValueById("frmType1", "27EQ")
        End If
        driver.PerformRadioClickById("clickGo1")

        ' A result page without the name element (captcha error, invalid PAN) is read after 30 seconds.
        Dim dtWaitUntil As Date = Now.AddSeconds(30)
        ' The condition is re-checked on every pass with no sleep, until the element appears or
        ' the deadline passes. A further one-second sleep follows.
        While driver.CheckForControlByXpath("//*[@id='name']") = False And Now < dtWaitUntil
            If driver.CheckForControlByXpath("//*[@id='name']") = True Then
                Exit While
            End If
        End While
        Thread.Sleep(1000)
        Dim aCollection As IHTMLElementCollection

        Dim scurStatus As Object = ""
        Dim scurName As Object = ""

        aCollection = aDoc.getElementsByName("status")

        For Each ele As mshtml.IHTMLElement In aCollection
            If Not IsNothing(ele.innerText) Then
                scurStatus = ele.innerText.ToString()
            End If
        Next

        ' Status and name come from the elements with ids status and name.
        scurStatus = driver.GetTextById("status")
        scurName = driver.GetTextById("name")
        Dim strPANOnPage As String = driver.GetTextById("pannumber")

        ' When no status text was read, the userList text is used instead. If it contains
        ' "Inoperative", the status becomes "INOPERATIVE". Otherwise "Status " is removed and the
        ' text before "Name" is kept; e.g. "Status Valid Name X" gives "Valid ". If "Name" is
        ' absent, Substring raises an error that is skipped, and the status stays as it was.
        If String.IsNullOrEmpty(scurStatus) = True Then
            Dim strCaptchaError As String = driver.GetTextByClassName("userList")
            If strCaptchaError.Contains("Inoperative") = True Then
                scurStatus = UCase("Inoperative")
            Else
                scurStatus = strCaptchaError.Replace("Status ", "").Substring(0, strCaptchaError.Replace("Status ", "").IndexOf("Name"))
            End If
        End If
        ' A status that still contains "Name" is cut before it and trimmed for PANStatus only;
        ' e.g. "Active Name X" gives "Active".
        If Not String.IsNullOrEmpty(scurStatus) = True Then
            If scurStatus.ToString.Contains("Name") = True Then
                PANStatus = scurStatus.ToString.Substring(0, scurStatus.ToString.IndexOf("Name")).Trim()
            Else
                PANStatus = scurStatus
            End If
        Else
            PANStatus = ""
        End If
        txtStatus.Text = txtStatus.Text & Environment.NewLine & strPAN & "-" & scurName & "-" & PANStatus

        ' True requires both a name and a PANStatus. The status must also be one of the exact
        ' listed texts, or contain VALID but neither INVALID nor INOPERATIVE, ignoring case. For
        ' example, "Valid" passes and "Valid and Inoperative" fails. The test reads scurStatus,
        ' not the trimmed PANStatus.
        If (scurName <> "" And PANStatus <> "") And (scurStatus = "ACTIVE" Or scurStatus = "VALID" Or scurStatus = "Active" Or scurStatus = "Valid and Operative" Or (scurStatus.ToString.ToUpper.Contains("VALID") = True And scurStatus.ToString.ToUpper.Contains("INVALID") = False And scurStatus.ToString.ToUpper.Contains("INOPERATIVE") = False)) Then
            VerifyPANByChrome = True
        Else
            VerifyPANByChrome = False
        End If
        Me.Cursor = Cursors.Default
        Exit Function
    End Function
#End Region

    ''' <summary>
    ''' The selected index is used as a row index into dtDeductorMaster, so the combo items must
    ''' stay in the same order as the table rows. A cleared selection (-1) empties all three boxes.
    ''' </summary>
    Private Sub cboDeductor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDeductor.SelectedIndexChanged
        On Error Resume Next
        If cboDeductor.SelectedIndex = -1 Then
            txtTAN.Text = ""
            txtLoginID.Text = ""
            txtPassword.Text = ""
        Else
            txtTAN.Text = dtDeductorMaster.Rows(cboDeductor.SelectedIndex).Item("TAN").ToString()
            txtLoginID.Text = dtDeductorMaster.Rows(cboDeductor.SelectedIndex).Item("LoginID").ToString()
            txtPassword.Text = dtDeductorMaster.Rows(cboDeductor.SelectedIndex).Item("Password").ToString()
        End If
    End Sub

    Private Sub chkShowPassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPassword.CheckedChanged
        If chkShowPassword.Checked = True Then
            ' Converting "" to a Char gives the null character, which makes the box show its text
            ' plainly.
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = "*"
        End If
    End Sub

    ''' <summary>
    ''' Both radio handlers read radTRACES, so a change to either one sets the login group's
    ''' visibility the same way.
    ''' </summary>
    Private Sub radWithoutTraces_CheckedChanged(sender As Object, e As EventArgs) Handles radWithoutTraces.CheckedChanged
        If radTRACES.Checked = True Then
            grpTRACESLogin.Visible = True
        Else
            grpTRACESLogin.Visible = False
        End If
    End Sub

    Private Sub radTRACES_CheckedChanged(sender As Object, e As EventArgs) Handles radTRACES.CheckedChanged
        If radTRACES.Checked = True Then
            grpTRACESLogin.Visible = True
        Else
            grpTRACESLogin.Visible = False
        End If
    End Sub

    Private Sub bgUpdate_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgUpdate.DoWork
        ' The driver update runs as a separate task that is not awaited. CheckUpdate therefore
        ' runs alongside it, and the worker can complete before the task ends.
        Task.Run(Function() AutoUpdateChromeDriver())
        CheckUpdate()
    End Sub

    ''' <summary>
    ''' Reads blnNewVersion and strMassageToDisplay, which this handler does not set itself. The
    ''' worker is disposed after its single run.
    ''' </summary>
    Private Sub bgUpdate_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgUpdate.RunWorkerCompleted
        If blnNewVersion Then
            timNewVersionBlink.Enabled = True
            pnlNewVersion.Visible = True
            lnkDownloadNewVersion.Visible = True
        End If
        bgUpdate.Dispose()
        ' Only a message with non-blank text is shown.
        If Not String.IsNullOrEmpty(strMassageToDisplay.Trim()) Then
            MessageBox.Show(strMassageToDisplay)
        End If
    End Sub

    Private Sub chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth_CheckedChanged(sender As Object, e As EventArgs) Handles chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.CheckedChanged
        ' The shared flag mirrors the check box state.
        If chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = True Then
            blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True
        Else
            blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = False
        End If
    End Sub

    Private Sub lnkClientLogin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkClientLogin.LinkClicked
        On Error Resume Next
        ' Opens Chrome on the renewal login page, with the licence user id and password
        ' URL-encoded into the query. Any failure, such as Chrome not being found, is skipped
        ' without a message.
        System.Diagnostics.Process.Start("chrome.exe", "https://crm.vendor.example/CRM/Account/Login?username=" & System.Web.HttpUtility.UrlEncode(LicenseUserId) & "&UserPassword=" & System.Web.HttpUtility.UrlEncode(LicensePWD) & "&Returnurl=https://products.vendor.example/user/renewalrequest")
    End Sub

    ''' <summary>
    ''' Replaces chromedriver.exe in the startup folder with a download from the ChromeDriverUrl
    ''' setting. An existing driver is first renamed to chromedriverOld.exe, after any earlier copy
    ''' is deleted, so it can be restored if the download fails. The delete and rename run outside
    ''' the Try blocks.
    ''' </summary>
    Private Sub lnkUpdateChromeDriver_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUpdateChromeDriver.LinkClicked
        Me.Cursor = Cursors.WaitCursor
        If File.Exists(Application.StartupPath & "\chromedriver.exe") Then
            If File.Exists(Application.StartupPath & "\chromedriverOld.exe") Then
                File.Delete(Application.StartupPath & "\chromedriverOld.exe")
            End If
            My.Computer.FileSystem.RenameFile(Application.StartupPath & "\chromedriver.exe", "chromedriverOld.exe")

            Using WebClient As New WebClient
                Try
                    WebClient.DownloadFile(My.Settings.ChromeDriverUrl, Application.StartupPath & "\chromedriver.exe")
                Catch ex As Exception
                    ' A failed download puts the old driver back.
                    File.Delete(Application.StartupPath & "\chromedriver.exe")
                    My.Computer.FileSystem.RenameFile(Application.StartupPath & "\chromedriverOld.exe", "chromedriver.exe")
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            End Using
        Else
            ' With no driver present there is nothing to restore, so a failed download only
            ' reports the error.
            Using WebClient As New WebClient
                Try
                    WebClient.DownloadFile(My.Settings.ChromeDriverUrl, Application.StartupPath & "\chromedriver.exe")
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            End Using
        End If
        Me.Cursor = Cursors.Default
        MessageBox.Show("Chrome Driver Update Successfully.")
    End Sub

End Class
