Imports CISPLLicense
Public Class frmRegistrationNew
    ''' <summary>
    ''' Backing field for DefInstance, which reuses one shared form instance until that instance is
    ''' disposed.
    ''' </summary>
    Private Shared m_FormDefInstance As frmRegistrationNew
    ''' <summary>
    ''' Set to True only while DefInstance is calling the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Creates the form lazily. A new instance replaces one that is Nothing or disposed, so once
    ''' the user closes the window the next access returns a fresh form rather than a disposed
    ''' object. The setter stores whatever is passed, without any check.
    ''' </summary>
    Public Shared Property DefInstance() As frmRegistrationNew
        Get
            If m_FormDefInstance Is Nothing OrElse m_FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_FormDefInstance = New frmRegistrationNew()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_FormDefInstance
        End Get
        Set(value As frmRegistrationNew)
            m_FormDefInstance = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the form from LicenseNew.xml next to the executable and from the local machine.
    ''' ReadXml throws if the file is missing, and the Tables("License") lookup expects that table
    ''' to exist.
    ''' </summary>
    Private Sub frmRegistrationNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim strFileName = Application.StartupPath & "\LicenseNew.xml"
        Dim tblLicense As New DataTable
        Dim dstLicense As New DataSet

        dstLicense.ReadXml(strFileName)
        tblLicense = dstLicense.Tables("License")
        Dim strServerPCName As String
        If tblLicense.Rows.Count > 0 Then
            ' The server name comes from the first License row. If that column is DBNull, or the
            ' table has no rows, it falls back to the upper-cased computer name, so a machine
            ' named "mypc" gives "MYPC".
            strServerPCName = IIf(IsDBNull(tblLicense.Rows(0).Item("ServerPCName")), UCase(SystemInformation.ComputerName), tblLicense.Rows(0).Item("ServerPCName"))
        Else
            strServerPCName = UCase(SystemInformation.ComputerName)
        End If
        txtServerPCName.Text = strServerPCName
        txtLicenseComputer.Text = Environment.MachineName
        Try
            ' A failure to compute the server-bound site key is swallowed, which leaves the box
            ' empty, and the status refresh below still runs.
            txtSiteKey.Text = LicenseKey.GetServerBoundSiteKey()

        Catch
        End Try
        ' ShowLicenseStatus then overwrites txtLicenseComputer with the stored
        ' LicenseSiteKeyComputerName. It uses the machine name only when that stored value is
        ' empty.
        ShowLicenseStatus()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' With On Error Resume Next, a missing table, a bad Counter value or a decryption error
        ' skips to the following statement instead of raising, so the dialog still closes.
        On Error Resume Next
        LicenseType = License_Type.DEMO_ACTIVE

        ' The demo counter is kept in an XML file in the system folder. Its Counter value is
        ' decrypted and then converted with Val, so a DBNull counter gives Val("") and ends up as
        ' 0.
        Dim strFileName = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\ETTDNSYS.xml"
        If System.IO.File.Exists(strFileName) Then

            Dim tblSystem As New DataTable
            Dim dstSystem As New DataSet

            dstSystem.ReadXml(strFileName)
            tblSystem = dstSystem.Tables("ETTDNSYS")
            If tblSystem.Rows.Count > 0 Then
                intDemoCounter = Val(IIf(IsDBNull(tblSystem.Rows(0).Item("Counter")), "", DecryptString(tblSystem.Rows(0).Item("Counter"))))
            End If
            tblSystem.Dispose()
            dstSystem.Dispose()
        End If
        If LicenseType = License_Type.DEMO_ACTIVE Then
            frmMain.Enabled = True
        End If
        Me.Close()


    End Sub

    Private Sub btnActivateLicense_Click(sender As Object, e As EventArgs) Handles btnActivateLicense.Click
        Dim LicenseTool As New LicenseTool
        ' TLS 1.2 is set process-wide before the online check, so it also applies to every later
        ' connection made through ServicePointManager.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        ' Sends the typed credentials, site key, location and both computer names, with the two
        ' trailing flags fixed at True and False. The outcome comes back through the shared
        ' license globals that ShowLicenseStatus reads next.
        LicenseTool.CheckOnlineLicense(txtRegisteredUserID.Text, txtPassword.Text, txtSiteKey.Text, txtLocation.Text, txtServerPCName.Text, txtLicenseComputer.Text, True, False)

        ShowLicenseStatus()
        ' Only a multi-user result closes the dialog. Any other result leaves it open, showing the
        ' refreshed status.
        If LicenseType = License_Type.LICVersionMultiUser Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies the shared license globals into the controls. Single-user and multi-user both show
    ''' "Active", DEMO_ACTIVE shows "Demo", and every other value shows "Expired".
    ''' </summary>
    Private Sub ShowLicenseStatus()

        txtRegisteredUserID.Text = LicenseUserId
        txtPassword.Text = LicensePWD
        txtRegisteredSiteKey.Text = LicenseSiteKey
        txtTPCRN.Text = LicenseTPCRN
        txtLicenseLocation.Text = strLocation
        txtLocation.Text = strLocation
        If LicenseType = License_Type.LICVersionMultiUser Or LicenseType = License_Type.LICVersionSingleUser Then
            txtLicenseStatus.Text = "Active"
        ElseIf LicenseType = License_Type.DEMO_ACTIVE Then
            txtLicenseStatus.Text = "Demo"
        Else
            txtLicenseStatus.Text = "Expired"
        End If
        If IsLicenseBlocked Then
            chkIsLicenseBlocked.Checked = True
        Else
            chkIsLicenseBlocked.Checked = False
        End If
        If IsLicenseMultiuser Then
            chkMultiuser.Checked = True
        Else
            chkMultiuser.Checked = False
        End If
        txtLicenseComputer.Text = LicenseSiteKeyComputerName
        ' When the server name box is empty, the global strServerName is also set to the machine
        ' name, so other code sees the same fallback.
        If String.IsNullOrEmpty(txtServerPCName.Text) Then
            txtServerPCName.Text = Environment.MachineName
            strServerName = Environment.MachineName
        End If
        If String.IsNullOrEmpty(txtLicenseComputer.Text) Then
            txtLicenseComputer.Text = Environment.MachineName
        End If
    End Sub

    ''' <summary>
    ''' Surrenders the license online after the user re-enters the password, then blanks SiteKey and
    ''' LicenseKey in the first License row. The file is read before the Try block, so a missing
    ''' file or an empty table raises out of this handler with the wait cursor still showing.
    ''' </summary>
    Private Sub btnSurrenderLicense_Click(sender As Object, e As EventArgs) Handles btnSurrenderLicense.Click
        Me.Cursor = Cursors.WaitCursor
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Dim strFileName = Application.StartupPath & "\LicenseNew.xml"
        Dim tblLicense As New DataTable
        Dim dstLicense As New DataSet
        dstLicense.ReadXml(strFileName)
        Dim drowLicense As DataRow = dstLicense.Tables("License").Rows(0)
        Try
            Dim strPassword = InputBox("Enter User Password for Security:", "Enter Password")
            If String.IsNullOrEmpty(strPassword) Then
                MsgBox("Please enter valid password")
                Me.Cursor = Cursors.Default
                Exit Sub

            End If
            ' The password entered must equal the text currently in txtPassword, which
            ' ShowLicenseStatus filled from LicensePWD.
            If strPassword <> txtPassword.Text Then
                MsgBox("Invalid Password. Password not match.")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Dim Resp = CISPLLicense.RegistrationApi.SurrenderLicense(txtRegisteredUserID.Text, strPassword, "TaxPro TDS Default Notifier", txtRegisteredSiteKey.Text, txtLicenseLocation.Text)

            ' On failure the server's txnOutCome text is shown and LicenseNew.xml is left
            ' unchanged.
            If Resp.isSuccess Then
                drowLicense("SiteKey") = ""
                drowLicense("LicenseKey") = ""
                ' Only the License table is written back, replacing the file it was read from.
                dstLicense.Tables("License").WriteXml(Application.StartupPath & "\LicenseNew.xml")
                MsgBox("License Surrendered Successfully.")
            Else
                MsgBox(Resp.txnOutCome)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnResetPassword_Click(sender As Object, e As EventArgs) Handles btnResetPassword.Click
        ' The user ID is appended to the query string exactly as typed.
        Dim strUrl As String = "https://crm.vendor.example/CRM/CrmResetPassword?UserID=" + txtRegisteredUserID.Text
        ' Mono cannot hand a URL to the shell (mono/mono#19836), so there it goes to xdg-open.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", strUrl) Else Process.Start(strUrl)

    End Sub

    ''' <summary>
    ''' Imports a license from a JSON file. The EncLicDetail value, minus its first three
    ''' characters, is AES-decrypted with this machine's server-bound site key and parsed as
    ''' LicenseDetailsV2. Only a result whose PN equals this product's name string is accepted, and
    ''' then the form, the shared globals and the first row of LicenseNew.xml are all updated.
    ''' </summary>
    Private Sub btnImportLicense_Click(sender As Object, e As EventArgs) Handles btnImportLicense.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim strFileName = Application.StartupPath & "\LicenseNew.xml"
            Dim tblLicense As New DataTable
            Dim dstLicense As New DataSet
            dstLicense.ReadXml(strFileName)
            tblLicense = dstLicense.Tables("License")
            Dim drowLicense As DataRow = tblLicense.Rows(0)
            ' Captured before the import, so the server name the user typed is the one shown and
            ' saved afterwards.
            Dim strServerPCName = txtServerPCName.Text

            Dim RegistrationDetails As New RegistrationDetails
            Dim Openfile As New OpenFileDialog
            Openfile.Filter = "All Files (*.json)|*.json"
            If Openfile.ShowDialog = DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            RegistrationDetails = Newtonsoft.Json.JsonConvert.DeserializeObject(Of RegistrationDetails)(System.IO.File.ReadAllText(Openfile.FileName))
            ' A null result or an empty EncLicDetail ends the import without any message.
            If Not (IsNothing(RegistrationDetails)) AndAlso Not String.IsNullOrEmpty(RegistrationDetails.EncLicDetail) Then
                Dim _ServerBoundSiteKey As String = CISPLLicense.LicenseKey.GetServerBoundSiteKey()
                ' The key is derived on this machine, so the file must have been encrypted for
                ' this machine's site key. A value shorter than three characters makes Substring
                ' throw, which the Catch block reports.
                Dim La = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LicenseDetailsV2)(CISPLLicense.TPCrypto.AesDecryptBase64ToUTF8(RegistrationDetails.EncLicDetail.Substring(3), _ServerBoundSiteKey))
                If Not IsNothing(La) Then
                    If La.PN = "TaxPro TDS Default Notifier" Then


                        txtRegisteredUserID.Text = RegistrationDetails.UserId
                        LicenseUserId = RegistrationDetails.UserId
                        txtRegisteredSiteKey.Text = _ServerBoundSiteKey
                        txtTPCRN.Text = LicenseTPCRN
                        LicenseSiteKey = txtRegisteredSiteKey.Text
                        txtLicenseProductName.Text = La.PN
                        txtLicenseFY.Text = La.Ver
                        If LicenseFY <> La.Ver Then
                        End If
                        LicenseFY = La.Ver
                        txtLicenseLocation.Text = La.LO
                        strLocation = La.LO
                        If La.IsLicenseBlocked Then
                            chkIsLicenseBlocked.Checked = True
                            IsLicenseBlocked = True
                        Else
                            chkIsLicenseBlocked.Checked = False
                            IsLicenseBlocked = False
                        End If
                        If La.IsMultiuser Then
                            chkMultiuser.Checked = True
                        Else
                            chkMultiuser.Checked = False
                        End If
                        txtServerPCName.Text = strServerPCName
                        txtLicenseComputer.Text = Environment.MachineName
                        LicenseSiteKeyComputerName = Environment.MachineName
                        txtSiteKey.Text = _ServerBoundSiteKey
                        txtLocation.Text = La.LO

                        ' Password and TPCRN are taken from the current globals, not from the
                        ' imported file.
                        drowLicense("UserID") = txtRegisteredUserID.Text
                        drowLicense("Location") = strLocation
                        drowLicense("Password") = LicensePWD
                        drowLicense("ServerPCName") = strServerPCName
                        drowLicense("SiteKeyComputerName") = Environment.MachineName
                        ' TPCRN is written only if that column exists. Every other column assigned
                        ' here is expected to be present, or the assignment throws and the Catch
                        ' block handles it.
                        If tblLicense.Columns.Contains("TPCRN") Then
                            drowLicense("TPCRN") = LicenseTPCRN
                        End If

                        drowLicense("SiteKey") = _ServerBoundSiteKey
                        ' The value stored as LicenseKey is the still-encrypted EncLicDetail,
                        ' including its three-character prefix.
                        drowLicense("LicenseKey") = RegistrationDetails.EncLicDetail
                        ' Flags are stored as strings, so a blocked license is saved as "1" and an
                        ' unblocked one as "0".
                        drowLicense("BlockLicense") = CStr(IIf(La.IsLicenseBlocked, 1, 0))
                        drowLicense("IsMultiuser") = CStr(IIf(La.IsMultiuser, 1, 0))
                        dstLicense.Tables("License").WriteXml(Application.StartupPath & "\LicenseNew.xml")
                        Me.Cursor = Cursors.Default
                        MsgBox("License File Imported Successfully")


                    Else
                        MessageBox.Show("License File not Valid for this Product")
                    End If
                End If


            End If




        Catch ex As Exception
            Dim mesg = ex.Message
            MsgBox(ex.Message)
            ' The error is shown to the user and also logged with the handler name in front of the
            ' message.
            LogError("frmRegistrationNew : btnImportLicense_Click" & ex.Message)

        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
