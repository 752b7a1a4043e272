' Runs the main form's startup. On load it sets the thread's short date format and fills the
' deductor list from DeductorMaster.xml. It then reads the installation mode from the license XML,
' runs the license check, unlocks the form only for licensed types and starts a background worker.
' CheckUpdate reads a JSON version record from a configured URL and compares it part by part with
' the running version. It stores the update link, notification text and block flag in shared
' fields. Helpers load caret-delimited text into a fixed 89-column table, handle F6/F12 shortcuts
' and validate the 10-character pattern tested by CheckPan.
Imports System.IO
Imports System.Net
Imports System.Web.Services
Imports MySql.Data.MySqlClient.MySqlException
Imports Newtonsoft.Json
Imports System.Globalization
Imports System.Threading

Imports CISLicense

Imports System.Xml
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports System.Runtime.CompilerServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads each line as one row, splitting on "^" and trimming each field into columns C1 onward.
    ''' For example "a ^b^c" gives C1="a", C2="b", C3="c" and leaves the rest DBNull. A line with
    ''' more than 89 fields raises an error, which goes to L1, closes the reader, shows a message
    ''' and returns Nothing.
    ''' </summary>
    Private Function LoadTextFile(strTextFile As String) As DataTable
        On Error GoTo L1
        Dim dsTextFile As New DataSet
        LoadTextFile = Nothing
        Dim tb As New DataTable
        Dim cntr As Integer = 0
        Dim cntr1 As Integer = 0
        Dim rw As DataRow
        Dim srFile As StreamReader

        ' Columns C1 to C89 are created before reading, so every row has the same shape whatever
        ' the number of fields on its line.
        For cntr = 0 To 88
            tb.Columns.Add("C" & (cntr + 1).ToString)
        Next

        cntr1 = 0
        srFile = New StreamReader(strTextFile)
        Do While srFile.EndOfStream = False
            Dim strData() As String = Split(srFile.ReadLine, "^")
            rw = tb.NewRow
            For cntr = 0 To Val(strData.Length) - 1
                cntr1 = 0
                rw(cntr) = Trim(strData(cntr))

            Next
            tb.Rows.Add(rw)
        Loop
        srFile.Close()
        LoadTextFile = tb
        dsTextFile.Dispose()
        srFile.Dispose()
L0:
        Exit Function
