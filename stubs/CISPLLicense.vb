' Stand-in for the vendor's licence server client (CISPLLicense), which cannot be had here. It
' always refuses: every request answers unsuccessful, and no licence is ever decrypted.
Namespace CISPLLicense
    Public Class LicenseKey
        ' This machine's site key, derived from its name.
        Public Shared Function GetServerBoundSiteKey() As String
            Dim bytes = Text.Encoding.UTF8.GetBytes(Environment.MachineName.ToUpper())
            Using sha As New Security.Cryptography.SHA1Managed()
                Return BitConverter.ToString(sha.ComputeHash(bytes), 0, 8).Replace("-", "")
            End Using
        End Function
    End Class

    Public Class TPCrypto
        Public Shared Function AesDecryptBase64ToUTF8(strCipher As String, strKey As String) As String
            Throw New Security.Cryptography.CryptographicException("The licence cannot be decrypted.")
        End Function
    End Class

    Public Class LicenseRecord
        Public Property UserId As String
        Public Property UserPassword As String
        Public Property EncLicDetail As String
    End Class

    Public Class TxnResult
        Public Property IsSuccess As Boolean
        Public Property ErrorCode As String
        Public Property TxnOutcome As String
        Public Property RespObj As LicenseRecord
    End Class

    Public Class RegistrationApi
        Private Shared Function Refuse() As TxnResult
            Return New TxnResult With {.IsSuccess = False, .ErrorCode = "LIC404", .TxnOutcome = "The licence server cannot be reached."}
        End Function

        Public Shared Function GetLicenseByTPCRN(strTPCRN As String, strSiteKey As String, strLocation As String, strProduct As String, strMachine As String, blnFlag As Boolean) As TxnResult
            Return Refuse()
        End Function

        Public Shared Function GetLicenseByUserID(strUserID As String, strPassword As String, strSiteKey As String, strLocation As String, strProduct As String, blnFlag As Boolean, strMachine As String) As TxnResult
            Return Refuse()
        End Function

        Public Shared Function SurrenderLicense(strUserID As String, strPassword As String, strProduct As String, strSiteKey As String, strLocation As String) As TxnResult
            Return Refuse()
        End Function
    End Class
End Namespace
