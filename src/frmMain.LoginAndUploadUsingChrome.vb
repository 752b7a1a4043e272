' Logs a deductor into the TRACES portal in an automated browser, using the TAN and password typed
' on the form, then opens bulk PAN verification. The form-level driver is created on first use and
' reused later. After filling both login fields, the method waits until the browser reaches the
' deductor dashboard, loses its URL, or blnStop is set. Any exception switches to
' LoginwithTabOption.
Imports System.Security.Cryptography
Imports System.Web
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports PELVINORLicense
Imports FarPoint.Win.Spread
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Interactions
Imports OpenQA.Selenium.Support
Imports OpenQA.Selenium.Support.UI
Imports RestSharp
Imports TaxProUpdate
Imports TaxProUtility
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Async Function LogginAndUploadUsingChrome() As Task

        ' Set only by the outer Catch and tested after Finally, so the fallback login runs outside
        ' the Try.
        Dim blnLoginError As Boolean = False
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim strLoginID As String = txtTAN.Text
            Dim strLoginPassword As String = txtPassword.Text

            If String.IsNullOrEmpty(txtTAN.Text) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Provide TAN of Deductor for Login on TRACES Portal.")
                Exit Function
            End If
            If String.IsNullOrEmpty(strLoginPassword) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Provide Login Password of Deductor for Login on TRACES Portal.")
                Exit Function
            End If

            ' Errors here are swallowed; if driver stays Nothing, the Navigate call below throws
            ' and the fallback login runs.
            Try
                If IsNothing(driver) Then
                    driver = New DriverForAutomation
                Else
                    driver.BringToFront()

                End If
            Catch ex As Exception

            End Try

            driver.Navigate(My.Settings.TracesPortalUrl & "/auth/login/loginScreen")
            driver.BringToFront()

            ' Moves on after at most three load checks, with a DoEvents pass between checks,
            ' whether or not the page has loaded.
            Dim nCount As Integer = 1
            While (driver.IsPageLoadedSuccessfully = False)
                If nCount > 2 Then
                    Exit While
                End If
                System.Windows.Forms.Application.DoEvents()
                nCount = nCount + 1
            End While

            Await Task.Delay(1000)

            Dim r4 = driver.EnableFlutterAccess()
            System.Threading.Thread.Sleep(1000)

            driver.SetLoginPageInputTagValueByType(DriverForAutomation.LoginInputType.LoginID, strLoginID)

            Await Task.Delay(1000)
            driver.SetLoginPageInputTagValueByType(DriverForAutomation.LoginInputType.Password, strLoginPassword)

            ' The cursor is reset before the wait, so the form stays responsive while the browser
            ' login finishes.
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Checks about every 200 ms. And does not short-circuit, so all four conditions are
            ' evaluated on every pass.
            While String.IsNullOrEmpty(driver.Url) = False And driver.Url <> My.Settings.TracesPortalUrl & "/auth/deductor-dashboard/deductorDashboard" And blnStop = False And Not IsNothing(driver)

                Await Task.Delay(100)
                System.Windows.Forms.Application.DoEvents()
                Await Task.Delay(100)

            End While


            Await Task.Delay(100)

            ' Navigation also happens when the loop ended because of blnStop, provided the browser
            ' still reports a URL.
            If String.IsNullOrEmpty(driver.Url) = False Then
                driver.Navigate(My.Settings.TracesPortalUrl & "/auth/pan-verification/bulk-pan-verification")
            End If
        Catch ex As Exception
            blnLoginError = True
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        If blnLoginError Then
            Await LoginwithTabOption()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

    End Function

End Class