L1:
        If srFile IsNot Nothing Then srFile.Close()
        MsgBox("Error at LoadTextFile  " & Err.Description)
        Resume L0
    End Function

    ''' <summary>
    ''' End stops the whole process at once, without the normal form closing sequence.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        End
    End Sub

    'This Function used to check application version is latest or not. if new version available then its download.
    Private Sub CheckUpdate()
        Dim strMajor As String = ""
        Dim strMinor As String = ""
        Dim strRevision As String = ""

        ' Any failure here (network, bad JSON, missing version parts) is caught and ignored,
        ' leaving blnNewVersion and the message fields as they were.
        Try
            Dim client As New WebClient
            Dim updpath As String = My.Settings.ProductVersionUrl
            Dim bytes = client.OpenRead(updpath)
            Dim reader As New StreamReader(bytes)
            Dim obj As APIResp = JsonConvert.DeserializeObject(Of APIResp)(reader.ReadToEnd())
            reader.Close()
            client.Dispose()
            Dim data As DownloadProductLink = Nothing
            Dim updetails As UpdateDetsils = Nothing

            ' Status_cd "1" marks a usable response; Data is itself a JSON string and is
            ' deserialized a second time.
            If obj.Status_cd = "1" Then
                data = JsonConvert.DeserializeObject(Of DownloadProductLink)(obj.Data)

                Dim strVersion() As String
                Dim strOnlineVersion As Object = Split(data.Version, ".")
                strUpdateLink = data.ProductLink
                strMajor = strOnlineVersion(0)
                TPDNF.strMajor = strMajor
                strMinor = strOnlineVersion(1)
                TPDNF.strMinor = strMinor
                ' Only the revision goes through Val, so a value such as "7b" becomes 7.
                strRevision = Val(strOnlineVersion(2))
                TPDNF.strRevision = strRevision
                strVersion = Split(Application.ProductVersion.Trim, ".")

                Dim Major_CS, Minor_CS, Minor2_CS, Minor3_CS As String
                Major_CS = ""
                Minor_CS = ""
                Minor2_CS = ""
                Minor3_CS = ""
                ' Local parts come from Application.ProductVersion; the fourth part (index 3) is
                ' what the online revision is compared against, and the third part is not used.
                If strVersion.Length >= 0 Then Major_CS = strVersion(0)
                If strVersion.Length >= 1 Then Minor_CS = strVersion(1)
                If strVersion.Length >= 3 Then Minor3_CS = strVersion(3)

                If Not String.IsNullOrEmpty(data.UpdateDetails) Then
                    updetails = JsonConvert.DeserializeObject(Of UpdateDetsils)(data.UpdateDetails)
                    TPDNF.strRevision = (TPDNF.strMajor & "." & TPDNF.strMinor & "." & "0" & "." & TPDNF.strRevision).ToString()
                    If (Val(strMajor) > Val(Major_CS)) Or (Val(strMajor) = Val(Major_CS) And Val(strMinor) > Val(Minor_CS)) Or _
                        (Val(strMajor) = Val(Major_CS) And Val(strMinor) = Val(Minor_CS) And Val(strRevision) > Val(Minor3_CS)) Then
                        blnNewVersion = True
                        clsAutoUpdate.CheckUpdateNotifier(TPDNF.strRevision)
                    End If
                    ' The message is cleared on each successful check, so an old notification is
                    ' not shown again when the new record has none.
                    strMassageToDisplay = ""
                    Dim strChanges() As String = Split(updetails.ChangesInVersion, vbCrLf)
                    If Not String.IsNullOrEmpty(updetails.NotificationMsg) Then
                        strMassageToDisplay = updetails.NotificationMsg
                    End If

                    strBlockLicenseTPCRN = updetails.BlockLicense
                End If
            End If

        Catch ex As Exception
            ex.ToString()
        End Try
    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' A form-level KeyDown gets keys while a child control has focus only if the form's
        ' KeyPreview is on.
        If e.KeyCode = Keys.F12 Then            'for about screen
            frmAbout.Show()
            frmAbout.BringToFront()
        ElseIf e.KeyCode = Keys.F6 Then
            ' F6 shows the settings group at fixed bounds on top of the other controls.
            grpApplicationSetting.Visible = True
            grpApplicationSetting.BringToFront()
            grpApplicationSetting.Left = 153
            grpApplicationSetting.Top = 5
            grpApplicationSetting.Width = 816
            grpApplicationSetting.Height = 508
        End If
    End Sub

    Private Sub ChangeDateFormat()
        On Error Resume Next
        '---Change the Date Format---  
        Dim newCultureInfo As New Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name)
        newCultureInfo.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        newCultureInfo.DateTimeFormat.DateSeparator = "/"
        System.Threading.Thread.CurrentThread.CurrentCulture = newCultureInfo
        '--- End of change the Date Format
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any error jumps to L1, shows the message and exits, so the later steps (license check,
        ' enabling the form, starting the worker) do not run.
        On Error GoTo L1
        ChangeDateFormat()
        lblVersion.Text = "Version " & Application.ProductVersion
        ' When the file exists, its DeductorMaster table fills cboDeductor with DName values in
        ' file order; otherwise CreateDeductorMaster is called.
        If File.Exists(Application.StartupPath.ToString() & "\DeductorMaster.xml") = True Then
            Dim strDeductorPath As String = ""
            strDeductorPath = Application.StartupPath.ToString() & "\DeductorMaster.xml"
            dsDeductorMaster = New DataSet
            dsDeductorMaster.ReadXml(strDeductorPath)
            dtDeductorMaster = dsDeductorMaster.Tables("DeductorMaster")
            If IsNothing(dtDeductorMaster) = False Then
                cboDeductor.Items.Clear()
                For i As Integer = 0 To dtDeductorMaster.Rows.Count - 1
                    cboDeductor.Items.Add(dtDeductorMaster.Rows(i).Item("DName").ToString())
                Next
            End If
        Else
            CreateDeductorMaster()
        End If

        ' Preset to the demo state before the license check, so the demo branch below applies
        ' unless the check changes it.
        LicenseType = TPDNF.License_Type.DEMO_ACTIVE
        Dim strPath = Application.StartupPath & "\License.xml"
        Dim strPathNew = Application.StartupPath & "\LicenseNew.xml"

        Dim dt As New DataTable
        radTRACES.Checked = True
        Dim ds As New DataSet
        ' LicenseNew.xml takes precedence over License.xml; only the first row of the License
        ' table is used.
        If File.Exists(strPathNew) = True Then
            ds.ReadXml(strPathNew)
        Else
            ds.ReadXml(strPath)
        End If
        dt = ds.Tables("License")
        ' DBNull becomes an empty string. Any value other than "Client" is treated as standalone
        ' and uses this machine's upper-cased name as the server name.
        Dim Installationtype As String = IIf(IsDBNull(dt.Rows(0)("InstallationType")) = True, "", dt.Rows(0)("InstallationType"))
        Dim strServerPCName As String = ""
        If Installationtype = "Client" Then
            strServerPCName = IIf(IsDBNull(dt.Rows(0)("ServerPCName")) = True, "", dt.Rows(0)("ServerPCName"))
            txtServerPCName.Text = strServerPCName
            radClient.Checked = True
            blnClient = True
        Else
            strServerPCName = UCase(SystemInformation.ComputerName)
            radStandalone.Checked = True
        End If
        TPDNF.strServerPCName = strServerPCName

        ' When only the blank template exists, it is copied to LicenseNew.xml and seeded with the
        ' server name and installation type just read, so later loads take the first branch above.
        If File.Exists(strPathNew) = False And File.Exists(strPathNew.Replace("LicenseNew", "LicenseNewBlank")) = True Then
            File.Copy(strPathNew.Replace("LicenseNew", "LicenseNewBlank"), strPathNew, True)

            Dim dsNew As New DataSet
            dsNew.ReadXml(strPathNew)

            Dim NewRow1 As DataRow = dsNew.Tables("License").Rows(0)
            NewRow1("ServerPCName") = dt.Rows(0)("ServerPCName")
            NewRow1("InstallationType") = dt.Rows(0)("InstallationType")
            dsNew.Tables("License").WriteXml(Application.StartupPath & "\LicenseNew.xml")
        End If

        '****************Check License for Trial Version****************
        Dim objLicense As New LicenseTool
        objLicense.CheckLicenseFromDB(TPDNF.strServerPCName)
        ' Within this method, only the single-user and multi-user branches set Enabled back to
        ' True; the demo states leave the form disabled.
        Me.Enabled = False
        If LicenseType = TPDNF.License_Type.DEMO_ACTIVE Or LicenseType = TPDNF.License_Type.DEMO_Expired Then
            ' ShowDialog blocks until the registration dialog closes, and LicenseType is tested
            ' again afterwards, so a change made during registration affects the checks below.
            frmRegistrationNew.ShowDialog()
            frmRegistrationNew.BringToFront()
            frmRegistrationNew.Visible = True
            If LicenseType = TPDNF.License_Type.DEMO_ACTIVE Then
                Me.Text = Me.Text & "- [Demo Version]"
                lblAttempt.Visible = True
                ' Remaining attempts are 10 minus intDemoCounter; with 3 used, it shows 7.
                lblAttempt.Text = "Number of attempt remaining for File processing in demo version Is " & (10 - intDemoCounter).ToString()
            End If
            If LicenseType = TPDNF.License_Type.DEMO_Expired Then
                Me.Text = Me.Text & "- [Demo Expired]"
                lblAttempt.Text = "Number of attempt remaining for File processing in demo version Is " & (10 - intDemoCounter).ToString()
            End If
        End If
        '*************End Demo Version Licensing*************************
        If LicenseType = TPDNF.License_Type.LICVersionSingleUser Then
            Me.Enabled = True
            ' The first four characters of LicenseFY are parsed as a year; from the threshold year
            ' onward the title says "Tax Year", earlier years say "F.Y.".
            If System.Convert.ToInt32(LicenseFY.Substring(0, 4)) >= 2026 Then
                Me.Text = Me.Text & "- License upto Tax Year [T.Y.] " + LicenseFY
            Else
                Me.Text = Me.Text & "- License upto F.Y. " + LicenseFY
            End If
        End If

        If LicenseType = TPDNF.License_Type.LICVersionMultiUser Then
            Me.Enabled = True
            If System.Convert.ToInt32(LicenseFY.Substring(0, 4)) >= 2026 Then
                Me.Text = Me.Text & "- License upto Tax Year [T.Y.] " + LicenseFY
            Else
                Me.Text = Me.Text & "- License upto F.Y. " + LicenseFY
            End If
        End If
        ' All five checks start selected on every load.
        chkPANVerification.Checked = True
        chkLatePayment.Checked = True
        chkLateReturnFiling.Checked = True
        chkPANNotPresent.Checked = True
        chkShortDeduction.Checked = True

        ' The worker is started last, after the license state is set; RunWorkerAsync throws if the
        ' worker is already busy.
        bgUpdate.RunWorkerAsync()
        ds.Dispose()
        dt.Dispose()
L0:
        Exit Sub
L1:
        MsgBox("Error at frmMain_Load : " & Err.Description)
        Resume L0
    End Sub

    Private Sub IESettingForCaptcha()
        Try
            ' Creates the key if needed under HKEY_CURRENT_USER and sets a value named after this
            ' executable. Errors are shown and then rethrown to the caller.
            Dim BrowserEmulationValue As Integer = 11001
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION")

            regKey.SetValue(System.Diagnostics.Process.GetCurrentProcess().ProcessName & ".exe", BrowserEmulationValue)
            regKey.Close()

        Catch exp As Exception
            MessageBox.Show(exp.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a 10-character string matching this pattern: letters in positions 1–3,
    ''' one of P, H, C, J, F, A, T, B, L, G in position 4, a letter in 5, digits in 6–9 and a letter
    ''' in 10. For example "ABCPE1234F" passes, while "ABCXE1234F" fails on position 4.
    ''' </summary>
    Public Function CheckPan(strPAN As String) As Boolean
        On Error Resume Next
        CheckPan = True
        Dim intCntr As Integer

        ' Requiring both the trimmed and untrimmed lengths to be 10 rejects a value that has a
        ' leading or trailing space.
        If Not Len(Trim(strPAN)) = 10 Or Not Len(strPAN) = 10 Then
            CheckPan = False
        Else
            For intCntr = 1 To 3
                ' "@" and "[" are the characters just before "A" and just after "Z", so this test
                ' accepts only upper-case A–Z; lower-case letters fail.
                If Mid(strPAN, intCntr, 1) <= "@" Or Mid(strPAN, intCntr, 1) >= "[" Then
                    CheckPan = False
                    Exit Function
                End If
            Next intCntr
            For intCntr = 6 To 9
                ' "/" and ":" bracket "0" to "9" in the same way, so only digits pass.
                If Mid(strPAN, intCntr, 1) <= "/" Or Mid(strPAN, intCntr, 1) >= ":" Then
                    CheckPan = False
                    Exit Function
                End If
            Next intCntr

            If Not Mid(strPAN, 4, 1) = "P" And Not Mid(strPAN, 4, 1) = "H" And Not Mid(strPAN, 4, 1) = "C" And Not Mid(strPAN, 4, 1) = "J" And Not Mid(strPAN, 4, 1) = "F" And Not Mid(strPAN, 4, 1) = "A" And Not Mid(strPAN, 4, 1) = "T" And Not Mid(strPAN, 4, 1) = "B" And Not Mid(strPAN, 4, 1) = "L" And Not Mid(strPAN, 4, 1) = "G" Then
                CheckPan = False
            ElseIf Mid(strPAN, 5, 1) <= "@" Or Mid(strPAN, 5, 1) >= "[" Then
                CheckPan = False
            ElseIf Mid(strPAN, 10, 1) <= "@" Or Mid(strPAN, 10, 1) >= "[" Then
                CheckPan = False
            End If
        End If
    End Function
End Class  'Form Class
