' Works out this installation's license state and stores it in shared TPDNF fields.
' CheckLicenseFromDB is the entry point: it reads the License table from LicenseNew.xml, decrypts
' the stored key with the row's site key, deserializes it with Newtonsoft.Json, and calls
' CheckOnlineLicense when the license year starts before strCheckForFY. When LicenseNew.xml has no
' user ID or key, it falls back to CheckOldLicense. CheckOldLicense first runs ImportLicFile to
' merge TPLicense.tpl into License.xml, then compares site keys. A valid old license is then
' fetched again through the registration API and saved into LicenseNew.xml.
Option Strict Off
Option Explicit On
Imports CISPLLicense
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Security.Cryptography
Imports System.Xml

Public Class LicenseTool
  ''' <summary>
  ''' Site key of this machine, set at the start of CheckLicenseFromDB. It selects the matching
  ''' License row and is the decryption key on the upgrade path.
  ''' </summary>
  Public ThisMachineSiteKey As String
  ''' <summary>
  ''' Only the first four characters are compared, as a number, with the start of a license's Ver.
  ''' For example, Ver "2025-2026" gives 2025 &lt; 2026, which triggers an online renewal.
  ''' </summary>
  Public strCheckForFY As String = "2026-2027"
  ''' <summary>
  ''' An empty server name, or one equal to this computer, means this machine holds the license
  ''' itself. Results go into TPDNF fields rather than a return value, and any exception is logged
  ''' and swallowed.
  ''' </summary>
  Public Sub CheckLicenseFromDB(ByVal ServerMachineName As String)
    Try
      '=======================================================================================================================================================
      'OBJECTIVE : Function get input of Server PC Name and try to find Valid License Key for Current PC with Server Name and Site Key Information
      '=======================================================================================================================================================

      Try
        ' Any exception from the library is discarded, and the method continues with the previous
        ' value of ThisMachineSiteKey.
        ThisMachineSiteKey = CISPLLicense.LicenseKey.GetServerBoundSiteKey()
      Catch

      End Try

      Dim GenerateSiteKey As String
      GenerateSiteKey = ThisMachineSiteKey

      Dim strLicPath As String

      strLicPath = (Application.StartupPath & "\LicenseNew.xml")

      Dim dtLic As New DataTable

      Dim LicDS As New DataSet

      ' If LicenseNew.xml cannot be read, the outer Catch logs the error and no TPDNF field has
      ' been changed yet.
      LicDS.ReadXml(strLicPath)
      dtLic = LicDS.Tables("License")

      Dim LicenseKey As String = ""

      ' Only the first row decides whether a new-style license exists; the rows actually used are
      ' chosen later by the Select filters.
      If dtLic.Rows.Count > 0 Then
        TPDNF.LicenseUserId = dtLic.Rows(0)("UserID").ToString()
        LicenseKey = dtLic.Rows(0)("LicenseKey").ToString()
      End If

      ' True on any installation that is not a client, so such a machine takes the local site-key
      ' path whatever server name is given.
      Dim bln_MultiUser As Boolean = Not TPDNF.blnClient

      If (Not String.IsNullOrEmpty(TPDNF.LicenseUserId)) And (Not String.IsNullOrEmpty(LicenseKey)) Then

        ' Local path. The row is found by this machine's site key, so a file holding rows for
        ' several machines still yields the one bound here. Only the first matching row is used.
        If String.IsNullOrEmpty(ServerMachineName) Or ServerMachineName.Trim.ToUpper = System.Environment.MachineName.ToUpper Or bln_MultiUser Then

          Dim licRows = dtLic.Select("SiteKey='" + GenerateSiteKey + "'")

          If licRows.Length > 0 Then
            Dim licRow = licRows(0)
            TPDNF.LicenseUserId = licRow("UserID").ToString
            TPDNF.LicenseSiteKey = licRow("SiteKey").ToString

            If dtLic.Columns.Contains("TPCRN") Then
              TPDNF.LicenseTPCRN = licRow("TPCRN").ToString
            End If

            TPDNF.LicensePWD = licRow("Password").ToString

            If Not String.IsNullOrEmpty(licRow("LicenseKey").ToString) Then
              ' The first three characters of the stored key are dropped before Base64 AES
              ' decryption. The SiteKey from the same row is the decryption key.
              Dim LicenseModel = CISPLLicense.TPCrypto.AesDecryptBase64ToUTF8(licRow("LicenseKey").ToString.Substring(3), TPDNF.LicenseSiteKey)

              Dim licObj As LicenseDetailsV2 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LicenseDetailsV2)(LicenseModel)

              ' Deserializing empty or "null" JSON returns Nothing, which leaves the installation
              ' in demo mode.
              If IsNothing(licObj) Then
                TPDNF.LicenseType = TPDNF.License_Type.DEMO_ACTIVE
              Else
                TPDNF.LicenseProductName = licObj.PN
                TPDNF.LicenseFY = licObj.Ver
                TPDNF.strLocation = licObj.LO
                TPDNF.IsLicenseBlocked = licObj.IsLicenseBlocked
                TPDNF.IsLicenseMultiuser = licObj.IsMultiuser

                ' Only the product name checked here, when not blocked, sets the multi-user type;
                ' otherwise LicenseType keeps its earlier value.
                If licObj.PN = "TaxPro TDS Default Notifier" And TPDNF.IsLicenseBlocked = False Then
                  TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser
                End If

                If Val(TPDNF.LicenseFY.Substring(0, 4)) < Val(strCheckForFY.Substring(0, 4)) And TPDNF.IsLicenseBlocked = False Then
                  If Not String.IsNullOrEmpty(TPDNF.LicenseFY) Then
                    ' The server name is passed for both machine-name arguments. ShowResponse and
                    ' blnAutoRenewal are both True, so the only message that can appear is the
                    ' year-changed one.
                    CheckOnlineLicense(TPDNF.LicenseUserId, TPDNF.LicensePWD, TPDNF.LicenseSiteKey, TPDNF.strLocation, ServerMachineName, ServerMachineName, True, True)
                  End If
                End If

                TPDNF.LicenseSiteKeyComputerName = ServerMachineName
              End If
            End If
          End If
        Else
          ' Client path: the row must name the given server in both ServerPCName and
          ' SiteKeyComputerName. From there the steps mirror the local path, including the renewal
          ' check.
          If TPDNF.blnClient Then
            Dim licRows = dtLic.Select("ServerPCName='" + ServerMachineName + "' And SiteKeyComputerName='" + ServerMachineName + "'")

            If licRows.Length > 0 Then
              Dim licRow = licRows(0)

              TPDNF.LicenseUserId = licRow("UserID").ToString
              TPDNF.LicenseSiteKey = licRow("SiteKey").ToString

              If dtLic.Columns.Contains("TPCRN") Then
                TPDNF.LicenseTPCRN = licRow("TPCRN").ToString
              End If

              TPDNF.LicensePWD = licRow("Password").ToString

              If Not String.IsNullOrEmpty(licRow("LicenseKey").ToString) Then
                Dim LicenseModel = CISPLLicense.TPCrypto.AesDecryptBase64ToUTF8(licRow("LicenseKey").ToString.Substring(3), TPDNF.LicenseSiteKey)

                Dim licObj As LicenseDetailsV2 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LicenseDetailsV2)(LicenseModel)

                If IsNothing(licObj) Then
                  TPDNF.LicenseType = TPDNF.License_Type.DEMO_ACTIVE
                Else
                  TPDNF.LicenseProductName = licObj.PN
                  TPDNF.LicenseFY = licObj.Ver
                  TPDNF.strLocation = licObj.LO
                  TPDNF.IsLicenseBlocked = licObj.IsLicenseBlocked
                  TPDNF.IsLicenseMultiuser = licObj.IsMultiuser

                  If licObj.PN = "TaxPro TDS Default Notifier" And TPDNF.IsLicenseBlocked = False Then
                    TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser
                  End If

                  If Val(TPDNF.LicenseFY.Substring(0, 4)) < Val(strCheckForFY.Substring(0, 4)) And TPDNF.IsLicenseBlocked = False Then
                    If Not String.IsNullOrEmpty(TPDNF.LicenseFY) Then
                      CheckOnlineLicense(TPDNF.LicenseUserId, TPDNF.LicensePWD, TPDNF.LicenseSiteKey, TPDNF.strLocation, ServerMachineName, ServerMachineName, True, True)
                    End If
                  End If

                  TPDNF.LicenseSiteKeyComputerName = ServerMachineName
                End If
              End If
            End If
          End If
        End If
      Else
        ' No new-style license. The local side reads the old License.xml and, if that yields a
        ' license type, asks the registration API for a new-style license by TPCRN and this
        ' machine's site key.
        If String.IsNullOrEmpty(ServerMachineName) Or ServerMachineName.Trim.ToUpper = System.Environment.MachineName.ToUpper Or bln_MultiUser Then
          CheckOldLicense(ServerMachineName)

          ' CheckOldLicense sets LICVersionMultiUser when it finds a match; any other LicenseType
          ' skips the upgrade.
          If TPDNF.LicenseType = TPDNF.License_Type.LICVersionSingleUser Or TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser Then
            Dim txnRes = CISPLLicense.RegistrationApi.GetLicenseByTPCRN(TPDNF.LicenseTPCRN, GenerateSiteKey, TPDNF.strLocation, "TaxPro TDS Default Notifier", System.Environment.MachineName, False)

            If txnRes.IsSuccess And Not IsNothing(txnRes.RespObj) Then
              TPDNF.LicenseUserId = IIf(IsDBNull(txnRes.RespObj.UserId), "", txnRes.RespObj.UserId)
              TPDNF.LicensePWD = IIf(IsDBNull(txnRes.RespObj.UserPassword), "", txnRes.RespObj.UserPassword)
              TPDNF.LicenseSiteKey = GenerateSiteKey

              Dim blnIsNewFy As Boolean = False

              If Not String.IsNullOrEmpty(txnRes.RespObj.EncLicDetail) Then
                ' Uses the same three-character skip and AES decryption as the stored key, keyed
                ' by this machine's site key.
                Dim LicObj As LicenseDetailsV2 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LicenseDetailsV2)(CISPLLicense.TPCrypto.AesDecryptBase64ToUTF8(txnRes.RespObj.EncLicDetail.Substring(3), GenerateSiteKey))

                If IsNothing(LicObj) Then
                  TPDNF.LicenseType = TPDNF.License_Type.DEMO_ACTIVE
                Else
                  TPDNF.LicenseProductName = LicObj.PN

                  ' LicenseFY still holds the year that CheckOldLicense took from the old license,
                  ' so a different Ver counts as a year change and triggers the message below.
                  If TPDNF.LicenseFY <> LicObj.Ver Then
                    blnIsNewFy = True
                  End If

                  TPDNF.LicenseFY = LicObj.Ver
                  TPDNF.strLocation = LicObj.LO
                  TPDNF.IsLicenseBlocked = LicObj.IsLicenseBlocked
                  TPDNF.IsLicenseMultiuser = LicObj.IsMultiuser
                  TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser
                  TPDNF.LicenseSiteKeyComputerName = System.Environment.MachineName

                  ' Overwrites the first row in place. LicenseNew.xml must already contain a row;
                  ' otherwise the exception is caught and logged below and nothing is saved.
                  With dtLic.Rows(0)
                    .Item("UserID") = TPDNF.LicenseUserId
                    .Item("Location") = TPDNF.strLocation
                    .Item("Password") = TPDNF.LicensePWD
                    .Item("ServerPCName") = ServerMachineName
                    .Item("SiteKeyComputerName") = System.Environment.MachineName

                    If dtLic.Columns.Contains("TPCRN") Then
                      .Item("TPCRN") = TPDNF.LicenseTPCRN
                    End If

                    .Item("SiteKey") = GenerateSiteKey
                    .Item("LicenseKey") = txnRes.RespObj.EncLicDetail
                    ' Flags are stored as the strings "1" or "0".
                    .Item("BlockLicense") = CStr(IIf(LicObj.IsLicenseBlocked, 1, 0))
                    .Item("IsMultiuser") = CStr(IIf(LicObj.IsMultiuser, 1, 0))
                  End With

                  ' Only the License table is written back, replacing LicenseNew.xml, so the next
                  ' call takes the new-style path.
                  LicDS.Tables("License").WriteXml(Application.StartupPath + "\LicenseNew.xml")

                  If blnIsNewFy Then
                    MsgBox("Dear Valued Client Your License Updated for F.Y." + TPDNF.LicenseFY)
                  End If
                End If
              End If
            End If
          End If
        Else
          ' A client without a new-style license only reads the old license; no upgrade is
          ' attempted.
          If TPDNF.blnClient Then
            CheckOldLicense(ServerMachineName)
          End If
        End If
      End If

    Catch ex As Exception
      TPDNF.LogError("LicenseTool : CheckOnlineLicense" + ex.StackTrace.ToString())
    End Try
  End Sub
  ''' <summary>
  ''' Fetches the license for a user ID and password from the registration API, applies it to TPDNF
  ''' and rewrites the first row of LicenseNew.xml. ShowResponse enables message boxes;
  ''' blnAutoRenewal suppresses all of them except the year-changed one.
  ''' </summary>
  Public Sub CheckOnlineLicense(ByVal strUserID As String, ByVal strPassword As String, ByVal strSiteKey As String, ByVal strLocation As String, ByVal LicenseMachineName As String, ByVal strSiteKeyMachineName As String, Optional ByVal ShowResponse As Boolean = False, Optional ByVal blnAutoRenewal As Boolean = False)
    Dim blnIsNewFy As Boolean = False
    Try
      Dim strLicPath As String = Application.StartupPath + "\LicenseNew.xml"
      Dim dtLic As New DataTable
      Dim LicDS As New DataSet
      LicDS.ReadXml(strLicPath)
      dtLic = LicDS.Tables("License")

      ' Read before the API call, so a LicenseNew.xml without rows fails here and no request is
      ' made.
      Dim drLic As DataRow = dtLic.Rows(0)

      Dim textResp = CISPLLicense.RegistrationApi.GetLicenseByUserID(strUserID, strPassword, strSiteKey, strLocation, "TaxPro TDS Default Notifier", False, strSiteKeyMachineName)

      If textResp.IsSuccess And Not IsNothing(textResp.RespObj) Then
        TPDNF.LicenseUserId = textResp.RespObj.UserId
        ' The supplied password is kept, not one taken from the response.
        TPDNF.LicensePWD = strPassword
        TPDNF.LicenseSiteKey = strSiteKey

        If Not String.IsNullOrEmpty(textResp.RespObj.EncLicDetail) Then

          Dim LicObj As LicenseDetailsV2 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of LicenseDetailsV2)(CISPLLicense.TPCrypto.AesDecryptBase64ToUTF8(textResp.RespObj.EncLicDetail.Substring(3), strSiteKey))

          If IsNothing(LicObj) Then
            TPDNF.LicenseType = TPDNF.License_Type.DEMO_ACTIVE
          Else
            TPDNF.LicenseProductName = LicObj.PN
            ' Compares against the year already held in TPDNF, so a first activation with an empty
            ' LicenseFY also counts as new.
            If TPDNF.LicenseFY <> LicObj.Ver Then
              blnIsNewFy = True
            End If
            TPDNF.LicenseFY = LicObj.Ver
            ' Only the ByVal parameter changes. TPDNF.strLocation keeps its earlier value, while
            ' the saved row gets the new location.
            strLocation = LicObj.LO
            TPDNF.IsLicenseBlocked = LicObj.IsLicenseBlocked
            TPDNF.IsLicenseMultiuser = LicObj.IsMultiuser
            TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser
            TPDNF.LicenseSiteKeyComputerName = strSiteKeyMachineName

            drLic.Item("UserID") = TPDNF.LicenseUserId
            drLic.Item("Location") = strLocation
            drLic.Item("Password") = TPDNF.LicensePWD
            drLic.Item("ServerPCName") = LicenseMachineName
            drLic.Item("SiteKeyComputerName") = strSiteKeyMachineName

            If dtLic.Columns.Contains("TPCRN") Then
              ' TPCRN comes from TPDNF, not from the response, so it keeps whatever an earlier
              ' step supplied.
              drLic.Item("TPCRN") = TPDNF.LicenseTPCRN
            End If

            drLic.Item("SiteKey") = strSiteKey
            drLic.Item("LicenseKey") = textResp.RespObj.EncLicDetail
            drLic.Item("BlockLicense") = CStr(IIf(LicObj.IsLicenseBlocked, 1, 0))
            drLic.Item("IsMultiuser") = CStr(IIf(LicObj.IsMultiuser, 1, 0))

            LicDS.Tables("License").WriteXml(Application.StartupPath + "\LicenseNew.xml")

          End If
        End If

        ' With blnAutoRenewal True, only a year change is announced. With it False, any success
        ' shows a message: "updated" when the year changed, "activated" otherwise.
        If blnIsNewFy = True And ShowResponse = True Then
          MsgBox("Dear Valued Client Your License Updated for F.Y." + TPDNF.LicenseFY)
        ElseIf ShowResponse = True And blnAutoRenewal = False Then
          MsgBox("Dear Valued Client Your License Activated for F.Y." + TPDNF.LicenseFY)
        End If

      Else
        ' Failure details appear only on a manual call; renewal failures stay silent and change no
        ' TPDNF state.
        If ShowResponse = True And blnAutoRenewal = False Then
          MsgBox(textResp.ErrorCode + " - " + textResp.TxnOutcome)
        End If
      End If
    Catch ex As Exception
      ' Exceptions, including a decryption or JSON failure, are shown only on a manual call but
      ' are always logged.
      Dim strerr As String = ex.Message
      If ShowResponse = True And blnAutoRenewal = False Then
        MsgBox(ex.Message)
      End If

      TPDNF.LogError("LicenseTool : CheckOnlineLicense" + ex.StackTrace.ToString())
    End Try


  End Sub

  ''' <summary>
  ''' Sets a multi-user license and its year when any current site key equals any stored key and the
  ''' decrypted product name matches.
  ''' </summary>
  Public Sub CheckOldLicense(ByVal strSitekeyServerName As String)

    Try
      Dim o_GetMac As CIGetMAC.GetMacClass
      o_GetMac = New CIGetMAC.GetMacClassClass
      ' Runs first so that License.xml already holds the fields imported from TPLicense.tpl when
      ' it is read below.
      ImportLicFile()

      Dim strLicPath As String
      strLicPath = (Application.StartupPath & "\License.xml")
      Dim dtLic As New DataTable

      Dim LicDS As New DataSet
      LicDS.ReadXml(strLicPath)
      dtLic = LicDS.Tables("License")
      ' Cleared so that an empty table leads to the early exit below instead of reusing a key from
      ' an earlier call.
      TPDNF.strStoredSiteKey = ""

      If dtLic.Rows.Count > 0 Then
        ' Fields are stored encrypted. A DBNull column yields "Not Available", which then takes
        ' part in the key comparison like any other text.
        TPDNF.strStoredSiteKey = IIf(IsDBNull(dtLic.Rows(0).Item("SiteKey")), "Not Available", TPDNF.DecryptString(dtLic.Rows(0).Item("SiteKey")))
        TPDNF.LicenseSiteKeyOld = TPDNF.strStoredSiteKey
        If dtLic.Columns.Contains("TPCRN") Then
          TPDNF.LicenseTPCRN = IIf(IsDBNull(dtLic.Rows(0).Item("TPCRN")), "Not Available", TPDNF.DecryptString(dtLic.Rows(0).Item("TPCRN")))
        End If
        TPDNF.strLocation = IIf(IsDBNull(dtLic.Rows(0).Item("Location")), "Not Available", TPDNF.DecryptString(dtLic.Rows(0).Item("Location")))
      End If

      ' The third argument is True when the site key server is another computer; the retry below
      ' passes TPDNF.blnClient instead.
      If UCase(strSitekeyServerName) = UCase(SystemInformation.ComputerName) Then
        TPDNF.strSiteKey = o_GetMac.GetMACAddress(Trim(strSitekeyServerName), TPDNF.strStoredSiteKey)
      Else
        TPDNF.strSiteKey = o_GetMac.GetMACAddress(Trim(strSitekeyServerName), TPDNF.strStoredSiteKey, True)
      End If

      If InStr(TPDNF.strSiteKey, "error") <> 0 Then
        ' Retry repeats the lookup until it succeeds or the user picks Cancel. After Cancel the
        ' error result remains and the method exits below.
        Do While MsgBox("Failed to connect to Site Key Server. Click Cancel to check Site Key Server PC Name.", vbRetryCancel + vbInformation) = vbRetry
          TPDNF.strSiteKey = o_GetMac.GetMACAddress(strSitekeyServerName, TPDNF.strStoredSiteKey, TPDNF.blnClient)
          If InStr(TPDNF.strSiteKey, "error") = 0 Then Exit Do
        Loop
      End If

      If InStr(TPDNF.strSiteKey, "error") <> 0 Then
        Exit Sub
      End If

      ' Exit if SITEKEY index is not available
      If TPDNF.strStoredSiteKey = "" Then
        Exit Sub
      End If

      Dim strCode As Object 'Current Site Key
      Dim strStorSiteKey As Object 'Stored Site keys 
      Dim intCurCCode, intStoredCCode As Short

      ' Both values are comma-separated lists. For current "K1,K2" against stored "K2", K1 fails,
      ' and the match on K2 sets the license.
      strCode = Split(TPDNF.strSiteKey, ",")
      strStorSiteKey = Split(TPDNF.strStoredSiteKey, ",")

      intCurCCode = GetNoOfSiteKey(strCode)
      intStoredCCode = GetNoOfSiteKey(strStorSiteKey)

      Dim intOuter, intInner As Short

      ' The loops overwrite TPDNF.strStoredSiteKey and TPDNF.strSiteKey, so afterwards they hold
      ' the last pair compared rather than the full lists. Exit For leaves only the inner loop, so
      ' later current keys are still compared.
      For intOuter = 0 To intCurCCode - 1
        For intInner = 0 To intStoredCCode - 1
          TPDNF.strStoredSiteKey = Trim(strStorSiteKey(intInner))
          TPDNF.strSiteKey = Trim(strCode(intOuter))
          If TPDNF.strStoredSiteKey = TPDNF.strSiteKey Then
            If dtLic.Rows.Count > 0 Then
              If Trim(TPDNF.DecryptString(dtLic.Rows(0).Item("ProductName"))).StartsWith("TaxPro TDS Default Notifier") Then
                ' Takes nine characters from position 35 of the decrypted product name, the same
                ' length as the year text in strCheckForFY.
                TPDNF.LicenseFY = Mid(Trim(TPDNF.DecryptString(dtLic.Rows(0).Item("ProductName"))), 35, 9)
                TPDNF.LicenseType = TPDNF.License_Type.LICVersionMultiUser
                Exit For
              End If
            End If
          End If
        Next
      Next
    Catch ex As Exception
      TPDNF.LogError("License Tool - CheckOldLicense :" + ex.StackTrace.ToString())
    End Try
  End Sub

  ''' <summary>
  ''' Counts elements by reading indexes until one fails. For a three-element array it reads 0 to 2;
  ''' reading index 3 raises an error that jumps to L0, and 3 is returned. The loop stops after
  ''' index 10, so the count never exceeds 11.
  ''' </summary>
  Private Function GetNoOfSiteKey(ByVal SiteKey) As Integer
    On Error GoTo L0
    Dim intCodeCounter As Integer = 0
    Dim strCheck As String
    Do
      strCheck = SiteKey(intCodeCounter)
      intCodeCounter = intCodeCounter + 1
    Loop While intCodeCounter <= 10

L0:
    GetNoOfSiteKey = intCodeCounter

  End Function

  ''' <summary>
  ''' Copies fields from the fixed-width TPLicense.tpl into the first row of License.xml when the
  ''' file's activation cycle number equals the stored one or is one higher. Fields are saved as
  ''' read and decrypted later by CheckOldLicense. Any runtime error is logged through L1 and ends
  ''' the method.
  ''' </summary>
  Public Sub ImportLicFile()
    On Error GoTo L1
    Dim strLicPath As String
    strLicPath = (Application.StartupPath & "\License.xml")
    Dim dtLic As New DataTable
    Dim LicDS As New DataSet
    LicDS.ReadXml(strLicPath)
    dtLic = LicDS.Tables("License")

    Dim FSO, textStreamObj
    Dim strFLProductName, strFLACN As String
    Dim lngFLACN, lngDBACN As Long
    Dim intNoOfProducts As Integer
    Dim intOuter As Short
    Dim strProductName, strPCName, strUnlimitedClientFlag As String
    Dim blnValidProduct As Boolean = False

    Dim licFilePath As String = Application.StartupPath & "\TPLicense.tpl"
    ' Without a license file nothing is imported and License.xml stays unchanged.
    If Dir(licFilePath) = "" Then Exit Sub

    FSO = CreateObject("Scripting.FileSystemObject")
    ' Mode 1 opens the file for reading, and -1 reads it as Unicode, so each read(n) takes n
    ' characters.
    textStreamObj = FSO.GetFile(licFilePath).OpenAsTextStream(1, -1)

    ' Each read consumes characters in order, so the widths must match the file layout: 1, 1, 10,
    ' then 10 for TPCRN when that column exists, 25, 70, 22, 45 skipped, 5, and 67 per product.
    If TPDNF.DecryptString(textStreamObj.read(1)) = "1" Then ' No Txn in this month
      Call textStreamObj.Close
      Exit Sub
    End If


    strFLProductName = TPDNF.DecryptString(textStreamObj.read(1))
    ' The activation cycle number is kept in its read form for saving and decrypted separately for
    ' comparison.
    strFLACN = textStreamObj.read(10)
    lngFLACN = Val(Trim(TPDNF.DecryptString(strFLACN)))

    If strFLProductName = "1" Then ' Invalid licence File && PC 
      Call textStreamObj.Close
      Exit Sub
    End If

    If dtLic.Rows.Count > 0 Then
      lngDBACN = Val(Trim(TPDNF.DecryptString(dtLic.Rows(0)("ActivationCycleNo"))))

      ' Example: a stored number 5 accepts a file with 5 (the same file again) or 6 (the next
      ' one). A file with 4 or 7 is rejected with the message below.
      If (lngDBACN = lngFLACN) Or (lngDBACN + 1 = lngFLACN) Then ' Check For File Duplication or File Sequence
        If dtLic.Columns.Contains("TPCRN") Then dtLic.Rows(0)("TPCRN") = textStreamObj.read(10)
        dtLic.Rows(0)("Location") = textStreamObj.read(25)
        dtLic.Rows(0)("SiteKey") = textStreamObj.read(70)
        dtLic.Rows(0)("surrenderDate") = textStreamObj.read(22)
        dtLic.Rows(0)("ActivationCycleNo") = strFLACN

        Call textStreamObj.read(45)

        intNoOfProducts = Val(TPDNF.DecryptString(textStreamObj.read(5)))
        ' Every product entry is read to keep the position right. Each matching product overwrites
        ' the row, so when several match, the last one wins.
        For intOuter = 1 To intNoOfProducts
          strProductName = textStreamObj.read(50)
          strPCName = textStreamObj.read(16)
          strUnlimitedClientFlag = textStreamObj.read(1)


          If TPDNF.DecryptString(strProductName).StartsWith("TaxPro TDS Default") Then
            dtLic.Rows(0)("ProductName") = strProductName
            dtLic.Rows(0)("PCName") = strPCName
            dtLic.Rows(0)("UnlimitedClientFlag") = strUnlimitedClientFlag
            blnValidProduct = True
          End If

        Next

        ' When no product matched, the identifying fields are cleared, and the cleared row is
        ' still saved below.
        If blnValidProduct = False Then
          If dtLic.Columns.Contains("TPCRN") Then dtLic.Rows(0)("TPCRN") = ""
          dtLic.Rows(0)("Location") = ""
          dtLic.Rows(0)("SiteKey") = ""
          dtLic.Rows(0)("surrenderDate") = ""
          dtLic.Rows(0)("ActivationCycleNo") = ""
          MsgBox("License File present is not valid for this product. Contact Example Software Services Pvt Ltd - 0000-0000000", MsgBoxStyle.Information)
        End If
      Else
        ' An out-of-sequence file leaves License.xml unchanged.
        MsgBox("ACN Error, Failed to Import File. Please import correct file or contact TaxPro Support." + vbNewLine + "DBACN: " + (lngDBACN * 1000).ToString + ", FLACN: " + (lngFLACN * 1000).ToString)
        Exit Sub
      End If
    End If

    ' Also reached when License.xml has no rows; the table is then written back without changes.
    LicDS.Tables("License").WriteXml(Application.StartupPath & "\License.xml")

    Call textStreamObj.Close

    dtLic.Dispose()
    LicDS.Dispose()

L0:
    Exit Sub
L1:
    TPDNF.LogError("Error at LicenseTool - ImportLicFile :" + Err.Description)
    ' Resume L0 clears the error state and leaves through the normal exit.
    Resume L0

  End Sub

End Class
