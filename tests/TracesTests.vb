Imports System.Reflection

''' <summary>Upload PAN Ver. File (J14) through Chrome against the TRACES portal stand-in
''' (stubs/TracesPortal), which the test starts on the address of the program's settings, and the
''' report's Check Challan Matching Status link (J23).</summary>
Public Class TracesTests
    Private Shared ReadOnly DriverField As FieldInfo = GetType(VelteNo.frmMain).GetField("driver", BindingFlags.Instance Or BindingFlags.NonPublic)

    ' The button is enabled as for a user: Browse fills the path box and enables Verify File, whose
    ' check (of a file without its .fvu here) enables processing while PAN Verification is ticked.
    Private Shared Sub EnableUpload(main As VelteNo.frmMain)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "TracesTests.txt")
        IO.File.WriteAllText(file, "")
        OnUI(Sub()
                 main.txtTextFilePath.Text = file
                 main.btnVerifyFile.Enabled = True
             End Sub)
        ClickAndWait(main, "btnVerifyFile")
        OnUI(Sub()
                 main.chkPANVerification.Checked = False
                 main.chkPANVerification.Checked = True
             End Sub)
    End Sub

    <Fact>
    Public Sub UploadTypesTheLoginAndOpensTheBulkPageAfterIt()
        Dim main = StartProgram()
        Dim portalUrl = VelteNo.My.MySettings.Default.TracesPortalUrl
        Dim portal = Process.Start(New ProcessStartInfo("mono", "TracesPortal.exe " & portalUrl & "/ AAAA12345A s3cret") With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True})
        portal.StandardOutput.ReadLine()
        Dim chrome As OpenQA.Selenium.Chrome.ChromeDriver = Nothing
        Try
            EnableUpload(main)
            OnUI(Sub()
                     main.txtTAN.Text = "AAAA12345A"
                     main.txtPassword.Text = "s3cret"
                 End Sub)
            Click(main, "btnUploadPANVerificationFile")
            WaitUntil(Function() DriverField.GetValue(main) IsNot Nothing)
            chrome = GetType(VelteNo.DriverForAutomation).GetField("driver", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(DriverField.GetValue(main))
            ' The program types the TAN and password into the login page, then waits for the user,
            ' whose part (the Login click in the browser) the test plays.
            WaitUntil(Function() OnUI(Function() chrome.FindElementsByName("password").FirstOrDefault()?.GetAttribute("value")) = "s3cret")
            Assert.Equal(portalUrl & "/auth/login/loginScreen", OnUI(Function() chrome.Url))
            Assert.Equal("AAAA12345A", OnUI(Function() chrome.FindElementByName("userId").GetAttribute("value")))
            OnUI(Sub() chrome.FindElementById("login").Click())
            WaitUntil(Function() OnUI(Function() chrome.Url) = portalUrl & "/auth/pan-verification/bulk-pan-verification")
            Assert.Equal("AAAA12345A", OnUI(Function() chrome.FindElementById("user").Text))
        Finally
            If chrome IsNot Nothing Then chrome.Quit()
            DriverField.SetValue(main, Nothing)
            portal.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UploadWithoutTanAsksForItAndOpensNoBrowser()
        Dim main = StartProgram()
        EnableUpload(main)
        OnUI(Sub()
                 main.txtTAN.Text = ""
                 main.txtPassword.Text = "s3cret"
             End Sub)
        Assert.Equal({"Provide TAN of Deductor for Login on TRACES Portal."}, ClickAndWait(main, "btnUploadPANVerificationFile"))
        Assert.Null(DriverField.GetValue(main))
    End Sub

    ' The Internet Explorer stand-in hands the address to the system's browser; the link returns
    ' once its waits for the browser are over.
    <Fact>
    Public Sub ChallanMatchingStatusLinkRunsThrough()
        StartProgram()
        Dim report = OnUI(Function()
                              VelteNo.My.MyProject.Forms.frmReport.Show()
                              Return VelteNo.My.MyProject.Forms.frmReport
                          End Function)
        Try
            ClickAndWait(report, "radShortPaymentReport")
            Assert.Empty(ClickAndWait(report, "lnkChallanMatchingStatus"))
        Finally
            OnUI(Sub() report.Close())
        End Try
    End Sub
End Class
