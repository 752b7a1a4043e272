' Stand-in for the vendor's site-key reader (CIGetMAC), which cannot be had here. It is part of
' the licence check: it reads no hardware key, so each call gives a one-off key that matches no
' stored site key.
Namespace CIGetMAC
    Public Class GetMacClass
        Public Function GetMACAddress(strServer As String, strStoredSiteKey As String, Optional blnRemote As Boolean = False) As String
            Return Guid.NewGuid().ToString("N").ToUpper()
        End Function
    End Class

    Public Class GetMacClassClass
        Inherits GetMacClass
    End Class
End Namespace
