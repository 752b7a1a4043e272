''' <summary>
''' Registration dialog that decides between demo use and licensed use. On load it reads License.xml
''' from the startup folder, decrypts the stored site key into the shared strStoredSiteKey and fills
''' in a server PC name. Editing that name enables timSearchPC, whose tick asks CIGetMAC.GetMacClass
''' for the live site key. ImportLicFile copies fields from an encrypted fixed-width .tpl file into
''' License.xml, and CheckLicense runs that import, then matches live keys against stored keys to
''' set LicenseType, LicenseFY and other shared values. Escape or the demo button chooses demo mode
''' and closes the form.
''' </summary>
Public Class frmRegistration

    Private Sub frmRegistration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape takes the same path as the demo button, so dismissing the dialog always falls
        ' back to demo mode.
        If e.KeyCode = Keys.Escape Then
            Call butDEMO_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strLicFile As String
        Dim dtLicensetable As New DataTable
        Dim dsLicenseDataset As New DataSet

        strLicFile = Application.StartupPath() & "\License.xml"
        dsLicenseDataset.ReadXml(strLicFile)
        dtLicensetable = dsLicenseDataset.Tables("License")
        ' The stored key is cleared before reading, so an empty License table leaves it as an
        ' empty string. A null SiteKey column gives the literal "Not Available" instead.
        strStoredSiteKey = ""
        If dtLicensetable.Rows.Count > 0 Then
            strStoredSiteKey = IIf(IsDBNull(dtLicensetable.Rows(0).Item("SiteKey")), "Not Available", DecryptString(dtLicensetable.Rows(0).Item("SiteKey")))
        End If
        Dim strServerPCName As String
        If dtLicensetable.Rows.Count > 0 Then
            ' A null ServerPCName falls back to the upper-cased local computer name, the same
            ' value used when the table has no rows.
            strServerPCName = IIf(IsDBNull(dtLicensetable.Rows(0).Item("ServerPCName")), UCase(SystemInformation.ComputerName), dtLicensetable.Rows(0).Item("ServerPCName"))
        Else
            strServerPCName = UCase(SystemInformation.ComputerName)
        End If

        ' Assigning the text raises TextChanged, which enables timSearchPC, so the site-key lookup
        ' runs on the first tick after load.
        txtSiteKeyServerPCName.Text = strServerPCName
        If txtSiteKeyServerPCName.Text = "" Or txtSiteKeyServerPCName.Text = " " Then
            txtSiteKeyServerPCName.Text = UCase(SystemInformation.ComputerName)
        End If

        dtLicensetable.Dispose()
        dsLicenseDataset.Dispose()
        Me.BringToFront()
    End Sub

    Private Sub butDEMO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDEMO.Click
        ' With Resume Next, a missing or malformed demo file does not stop the form from closing.
        ' intDemoCounter then keeps whatever value it already had.
        On Error Resume Next
        LicenseType = License_Type.DEMO_ACTIVE
        Dim strFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\" & "ETTDNSYS.xml"
        If IO.File.Exists(strFile) Then
            Dim dsDemoSystemDataset As New DataSet
            Dim dtDemoSystemtable As New DataTable
            dsDemoSystemDataset.ReadXml(strFile)
            dtDemoSystemtable = dsDemoSystemDataset.Tables("ETTDNSYS")
            If dtDemoSystemtable.Rows.Count > 0 Then
                ' A null Counter becomes "", and Val turns that into 0. Otherwise the decrypted
                ' text is parsed as a number.
                intDemoCounter = Val(IIf(IsDBNull(dtDemoSystemtable.Rows(0).Item("Counter")), "", DecryptString(dtDemoSystemtable.Rows(0).Item("Counter"))))
            End If
            dtDemoSystemtable.Dispose()
            dsDemoSystemDataset.Dispose()
        End If
        If LicenseType = License_Type.DEMO_ACTIVE Then
            frmMain.Enabled = True
        End If
        Me.Close()
    End Sub

    Private Sub txtSiteKey_GotFocus(sender As Object, e As EventArgs) Handles txtSiteKey.GotFocus
        txtSiteKey.SelectAll()
    End Sub

    Private Sub txtSerialNo_GotFocus(sender As Object, e As EventArgs) Handles txtSiteKeyServerPCName.GotFocus
        Call txtSiteKey.SelectAll()
    End Sub

    Public Sub ImportLicFile(Optional strFile As String = "")
        On Error GoTo L1
        Dim strLicFile As String
        Dim dtLicensetable As New DataTable
        Dim dsLicenseDataset As New DataSet
        ' License.xml is loaded first so that the row being updated keeps its existing columns.
        ' Only the fields read from the .tpl file are overwritten.
        strLicFile = Application.StartupPath() & "\License.xml"
        dsLicenseDataset.ReadXml(strLicFile)
        dtLicensetable = dsLicenseDataset.Tables("License")

        Dim ColStreamObject
        Dim strLicFilePath As String

        If strFile <> "" Then
            strLicFilePath = strFile
        Else
            strLicFilePath = Application.StartupPath() & "\TPLicense.tpl"
        End If

        ' With no license file at the chosen path, the import ends quietly without a message.
        If Dir(strLicFilePath) = "" Then
            GoTo L0
        End If

        Dim FSO
        FSO = CreateObject("Scripting.FileSystemObject")
        ' OpenAsTextStream(1, -1) opens the file for reading as Unicode. Every later read(n)
        ' therefore takes n characters, and the calls must stay in this exact order because each
        ' field sits at a fixed offset.
        ColStreamObject = FSO.GetFile(strLicFilePath).OpenAsTextStream(1, -1)
        ' A leading character that decrypts to "1" marks a file that must not be imported, so the
        ' method stops before touching License.xml.
        If DecryptString(ColStreamObject.read(1)) = "1" Then
            ColStreamObject.Close()
            GoTo L0
        End If

        Dim strCheckFile As String
        Dim strEncryptedACN As String
        Dim intACN As Long
        Dim i As Short

        strCheckFile = DecryptString(ColStreamObject.read(1))
        ' The ten-character activation cycle number is kept encrypted so it can be written back
        ' unchanged. Only its decrypted value is used for the comparison.
        strEncryptedACN = ColStreamObject.read(10)
        intACN = Val(Trim(DecryptString(strEncryptedACN)))

        If strCheckFile = "1" Then
            ColStreamObject.Close()
            GoTo L0
        End If

        Dim lngLicACN As Long
        If dtLicensetable.Rows.Count > 0 Then

            lngLicACN = Val(Trim(DecryptString(dtLicensetable.Rows(0).Item("ActivationCycleNo"))))
            ' The file is accepted only if its cycle number equals the stored one or is exactly
            ' one higher. For example, with 4 stored, a file with 4 or 5 is imported and a file
            ' with 6 is rejected.
            If lngLicACN = intACN Or lngLicACN + 1 = intACN Then

                If dtLicensetable.Columns.Contains("TPCRN") Then
                    ' The ten TPCRN characters are consumed only when that column exists. The
                    ' reads that follow start at different offsets depending on the schema.
                    dtLicensetable.Rows(0).Item("TPCRN") = ColStreamObject.read(10)
                End If
                dtLicensetable.Rows(0).Item("Location") = ColStreamObject.read(25)
                dtLicensetable.Rows(0).Item("SiteKey") = ColStreamObject.read(70)
                dtLicensetable.Rows(0).Item("surrenderDate") = ColStreamObject.read(22)
                dtLicensetable.Rows(0).Item("ActivationCycleNo") = strEncryptedACN

                ' These 45 characters are read and discarded so the stream reaches the product
                ' count.
                ColStreamObject.read(45)
                Dim intNo_Of_Product As Integer
                intNo_Of_Product = Val(DecryptString(ColStreamObject.read(5)))
                Dim strEncryptedProduct_Name As String
                Dim strEncryptedPC_Code As String
                Dim strEncryptedUnlimitedClientFlag As String
                Dim blnLicenseFoundFlag As Boolean = False

                ' Each product record is 50 + 16 + 1 = 67 characters. When several names match the
                ' fixed prefix, the last match wins, because each one overwrites the row.
                For i = 1 To intNo_Of_Product
                    strEncryptedProduct_Name = ColStreamObject.read(50)
                    strEncryptedPC_Code = ColStreamObject.read(16)
                    strEncryptedUnlimitedClientFlag = ColStreamObject.read(1)

                    If DecryptString(strEncryptedProduct_Name).StartsWith("GalreRen TDS Default") Then
                        dtLicensetable.Rows(0).Item("ProductName") = strEncryptedProduct_Name
                        dtLicensetable.Rows(0).Item("PCName") = strEncryptedPC_Code
                        dtLicensetable.Rows(0).Item("UnlimitedClientFlag") = strEncryptedUnlimitedClientFlag
                        blnLicenseFoundFlag = True
                    End If
                Next
                ' With no matching product, the identifying fields are blanked but the row is
                ' still saved below. License.xml therefore ends up with an empty site key.
                If Not blnLicenseFoundFlag Then
                    If dtLicensetable.Columns.Contains("TPCRN") Then
                        dtLicensetable.Rows(0).Item("TPCRN") = ""
                    End If
                    dtLicensetable.Rows(0).Item("Location") = ""
                    dtLicensetable.Rows(0).Item("SiteKey") = ""
                    dtLicensetable.Rows(0).Item("surrenderDate") = ""
                    dtLicensetable.Rows(0).Item("ActivationCycleNo") = ""
                    MsgBox("License File present is not valid for this product. Contact Example Software Services - 0100-5550100", vbInformation)
                End If
            Else
                ' Both cycle numbers are shown multiplied by 1000. For example, a stored value of
                ' 4 against a file value of 6 appears as 4000 and 6000.
                MsgBox("ACN Error, Failed to Import File. Please import correct file or contact GalreRen Support." & vbCrLf & "DBACN: " & lngLicACN * 1000 & ", FLACN: " & intACN * 1000)
                GoTo L0
            End If
        End If

        ' This line is reached both after a successful match and when License.xml has no rows. In
        ' both cases the success message follows.
        dsLicenseDataset.Tables("License").WriteXml(Application.StartupPath() & "\License.xml")
        ColStreamObject.Close()

        dtLicensetable.Dispose()
        dsLicenseDataset.Dispose()
        MsgBox("GalreRen TDS Default Notifier License Imported Successfully. Please reopen the s/w to reflect the License Changes", vbInformation)

L0:
        Exit Sub

L1:
        MsgBox("Error at FRMRegistration - " & "ImportLicFile :" & Err.Description, vbInformation)
        ' Any runtime error in the import is reported once, then control leaves through L0.
        Resume L0

    End Sub

    ''' <summary>
    ''' Counts the elements of an array, up to a maximum of eleven, by indexing until an
    ''' out-of-range error jumps to L0. For example, Split("a,b,c", ",") fails at index 3 and
    ''' returns 3, while eleven or more elements end the loop with i = 11.
    ''' </summary>
    Private Function GetNoOfSiteKey(SiteKey) As Short
        On Error GoTo L0
        Dim strSiteKey As String
        Dim i As Integer

        For i = 0 To 10
            strSiteKey = SiteKey(i)
        Next

