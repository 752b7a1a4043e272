' Launches AutoUpdateChromeDriver.exe from the application folder as a hidden process if the file
' is present, and wires the upload button to LogginAndUploadUsingChrome.
Imports System.Runtime.CompilerServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Async Function AutoUpdateChromeDriver() As Task
        ' The short delay makes the caller get a pending task back before the file check and
        ' process launch run.
        Await Task.Delay(20)
        Try
            If IO.File.Exists(Application.StartupPath + "\AutoUpdateChromeDriver.exe") Then
                Dim oP As New Diagnostics.Process
                oP.StartInfo = New Diagnostics.ProcessStartInfo
                oP.StartInfo.FileName = System.AppDomain.CurrentDomain.BaseDirectory() + "AutoUpdateChromeDriver.exe"
                oP.StartInfo.WorkingDirectory = System.AppDomain.CurrentDomain.BaseDirectory()
                oP.StartInfo.Arguments = ""
                oP.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                ' Start does not wait for the process to exit, and any launch error is discarded
                ' by the empty Catch.
                oP.Start()
            End If
        Catch ex As Exception

        End Try
    End Function

    Private Async Sub btnUploadPANVerificationFile_Click(sender As Object, e As EventArgs) Handles btnUploadPANVerificationFile.Click
        ' Because this is an Async Sub, an exception from the awaited upload surfaces on the UI
        ' thread instead of reaching a caller.
        Await LogginAndUploadUsingChrome()
    End Sub
End Class
