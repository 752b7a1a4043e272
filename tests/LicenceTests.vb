Imports System.Reflection

''' <summary>
''' The registration dialog on the refusing licence server stand-in, and the demo limit kept in
''' ETTDNSYS.xml across starts.
''' </summary>
Public Class LicenceTests
    ''' <summary>Opens the registration dialog as a user does after the start: the About link,
    ''' then its Activation Window button.</summary>
    Friend Shared Function OpenRegistration(main As VelteNo.frmMain) As VelteNo.frmRegistrationNew
        ' Neither click is waited for; each dialog it opens is found with WaitForForm instead.
        Click(main, "lblAbout")
        Click(WaitForForm(Of VelteNo.frmAbout)(), "btnActivationWindow")
        Dim registration = WaitForForm(Of VelteNo.frmRegistrationNew)()
        ' Form.Modal is true only for a form shown with ShowDialog, so this checks that the dialog
        ' sits over the About form, which stays open beneath it.
        Assert.True(OnUI(Function() registration.Modal))
        Return registration
    End Function

    ''' <summary>
    ''' Undoes OpenRegistration in reverse order: the modal dialog first, then the About form left
    ''' under it.
    ''' </summary>
    Friend Shared Sub CloseRegistration(registration As VelteNo.frmRegistrationNew)
        ClickAndWait(registration, "btnClose")
        ClickAndWait(WaitForForm(Of VelteNo.frmAbout)(), "btnOk")
    End Sub

    ''' <summary>Waits for a shown form of the given type name (Mono's file dialog, input box).</summary>
    Private Shared Function WaitForDialog(typeName As String) As Form
        ' The lambda stores the form it finds in found, so the form that ended the wait is the one
        ' returned; a hidden form of that type does not end it.
        Dim found As Form = Nothing
        WaitUntil(Function()
                      found = OnUI(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso f.Visible))
                      Return found IsNot Nothing
                  End Function, 30)
        Return found
    End Function

    ''' <summary>Types an answer into the input box and presses OK.</summary>
    Private Shared Sub AnswerInputBox(text As String)
        ' The input box is matched by the plain type name Form, which the program's own forms do
        ' not have; Single throws unless the box holds exactly one text box.
        Dim box = WaitForDialog("Form")
        OnUI(Sub()
                 box.Controls.OfType(Of TextBox)().Single().Text = text
                 ' The text is set and OK is pressed in one UI call, so the answer is in place
                 ' before the box closes.
                 box.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub ActivateShowsTheServersRefusal()
        Dim registration = OpenRegistration(StartProgram())
        Assert.Equal("Demo", OnUI(Function() registration.txtLicenseStatus.Text))
        OnUI(Sub()
                 registration.txtRegisteredUserID.Text = "USER1"
                 registration.txtPassword.Text = "secret"
             End Sub)
        ' Activating with a user and password ends in one message, the refusal with its code in
        ' front, and shows no other box.
        Assert.Equal({"LIC404 - The licence server cannot be reached."}, ClickAndWait(registration, "btnActivateLicense"))
        Assert.Equal("Demo", OnUI(Function() registration.txtLicenseStatus.Text))
        CloseRegistration(registration)
        ' Read after the dialog has closed, so the refusal leaves the shared licence type at an
        ' active demo even outside the dialog.
        Assert.Equal(VelteNo.TPDNF.License_Type.DEMO_ACTIVE, VelteNo.TPDNF.LicenseType)
    End Sub

    <Fact>
    Public Sub SurrenderRefusesEmptyAndWrongPasswordsThenTheServerRefuses()
        Dim registration = OpenRegistration(StartProgram())
        OnUI(Sub() registration.txtPassword.Text = "secret")
        ' The three answers run in turn on one open dialog: empty, wrong, and the password typed
        ' in txtPassword, which passes both checks and reaches the server.
        For Each answer In {"", "wrong", "secret"}
            ' The click is not waited for yet, because its handler first waits on the input box
            ' and then on a message box, both answered below.
            Dim done = Click(registration, "btnSurrenderLicense")
            AnswerInputBox(answer)
            ' The message is read before waiting on done, since a shown message box keeps the
            ' handler from finishing.
            Dim message = AnswerMessage()
            WaitUntil(done)
            Select Case answer
                Case "" : Assert.Equal("Please enter valid password", message)
                Case "wrong" : Assert.Equal("Invalid Password. Password not match.", message)
                Case Else : Assert.Equal("The licence server cannot be reached.", message)
            End Select
        Next
        CloseRegistration(registration)
    End Sub

    <Fact>
    Public Sub ImportLicenseReadsTheJsonAndEndsInARefusal()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "VelteNoLicence.json")
        ' The file holds a user ID and a licence detail that the program cannot decrypt, so the
        ' import stops at the decrypt message.
        IO.File.WriteAllText(file, "{""UserId"":""USER1"",""EncLicDetail"":""V2:QUJDREVGR0g=""}")
        ' Read before the import and compared after it: a refused import must leave LicenseNew.xml
        ' unchanged.
        Dim before = IO.File.ReadAllText(IO.Path.Combine(StartupPath, "LicenseNew.xml"))
        Dim registration = OpenRegistration(StartProgram())
        Dim done = Click(registration, "btnImportLicense")
        AnswerFileDialog(file)
        Assert.Equal("The licence cannot be decrypted.", AnswerMessage())
        WaitUntil(done)
        Assert.Equal(before, IO.File.ReadAllText(IO.Path.Combine(StartupPath, "LicenseNew.xml")))
        CloseRegistration(registration)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ResetPasswordHandsItsUrlToTheBrowser()
        ' A browser stand-in first on the PATH writes down the URL it is given.
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "VelteNoBrowser")).FullName
        Dim opened = IO.Path.Combine(folder, "opened.txt")
        ' Deleted first so that the file turning up after the click can only come from this run.
        IO.File.Delete(opened)
        ' The script echoes its first argument into opened.txt; waiting on chmod makes sure it is
        ' executable before the program can run it.
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        ' Putting the folder first makes this xdg-open win over any other on the PATH; the Finally
        ' block restores PATH even when an assertion fails.
        Environment.SetEnvironmentVariable("PATH", folder & IO.Path.PathSeparator & path)
        Try
            Dim registration = OpenRegistration(StartProgram())
            OnUI(Sub() registration.txtRegisteredUserID.Text = "USER1")
            ' No message box is expected; the only output is the URL, built from the typed user
            ' ID, passed to the browser command.
            Assert.Empty(ClickAndWait(registration, "btnResetPassword"))
            ' The script runs in its own process, so the file is polled for rather than read at
            ' once.
            WaitUntil(Function() IO.File.Exists(opened), 10)
            ' Trim drops the line break that echo adds.
            Assert.Equal("https://crm.vendor.example/CRM/CrmResetPassword?UserID=USER1", IO.File.ReadAllText(opened).Trim())
            CloseRegistration(registration)
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    <Fact>
    Public Sub TheRunAfterTheTenthIsRefusedAlsoAfterARestart()
        Dim main = StartProgram()
        ' The demo counter is shared program state, saved here and put back in Finally so later
        ' tests see their old value.
        Dim savedCounter = VelteNo.TPDNF.intDemoCounter
        Dim returnFile = IO.Path.Combine(IO.Path.GetTempPath(), "VelteNoDemo.txt")
        IO.File.WriteAllText(returnFile, "")
        Try
            ' The tenth run is counted and written as a successful run does.
            VelteNo.TPDNF.intDemoCounter = 9
            ' UpdateCounter is private, so it is called by reflection on the UI thread; from 9 it
            ' counts the tenth run, leaving 10 - 10 = 0 runs shown as remaining.
            OnUI(Sub() GetType(VelteNo.frmMain).GetMethod("UpdateCounter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, Nothing))
            Assert.Contains("demo version is : 0", OnUI(Function() main.lblAttempt.Text))
            ' A restart starts from nothing in memory; the registration dialog's Close reads the
            ' count back.
            VelteNo.TPDNF.intDemoCounter = 0
            ' With the in-memory count set to 0 just before, the 10 seen afterwards can only come
            ' from what UpdateCounter wrote.
            CloseRegistration(OpenRegistration(main))
            Assert.Equal(10, VelteNo.TPDNF.intDemoCounter)
            Dim done = Click(main, "btnBrowseTextFile")
            AnswerFileDialog(returnFile)
            WaitUntil(done)
            ' The empty return file is refused by Verify, yet Start Process below still answers
            ' with the demo refusal.
            Assert.StartsWith("File not verified.", Assert.Single(ClickAndWait(main, "btnVerifyFile")))
            Assert.StartsWith("Your 10 Attempt of File Processing in demo version is completed.", Assert.Single(ClickAndWait(main, "btnStartProcessing")))
            ' A PAN file made after the tenth run counts one more run: still refused.
            VelteNo.TPDNF.intDemoCounter = 11
            ' 11 is refused as 10 is, so a count above the limit is refused as well.
            Assert.StartsWith("Your 10 Attempt of File Processing in demo version is completed.", Assert.Single(ClickAndWait(main, "btnStartProcessing")))
        Finally
            VelteNo.TPDNF.intDemoCounter = savedCounter
            ' Clearing the path and disabling both buttons puts the shared main window back as it
            ' was before Browse.
            OnUI(Sub()
                     main.txtTextFilePath.Text = ""
                     main.btnVerifyFile.Enabled = False
                     main.btnStartProcessing.Enabled = False
                 End Sub)
            IO.File.Delete(returnFile)
        End Try
    End Sub
End Class