L0:
        GetNoOfSiteKey = i
    End Function

    Sub txtSiteKeyServerPCName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSiteKeyServerPCName.TextChanged
        If txtSiteKeyServerPCName.Text = "" Then
            lblComputerType.Text = ""
        Else
            lblComputerType.Text = "Searching Computer..."
        End If
        ' The lookup is not done on each keystroke here. It runs in timSearchPC_Tick.
        timSearchPC.Enabled = True
    End Sub

    Sub timSearchPC_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timSearchPC.Tick
        Dim objGetMacAddress As New CIGetMAC.GetMacClass
        ' The timer disables itself at once, so each enable produces one lookup.
        timSearchPC.Enabled = False
        Dim strEncryptedSiteKey As String

        If UCase(txtSiteKeyServerPCName.Text) = UCase(SystemInformation.ComputerName) Then
            ' The third argument is False for the local machine and True for any other name.
            ' CheckLicense chooses it the same way.
            strEncryptedSiteKey = objGetMacAddress.GetMACAddress(Trim(txtSiteKeyServerPCName.Text), strStoredSiteKey, False)
        Else
            strEncryptedSiteKey = objGetMacAddress.GetMACAddress(Trim(txtSiteKeyServerPCName.Text), strStoredSiteKey, True)
        End If
        If UCase(Trim(txtSiteKeyServerPCName.Text)) = strComputerName Then
            lblComputerType.Text = "Local Computer"
        Else
            lblComputerType.Text = "Network Computer"
        End If

        ' Any reply containing "error" is treated as an unreachable computer, and the key box is
        ' cleared.
        If InStr(strEncryptedSiteKey, "error") <> 0 Then
            txtSiteKey.Text = ""
            lblComputerType.Text = "Computer Not Found"
            Exit Sub
        End If

        txtSiteKey.Text = strEncryptedSiteKey
    End Sub

    Sub CheckLicense(strSitekeyServerName As String)
        On Error GoTo L1
        Dim objGetMacAddress As New CIGetMAC.GetMacClass
        Dim objSiteKeyServer As New Object
        Dim objSiteKeyClient As New Object
        Dim n As Short
        Dim m As Short

        ' Importing the default .tpl file first means the values read below reflect any pending
        ' license file.
        ImportLicFile("")
        Dim strLicFile As String
        Dim dtLicensetable As New DataTable
        Dim dsLicenseDataset As New DataSet
        strLicFile = Application.StartupPath() & "\License.xml"
        dsLicenseDataset.ReadXml(strLicFile)
        dtLicensetable = dsLicenseDataset.Tables("License")
        strStoredSiteKey = ""
        If dtLicensetable.Rows.Count > 0 Then
            strStoredSiteKey = IIf(IsDBNull(dtLicensetable.Rows(0).Item("SiteKey")), "Not Available", DecryptString(dtLicensetable.Rows(0).Item("SiteKey")))
            Me.lblStoredSiteKey.Text = strStoredSiteKey
            LicenseSiteKeyOld = strStoredSiteKey
            If dtLicensetable.Columns.Contains("TPCRN") Then
                Me.lblCRN.Text = IIf(IsDBNull(dtLicensetable.Rows(0).Item("TPCRN")), "Not Available", DecryptString(dtLicensetable.Rows(0).Item("TPCRN")))
            End If
            Me.lblLocation.Text = IIf(IsDBNull(dtLicensetable.Rows(0).Item("Location")), "Not Available", DecryptString(dtLicensetable.Rows(0).Item("Location")))
            strLocation = Me.lblLocation.Text
        End If
        ' LicenseTPCRN is taken from the label even when the table has no rows or lacks the TPCRN
        ' column. In that case it keeps whatever text the label already held.
        LicenseTPCRN = Me.lblCRN.Text

        If UCase(txtSiteKeyServerPCName.Text) = UCase(SystemInformation.ComputerName) Then
            strSiteKey = objGetMacAddress.GetMACAddress(Trim(txtSiteKeyServerPCName.Text), strStoredSiteKey, False)
        Else
            strSiteKey = objGetMacAddress.GetMACAddress(Trim(txtSiteKeyServerPCName.Text), strStoredSiteKey, True)
        End If

        If InStr(strSiteKey, "error") <> 0 Then
            ' Retry calls GetMACAddress with the strSitekeyServerName parameter and blnClient, not
            ' with the text box value used above. Any other answer leaves the error reply in
            ' place, and the next check exits.
            Do While MsgBox("Failed to connect to Site Key Server. Click Cancel to check Site Key Server PC Name.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry
                strSiteKey = objGetMacAddress.GetMACAddress(strSitekeyServerName, strStoredSiteKey, blnClient)
            Loop
        End If

        If InStr(strSiteKey, "error") <> 0 Then
            Exit Sub
        End If

        If strStoredSiteKey = "" Then
            Exit Sub
        End If

        objSiteKeyServer = Split(strSiteKey, ",")
        objSiteKeyClient = Split(strStoredSiteKey, ",")
        Dim xlMaxSiteKeyServer, xlMaxSiteKeyClient As Short
        xlMaxSiteKeyServer = GetNoOfSiteKey(objSiteKeyServer)
        xlMaxSiteKeyClient = GetNoOfSiteKey(objSiteKeyClient)

        ' Each live key is compared with each stored key after trimming, and one common key is
        ' enough. Note that strStoredSiteKey and strSiteKey are overwritten with the elements
        ' being compared, so the shared values change during the loop.
        For n = 0 To xlMaxSiteKeyServer - 1
            For m = 0 To xlMaxSiteKeyClient - 1
                strStoredSiteKey = Trim(objSiteKeyClient(m))
                strSiteKey = Trim(objSiteKeyServer(n))
                If strStoredSiteKey = strSiteKey Then
                    If dtLicensetable.Rows.Count > 0 Then
                        If Trim(DecryptString(dtLicensetable.Rows(0).Item("ProductName"))).StartsWith("GalreRen TDS Default Notifier") Then
                            ' Mid is 1-based, so this takes characters 35 to 43 of the decrypted
                            ' product name as LicenseFY.
                            LicenseFY = Mid(Trim(DecryptString(dtLicensetable.Rows(0).Item("ProductName"))), 35, 9)
                            ' Returning here leaves LicenseType unchanged in every other case,
                            ' including when keys match but the product name has a different
                            ' prefix.
                            LicenseType = License_Type.LICVersionMultiUser
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next

        dtLicensetable.Dispose()
        dsLicenseDataset.Dispose()
L0:
        Exit Sub
L1:
        MsgBox("Error at frmRegistration - " & "CheckLicense : " & Err.Description)
        Resume L0
    End Sub

    Private Sub butActivate_Click(sender As Object, e As EventArgs) Handles butActivate.Click
        On Error GoTo L1

        Dim FileOpen As New OpenFileDialog

        FileOpen.Filter = "License File (*.tpl)|*.tpl"
        FileOpen.FilterIndex = 0
        ' If the dialog is cancelled, FileName is empty, and ImportLicFile falls back to the
        ' default .tpl file in the startup folder.
        FileOpen.ShowDialog()

        ImportLicFile(FileOpen.FileName)
L0:
        Exit Sub
L1:
        Resume L0
    End Sub

End Class
