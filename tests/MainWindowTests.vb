Imports System.Reflection

''' <summary>
''' The small jobs of the main window: deductor master, settings, About, Help, Show password and
''' the option boxes.
''' </summary>
Public Class MainWindowTests
    Private Shared Sub PressKey(form As Form, key As Keys)
        ' OnKeyDown is protected on Control, so it is invoked by reflection to hand the form a key
        ' press; it raises KeyDown, whose handlers then run on the UI thread.
        OnUI(Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {New KeyEventArgs(key)}))
    End Sub

    ''' <summary>Starts a second main window as a restart does: its Load reads the files back and
    ''' shows the registration dialog, which is closed.</summary>
    Private Shared Function LoadNewMainWindow(main As VelteNo.frmMain) As VelteNo.frmMain
        Dim restarted As VelteNo.frmMain = Nothing
        ' BeginInvoke queues the creation on the UI thread and returns at once, leaving this
        ' thread free to close the registration dialog that the new window's Load shows.
        main.BeginInvoke(New Action(Sub()
                                        restarted = New VelteNo.frmMain()
                                        restarted.Show()
                                    End Sub))
        CloseRegistrationAtStart(WaitForForm(Of VelteNo.frmRegistrationNew)())
        ' restarted is assigned on the UI thread, so it is checked for Nothing before being read;
        ' the window counts as loaded once it is visible.
        WaitUntil(Function() restarted IsNot Nothing AndAlso OnUI(Function() restarted.Visible))
        Return restarted
    End Function

    <Fact>
    Public Sub DeductorIsAddedSavedReadBackAfterARestartAndChosen()
        Dim main = StartProgram()
        Dim file = IO.Path.Combine(StartupPath, "DeductorMaster.xml")
        ' Nothing means no master existed, which the Finally block turns into deleting the file
        ' the test made.
        Dim saved = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Dim restarted As VelteNo.frmMain = Nothing
        Try
            Click(main, "btnDeductorMaster")
            Dim master = WaitForForm(Of VelteNo.frmDeductorMaster)()
            OnUI(Sub()
                     Dim grid = master.dgvDeductor
                     Dim row = grid.NewRowIndex
                     ' Each value is given as column name = text, split at the equals sign; typing
                     ' through the editing control and then NotifyCurrentCellDirty and EndEdit
                     ' commits it to the new row.
                     For Each value In {"DName=Test Deductor", "TAN=PNET12345A", "LoginID=TESTLOGIN", "Password=pass1"}
                         grid.CurrentCell = grid.Rows(row).Cells(value.Split("="c)(0))
                         grid.BeginEdit(True)
                         grid.EditingControl.Text = value.Split("="c)(1)
                         grid.NotifyCurrentCellDirty(True)
                         grid.EndEdit()
                     Next
                 End Sub)
            Assert.Equal({"Deductor Master saved successfully"}, ClickAndWait(master, "btnSave"))
            ClickAndWait(master, "btnClose")
            ' The first window's deductor list already holds the new name once the master closes,
            ' before any restart.
            Assert.Contains("Test Deductor", OnUI(Function() main.cboDeductor.Items.Cast(Of String)().ToList()))

            restarted = LoadNewMainWindow(main)
            OnUI(Sub() restarted.cboDeductor.SelectedItem = "Test Deductor")
            ' Choosing the deductor on the restarted window fills TAN, login ID and password from
            ' the master read back from DeductorMaster.xml.
            Assert.Equal({"PNET12345A", "TESTLOGIN", "pass1"}, OnUI(Function() {restarted.txtTAN.Text, restarted.txtLoginID.Text, restarted.txtPassword.Text}))
        Finally
            If restarted IsNot Nothing Then OnUI(Sub() restarted.Close())
            ' The shared stop flag is cleared after the restarted window closes, so later tests
            ' start with it off.
            VelteNo.TPDNF.blnStop = False
            If saved Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, saved)
            OnUI(Sub()
                     ' The added row and list entry live in the shared master table and in the
                     ' first window, which restoring the file does not touch.
                     Dim rows = VelteNo.TPDNF.dtDeductorMaster.Select("DName='Test Deductor'")
                     For Each row In rows
                         VelteNo.TPDNF.dtDeductorMaster.Rows.Remove(row)
                     Next
                     main.cboDeductor.Items.Remove("Test Deductor")
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsSaveWritesLicenseNewAndTheNextStartReadsItBack()
        Dim main = StartProgram()
        Dim file = IO.Path.Combine(StartupPath, "LicenseNew.xml")
        Dim saved = IO.File.ReadAllText(file)
        ' The shared server name is kept to put back, because the restart's Load sets it from the
        ' written file.
        Dim serverName = VelteNo.TPDNF.strServerPCName
        Dim restarted As VelteNo.frmMain = Nothing
        Try
            ' F6 shows the settings group.
            PressKey(main, Keys.F6)
            Assert.True(OnUI(Function() main.grpApplicationSetting.Visible))
            OnUI(Sub()
                     main.radClient.Checked = True
                     main.txtServerPCName.Text = "SERVERPC"
                 End Sub)
            ' Saving only asks for a rerun and hides the group; the setting's effect is checked in
            ' the written file and on the restarted window.
            Assert.Equal({"Rerun the Application to view the effect of Change Setting"}, ClickAndWait(main, "btnSaveSetting"))
            Assert.False(OnUI(Function() main.grpApplicationSetting.Visible))
            Dim written As New DataSet
            written.ReadXml(file)
            ' Only the first row of the License table is checked, for the installation type chosen
            ' by the radio button and the typed server name.
            Assert.Equal({"Client", "SERVERPC"}, {written.Tables("License").Rows(0)("InstallationType"), written.Tables("License").Rows(0)("ServerPCName")})

            restarted = LoadNewMainWindow(main)
            Assert.True(OnUI(Function() restarted.radClient.Checked))
            Assert.Equal("SERVERPC", OnUI(Function() restarted.txtServerPCName.Text))
            Assert.Equal("SERVERPC", VelteNo.TPDNF.strServerPCName)
        Finally
            If restarted IsNot Nothing Then OnUI(Sub() restarted.Close())
            VelteNo.TPDNF.blnStop = False
            IO.File.WriteAllText(file, saved)
            ' blnClient and strServerPCName are shared and were changed by the restart's Load, so
            ' they are reset by hand along with the file and the first window's boxes.
            VelteNo.TPDNF.blnClient = False
            VelteNo.TPDNF.strServerPCName = serverName
            OnUI(Sub()
                     main.radStandalone.Checked = True
                     main.txtServerPCName.Text = ""
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndDemoAndItsButtonOpensTheRegistrationDialog()
        Dim main = StartProgram()
        ' F12 opens the About form.
        PressKey(main, Keys.F12)
        Dim about = WaitForForm(Of VelteNo.frmAbout)()
        ' The version shown must be the program assembly's version text, and a demo install shows
        ' Demo Version where the licence end date goes.
        Assert.Equal({GetType(VelteNo.frmMain).Assembly.GetName().Version.ToString(), "Demo Version"}, OnUI(Function() {about.lblProgramVersion.Text, about.lblLicenseUpto.Text}))
        Click(about, "btnActivationWindow")
        Dim registration = WaitForForm(Of VelteNo.frmRegistrationNew)()
        Assert.True(OnUI(Function() registration.Modal))
        Assert.Equal("Demo", OnUI(Function() registration.txtLicenseStatus.Text))
        LicenceTests.CloseRegistration(registration)
        ' After the dialog and the About form have closed, the main window must be enabled again.
        Assert.True(OnUI(Function() main.Enabled))
    End Sub

    <Fact>
    Public Sub HelpShowPasswordAndTheOptionBoxes()
        Dim main = StartProgram()
        Click(main, "lnkHowToUse")
        ' The help link's click is not waited for; the group's visibility is polled instead.
        WaitUntil(Function() OnUI(Function() main.grpHelp.Visible))
        ClickAndWait(main, "btnCloseHelp")
        Assert.False(OnUI(Function() main.grpHelp.Visible))

        OnUI(Sub() main.chkShowPassword.Checked = True)
        ' A PasswordChar of ChrW(0) shows the text in clear; unticking puts the asterisk back.
        Assert.Equal(ChrW(0), OnUI(Function() main.txtPassword.PasswordChar))
        OnUI(Sub() main.chkShowPassword.Checked = False)
        Assert.Equal("*"c, OnUI(Function() main.txtPassword.PasswordChar))

        ' The box's state is kept in a private field of frmMain, read by reflection; ticking and
        ' unticking the box must set and clear it.
        Dim flag = GetType(VelteNo.frmMain).GetField("blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth", BindingFlags.Instance Or BindingFlags.NonPublic)
        OnUI(Sub() main.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = True)
        Assert.True(CBool(flag.GetValue(main)))
        OnUI(Sub() main.chkDoNotConsiderInterestMonthInCaseOfLastDateOfMonth.Checked = False)
        Assert.False(CBool(flag.GetValue(main)))
    End Sub
End Class
