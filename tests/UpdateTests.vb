''' <summary>The vendor site jobs against the vendor site stand-in (stubs/VendorSite), which each
''' test starts on the address of the program's settings.</summary>
Public Class UpdateTests
    Private Shared Function StartVendorSite(version As String, notification As String, Optional chromeDriver As String = "") As Process
        Dim address = New Uri(VelteNo.My.MySettings.Default.ProductVersionUrl).GetLeftPart(UriPartial.Authority) & "/"
        Dim site = Process.Start(New ProcessStartInfo("mono", String.Format("VendorSite.exe {0} {1} ""{2}"" ""{3}""", address, version, notification, chromeDriver)) With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True})
        site.StandardOutput.ReadLine()
        Return site
    End Function

    ' The program checks once at its start (frmMain_Load); the test runs the same background worker
    ' again against a site offering the given version and returns the message box's text, if any.
    ' StartProgram returns once Load has started the first check; IsBusy turns False only when
    ' that check's completion handler runs.
    Private Shared Function RunUpdateCheck(main As VelteNo.frmMain, version As String, notification As String) As String
        WaitUntil(Function() OnUI(Function() Not main.bgUpdate.IsBusy))
        Dim site = StartVendorSite(version, notification)
        Try
            OnUI(Sub() main.bgUpdate.RunWorkerAsync())
            WaitUntil(Function() Not OnUI(Function() main.bgUpdate.IsBusy))
            Return AnswerMessage(DialogResult.OK, 2)
        Finally
            site.Kill()
            site.WaitForExit()
        End Try
    End Function

    ' The site offers major.minor.revision; the program compares the revision with its own fourth part.
    Private Shared Function OwnVersion(main As VelteNo.frmMain) As String()
        Return OnUI(Function() main.lblVersion.Text).Replace("Version ", "").Split("."c)
    End Function

    <Fact>
    Public Sub NewerVersionBlinksTheDownloadPanelAndShowsTheNotification()
        Dim main = StartProgram()
        Dim own = OwnVersion(main)
        Dim message = RunUpdateCheck(main, own(0) & "." & own(1) & "." & (Val(own(3)) + 1), "A newer version is out.")
        Try
            Assert.Equal("A newer version is out.", message)
            Assert.True(OnUI(Function() main.timNewVersionBlink.Enabled AndAlso main.lnkDownloadNewVersion.Visible))
            WaitUntil(Function() OnUI(Function() main.pnlNewVersion.Visible), 5)
            WaitUntil(Function() Not OnUI(Function() main.pnlNewVersion.Visible), 5)
            Assert.Equal(own(0) & "." & own(1) & ".0." & (Val(own(3)) + 1), IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "AutoUpdate.txt")))
            ClickAndWait(main, "lnkDownloadNewVersion")
            Assert.False(OnUI(Function() main.timNewVersionBlink.Enabled))
        Finally
            VelteNo.TPDNF.blnNewVersion = False
            OnUI(Sub()
                     main.timNewVersionBlink.Enabled = False
                     main.pnlNewVersion.Visible = False
                     main.lnkDownloadNewVersion.Visible = False
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub SameVersionShowsNothing()
        Dim main = StartProgram()
        Dim own = OwnVersion(main)
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "AutoUpdate.txt"))
        Assert.Null(RunUpdateCheck(main, own(0) & "." & own(1) & "." & Val(own(3)), ""))
        Assert.False(OnUI(Function() main.timNewVersionBlink.Enabled OrElse main.pnlNewVersion.Visible OrElse main.lnkDownloadNewVersion.Visible))
        Assert.False(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "AutoUpdate.txt")))
    End Sub

    <Fact>
    Public Sub UpdateChromeDriverReplacesTheDriverBesideTheProgram()
        Dim main = StartProgram()
        Dim driver = IO.Path.Combine(Application.StartupPath, "chromedriver.exe"), old = IO.Path.Combine(Application.StartupPath, "chromedriverOld.exe")
        Dim hadDriver = IO.File.Exists(driver)
        If Not hadDriver Then IO.File.WriteAllText(driver, "old driver")
        Dim oldDriver = IO.File.ReadAllBytes(driver)
        Dim offered = IO.Path.GetTempFileName()
        IO.File.WriteAllText(offered, "new driver " & Now.Ticks)
        Dim site As Process = Nothing
        Try
            ' With no site the download fails and the driver of before is put back.
            Dim messages = ClickAndWait(main, "lnkUpdateChromeDriver")
            Assert.Equal(1, messages.Count)
            Assert.NotEqual("Chrome Driver Update Successfully.", messages(0))
            Assert.Equal(oldDriver, IO.File.ReadAllBytes(driver))
            Assert.Equal(OnUI(Function() Cursors.Default), OnUI(Function() main.Cursor))
            site = StartVendorSite("1.0.0", "", offered)
            Assert.Equal({"Chrome Driver Update Successfully."}, ClickAndWait(main, "lnkUpdateChromeDriver"))
            Assert.Equal(IO.File.ReadAllBytes(offered), IO.File.ReadAllBytes(driver))
            Assert.Equal(oldDriver, IO.File.ReadAllBytes(old))
        Finally
            If site IsNot Nothing Then site.Kill() : site.WaitForExit()
            IO.File.Delete(offered)
            IO.File.Delete(driver)
            If hadDriver Then IO.File.Move(old, driver) Else IO.File.Delete(old)
        End Try
    End Sub
End Class
