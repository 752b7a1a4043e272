' Stand-in for Internet Explorer's automation library (SHDocVw), which cannot be had here. The
' browser it stands for shows nothing itself: Navigate hands the URL to the system's browser, and
' the document it holds stays empty.
Namespace SHDocVw
    Public Enum tagREADYSTATE
        READYSTATE_UNINITIALIZED = 0
        READYSTATE_COMPLETE = 4
    End Enum

    Public Class InternetExplorer
        Public Property Visible As Boolean
        Public ReadOnly Property Busy As Boolean = False
        Public ReadOnly Property ReadyState As tagREADYSTATE = tagREADYSTATE.READYSTATE_COMPLETE
        Public ReadOnly Property LocationURL As String = ""
        Public ReadOnly Property Document As Object = New mshtml.HTMLDocumentClass()

        Public Sub Navigate(strUrl As String)
            _LocationURL = strUrl
            Try
                Process.Start(strUrl)
            Catch
            End Try
        End Sub

        Public Sub Navigate2(strUrl As String)
            Navigate(strUrl)
        End Sub

        Public Sub Quit()
        End Sub
    End Class

    Public Class InternetExplorerClass
        Inherits InternetExplorer
    End Class

    Public Class InternetExplorerMediumClass
        Inherits InternetExplorer
    End Class

    ' The open browser windows: the stand-in keeps none open.
    Public Class ShellWindows
        Inherits List(Of InternetExplorer)
    End Class
End Namespace
