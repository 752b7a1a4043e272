' Stand-in for the Microsoft Internet Transfer control (MSINET.OCX, AxInetCtlsObjects.AxInet),
' an ActiveX control that cannot be had here. The forms only place it; nothing calls it.
Namespace AxInetCtlsObjects
    Public Class AxInet
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As Object

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
