' Fills a portal login form by simulating keystrokes into whichever window has focus. After a
' pause it tabs nineteen times, types the TAN, tabs twice more and types the escaped password. It
' then polls the Selenium driver's URL until the deductor dashboard appears, the URL is empty or
' TPDNF.blnStop is set, and afterwards opens bulk PAN verification.
#Region "Imports"

Imports System.Net.Mail

Imports System.Threading.Thread
Imports RestSharp
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Imaging
Imports Newtonsoft.Json
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports System.Runtime.InteropServices

Imports MsgBoxRes = VelteNo.My.Resources.Resources

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Async Function LoginwithTabOption() As Task
        Try
            ' The three-second wait lets the page load before typing. The tab count assumes a
            ' fixed field order, so a layout change moves where the TAN lands.
            Await Task.Delay(3000)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(50)
            ' SendKeys treats + ^ % ~ ( ) { } [ ] as commands, so the password's are put in braces
            ' to be typed as given; a TAN holds none of these.
            SendKeys.SendWait(txtTAN.Text)
            ' The longer pause after the TAN comes before the two tabs that reach the password
            ' field.
            Await Task.Delay(1000)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(100)
            SendKeys.SendWait("{TAB}")
            Await Task.Delay(100)
            SendKeys.SendWait(System.Text.RegularExpressions.Regex.Replace(txtPassword.Text, "[+^%~(){}\[\]]", "{$0}"))

            ' Each pass waits about 200 ms and pumps messages, so the form stays responsive while
            ' the user finishes logging in.
            While (Not String.IsNullOrEmpty(driver.Url()) And driver.Url() <> My.Settings.TracesPortalUrl & "/auth/deductor-dashboard/deductorDashboard" And Not TPDNF.blnStop And Not IsNothing(driver))
                Await Task.Delay(100)
                Application.DoEvents()
                Await Task.Delay(100)
            End While
            Await Task.Delay(100)
            ' An empty URL ends the loop without reaching the dashboard, and then no navigation
            ' happens.
            If Not String.IsNullOrEmpty(driver.Url()) Then
                driver.Navigate(My.Settings.TracesPortalUrl & "/auth/pan-verification/bulk-pan-verification")
            End If
        Catch ex As Exception

        End Try

        ' This delay runs even when an exception was swallowed above.
        Await Task.Delay(2000)
    End Function

End Class
