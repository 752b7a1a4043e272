''' <summary>The licence details the licence server sends, encrypted, for a registration.</summary>
Public Class LicenseDetailsV2
    Public Property PN As String
    Public Property Ver As String
    Public Property LO As String
    Public Property IsLicenseBlocked As Boolean
    Public Property IsMultiuser As Boolean
End Class

''' <summary>A licence file (.json) to import: the user and the encrypted licence.</summary>
Public Class RegistrationDetails
    Public Property UserId As String
    Public Property EncLicDetail As String
End Class

''' <summary>The product-version API's answer; Data holds a DownloadProductLink as JSON.</summary>
Public Class APIResp
    Public Property Status_cd As String
    Public Property Data As String
End Class

''' <summary>The newest version and its download; UpdateDetails holds an UpdateDetsils as JSON.</summary>
Public Class DownloadProductLink
    Public Property Version As String
    Public Property ProductLink As String
    Public Property UpdateDetails As String
End Class

Public Class UpdateDetsils
    Public Property ChangesInVersion As String
    Public Property NotificationMsg As String
    Public Property BlockLicense As String
End Class
