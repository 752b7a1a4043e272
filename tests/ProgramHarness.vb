Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as its users do (its application framework's Main, on a thread of its own)
''' and drives its windows from the test thread: clicks, typed text and answers to message boxes.
''' </summary>
Public Module ProgramHarness
    Private uiThread As Thread
    Public ReadOnly Property StartupPath As String = Application.StartupPath
    ' The licence status that the registration dialog showed at the start.
    Public Property StatusShownAtStart As String
    ' The demo run count file (in the System folder, "" under Mono) as the program found it.
    Private ReadOnly DemoCountFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\ETTDNSYS.xml"
    Private demoCountBytes As Byte()

    ''' <summary>Starts the program once, closes the demo registration dialog and waits for the
    ''' main window to be enabled.</summary>
    Public Function StartProgram() As VelteNo.frmMain
        If uiThread Is Nothing Then
            LoadProgramSettings()
            demoCountBytes = IO.File.ReadAllBytes(DemoCountFile)
            Dim entry As MethodInfo = GetType(VelteNo.frmMain).Assembly.EntryPoint
            uiThread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf EndProgram
            Dim registration = WaitForForm(Of VelteNo.frmRegistrationNew)()
            StatusShownAtStart = OnUI(Function() registration.txtLicenseStatus.Text)
            CloseRegistrationAtStart(registration)
        End If
        Dim main = WaitForForm(Of VelteNo.frmMain)()
        WaitUntil(Function() OnUI(Function() main.Enabled AndAlso main.Visible))
        Return main
    End Function

    ''' <summary>Closes the registration dialog of a main window's Load. When the Load has finished
    ''' it shows the dialog once more, not modal (frmMain_Load in frmMain.Load.vb); a user closes it again.</summary>
    Public Sub CloseRegistrationAtStart(registration As VelteNo.frmRegistrationNew)
        Click(registration, "btnClose")
        WaitUntil(Function() OnUI(Function() registration.Visible AndAlso Not registration.Modal))
        ClickAndWait(registration, "btnClose")
    End Sub

    ''' <summary>Runs a function on the program's UI thread and returns its result.</summary>
    Public Function OnUI(Of T)(f As Func(Of T)) As T
        Dim anyForm As Form = Nothing
        WaitUntil(Function()
                      anyForm = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.IsHandleCreated)
                      Return anyForm IsNot Nothing
                  End Function)
        Return CType(anyForm.Invoke(f), T)
    End Function

    Public Sub OnUI(a As Action)
        OnUI(Function()
                 a()
                 Return True
             End Function)
    End Sub

    Public Sub WaitUntil(condition As Func(Of Boolean), Optional seconds As Integer = 60)
        Dim limit = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > limit Then Throw New TimeoutException("Condition not met in time")
            Thread.Sleep(100)
        Loop
    End Sub

    Public Function WaitForForm(Of T As Form)(Optional seconds As Integer = 60) As T
        Dim found As T = Nothing
        WaitUntil(Function()
                      found = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.IsHandleCreated AndAlso x.Visible)
                      Return found IsNot Nothing
                  End Function, seconds)
        Return found
    End Function

    Public Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Clicks a button or link of a form without waiting for its handler, which may show
    ''' modal windows; returns a flag that turns True when the handler has returned.</summary>
    Public Function Click(form As Form, name As String) As Func(Of Boolean)
        Dim done As Boolean = False
        Dim control = Find(Of Control)(form, name)
        ' The click runs in the UI thread's own context, as a user's click does: a flowed test-thread
        ' context would bring the test thread's culture with it.
        Dim flow = ExecutionContext.SuppressFlow()
        form.BeginInvoke(New Action(Sub()
                                        Try
                                            If TypeOf control Is Button Then
                                                CType(control, Button).PerformClick()
                                            ElseIf TypeOf control Is LinkLabel Then
                                                Dim link = CType(control, LinkLabel)
                                                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                            Else
                                                GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
                                            End If
                                        Finally
                                            done = True
                                        End Try
                                    End Sub))
        flow.Undo()
        Return Function() done
    End Function

    ''' <summary>Clicks and waits until the handler has returned, answering every message box on
    ''' the way with OK/Yes; returns the texts of the message boxes in order.</summary>
    Public Function ClickAndWait(form As Form, name As String, Optional answer As DialogResult = DialogResult.OK, Optional fileFor As Func(Of String, String) = Nothing) As List(Of String)
        Dim done = Click(form, name)
        If fileFor IsNot Nothing Then AnswerFileDialog(fileFor)
        Dim messages As New List(Of String)
        WaitUntil(Function()
                      Dim text = AnswerMessage(answer, 0)
                      If text IsNot Nothing Then messages.Add(text)
                      Return done()
                  End Function, 300)
        Return messages
    End Function

    ''' <summary>Waits for a message box, answers it and returns its text; Nothing when none shows
    ''' within the given seconds.</summary>
    Public Function AnswerMessage(Optional answer As DialogResult = DialogResult.OK, Optional seconds As Integer = 30) As String
        Dim limit = Now.AddSeconds(seconds)
        Do
            Dim text = OnUI(Function()
                                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                                If box Is Nothing Then Return Nothing
                                Dim field = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                Dim message = CStr(field.GetValue(box))
                                box.DialogResult = answer
                                If box.Visible AndAlso answer <> DialogResult.None Then box.Close()
                                Return message
                            End Function)
            If text IsNot Nothing Then Return text
            If Now > limit Then Return Nothing
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>Gives the program the settings of its app.config (the test assembly's config, see
    ''' the .vbproj): Mono's settings provider reads only the entry assembly's config file, and the
    ''' test domain has no entry assembly, so My.Settings would keep the code's defaults.</summary>
    Public Sub LoadProgramSettings()
        Dim section = CType(Configuration.ConfigurationManager.GetSection("applicationSettings/VelteNo.My.MySettings"), Configuration.ClientSettingsSection)
        For Each setting As Configuration.SettingElement In section.Settings
            VelteNo.My.MySettings.Default.Item(setting.Name) = setting.Value.ValueXml.InnerText
        Next
    End Sub

    ''' <summary>Ends the program's message loop before the test domain unloads, so that the
    ''' unloading does not abort the UI thread in the middle of painting, and puts back the demo run
    ''' count file as the program found it: the tests' runs hand out no runs.</summary>
    Private Sub EndProgram(sender As Object, e As EventArgs)
        Dim anyForm = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.IsHandleCreated)
        If anyForm IsNot Nothing Then anyForm.BeginInvoke(New Action(AddressOf Application.ExitThread))
        uiThread.Join(10000)
        IO.File.WriteAllBytes(DemoCountFile, demoCountBytes)
    End Sub

    ''' <summary>Waits for the program's file dialog (Mono's own form), types into its file name
    ''' box the path made from the name it proposes and presses its Open or Save button; Cancel
    ''' when the path is Nothing.</summary>
    Public Sub AnswerFileDialog(pathFor As Func(Of String, String))
        Dim dialog As Form = Nothing
        WaitUntil(Function() OnUI(Function()
                                      dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                                      Return dialog IsNot Nothing
                                  End Function))
        ' Mono's dialog lists its folder on a worker thread, which fails if the dialog has closed.
        Thread.Sleep(1000)
        OnUI(Sub()
                 Dim box = dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                 box.Text = pathFor(box.Text)
                 CType(If(box.Text = "", dialog.CancelButton, dialog.AcceptButton), Button).PerformClick()
             End Sub)
    End Sub

    Public Sub AnswerFileDialog(path As String)
        AnswerFileDialog(Function(proposed) path)
    End Sub
End Module
