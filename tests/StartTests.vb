''' <summary>
''' Starts the shared program instance and checks that it comes up in demo mode, both in the
''' registration dialog and in the main window.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartsInDemoModeWithTheRegistrationDialog()
        Dim main = StartProgram()
        ' The status is read only when the program first starts, so this still holds if an earlier
        ' test started it.
        Assert.Equal("Demo", StatusShownAtStart)
        Assert.EndsWith("- [Demo Version]", OnUI(Function() main.Text))
        Assert.Equal(VelteNo.TPDNF.License_Type.DEMO_ACTIVE, VelteNo.TPDNF.LicenseType)
        Assert.True(OnUI(Function() Find(Of Label)(main, "lblAttempt").Visible))
    End Sub
End Class
