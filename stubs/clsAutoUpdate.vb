' Stand-in for the vendor's updater library (clsAutoUpdate), which cannot be had here. It records
' the version offered in AutoUpdate.txt beside the program, where an updater would find it.
Public Class clsAutoUpdate
    Public Shared Sub CheckUpdateNotifier(strVersion As String)
        IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, "AutoUpdate.txt"), strVersion)
    End Sub
End Class
