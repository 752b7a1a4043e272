' Holds the report viewer form, which shows one of six report panels at a time and prints or
' exports the spreadsheet on that panel. Each option button's CheckedChanged handler hides the
' other five panels, shows its own at the left edge and sizes it and its sheet to the form.
' Preview and export both read which option button is checked to pick the sheet, so they act on
' whatever the last handler revealed. The remaining link handlers open reference documents or a
' web page and ignore any failure.
Imports FarPoint.Win.Spread
Public Class frmReport
    ''' <summary>
    ''' Unlike the other option handlers, this one sizes only the panel and leaves the summary
    ''' sheet's width alone. For a form 1000 wide the panel becomes 960.
    ''' </summary>
    Private Sub radSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSummary.CheckedChanged
        Me.pnlSummary.Visible = True
        Me.pnlSummary.Left = 3
        Me.pnlInvalidPANReport.Visible = False
        Me.pnlLateFiling.Visible = False
        Me.pnlLatePayment.Visible = False
        Me.pnlShortDeduction.Visible = False
        Me.pnlShortPayment.Visible = False
        Me.pnlSummary.Width = Me.Width - 40
    End Sub

    ''' <summary>
    ''' The handler does not test Checked, so it also runs when this button is being unchecked. The
    ''' sheet keeps a 20 margin inside the panel, so a 1000-wide form gives a 960 panel and a 940
    ''' sheet.
    ''' </summary>
    Private Sub radShortPaymentReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radShortPaymentReport.CheckedChanged
        Me.pnlSummary.Visible = False
        Me.pnlInvalidPANReport.Visible = False
        Me.pnlLatePayment.Visible = False
        Me.pnlLateFiling.Visible = False
        Me.pnlShortDeduction.Visible = False
        Me.pnlShortPayment.Visible = True
        Me.pnlShortPayment.Left = 3
        Me.pnlShortPayment.Width = Me.Width - 40
        Me.sprShortPayment.Width = Me.pnlShortPayment.Width - 20
    End Sub

    ''' <summary>
    ''' This panel uses the narrower 20 and 10 margins, so a 1000-wide form gives a 980 panel and a
    ''' 970 sheet.
    ''' </summary>
    Private Sub radShortDeductionReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radShortDeductionReport.CheckedChanged
        Me.pnlSummary.Visible = False
        Me.pnlInvalidPANReport.Visible = False
        Me.pnlLatePayment.Visible = False
        Me.pnlShortPayment.Visible = False
        Me.pnlLateFiling.Visible = False
        Me.pnlShortDeduction.Visible = True
        Me.pnlShortDeduction.Left = 3
        Me.pnlShortDeduction.Width = Me.Width - 20
        Me.sprShortDeduction.Width = Me.pnlShortDeduction.Width - 10
    End Sub

    Private Sub radLatePaymentReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLatePaymentReport.CheckedChanged
        Me.pnlSummary.Visible = False
        Me.pnlInvalidPANReport.Visible = False
        Me.pnlShortPayment.Visible = False
        Me.pnlShortDeduction.Visible = False
        Me.pnlLateFiling.Visible = False
        Me.pnlLatePayment.Visible = True
        Me.pnlLatePayment.Left = 3
        Me.pnlLatePayment.Width = Me.Width - 20
        Me.sprLatePayment.Width = Me.pnlLatePayment.Width - 10
    End Sub

    Private Sub radPANErrorReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPANErrorReport.CheckedChanged
        Me.pnlSummary.Visible = False
        Me.pnlShortPayment.Visible = False
        Me.pnlShortDeduction.Visible = False
        Me.pnlLatePayment.Visible = False
        Me.pnlLateFiling.Visible = False
        Me.pnlInvalidPANReport.Visible = True
        Me.pnlInvalidPANReport.Left = 3
        Me.pnlInvalidPANReport.Width = Me.Width - 40
        Me.sprPANError.Width = Me.pnlInvalidPANReport.Width - 20
    End Sub

    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Checked raises radSummary_CheckedChanged unless the button was already checked,
        ' so the summary panel is laid out when the form opens.
        Me.radSummary.Checked = True
    End Sub

    ''' <summary>
    ''' The sheet is chosen the same way as in btnExportToExcel_Click. If no option button is
    ''' checked, nothing is printed.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If radLatePaymentReport.Checked = True Then
            PrintSpreadSheet(sprLatePayment, "Late Payment Report", "TaxPro XBRL")
        ElseIf radPANErrorReport.Checked = True Then
            PrintSpreadSheet(sprPANError, "PAN Error Report", "TaxPro XBRL")
        ElseIf radShortDeductionReport.Checked = True Then
            ' The short deduction panel can hold two sheets. Whichever one is visible is the one
            ' printed.
            If sprShortDeductionSalary.Visible = True Then
                PrintSpreadSheet(sprShortDeductionSalary, "Short Deduction Report", "TaxPro XBRL")
            Else
                PrintSpreadSheet(sprShortDeduction, "Short Deduction Report", "TaxPro XBRL")
            End If

        ElseIf radShortPaymentReport.Checked = True Then
            PrintSpreadSheet(sprShortPayment, "Short Payment Report", "TaxPro XBRL")
        ElseIf radSummary.Checked = True Then
            PrintSpreadSheet(sprSummary, "Default Summary Report", "TaxPro XBRL")
        ElseIf radLateFees.Checked = True Then
            PrintSpreadSheet(sprFees, "Late Fee u/s 234E", "TaxPro XBRL")

        End If
    End Sub

    Private Sub btnExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToExcel.Click
        ' Any runtime error jumps to L1, which shows the message and resumes at Last, so the wait
        ' cursor is always reset.
        On Error GoTo L1
        Dim sheet1, templateSheet As New FarPoint.Win.Spread.SheetView
        ' Answering No leaves before the cursor changes, so nothing has to be restored.
        If MsgBox("The report will be exported in Excel Format only." & vbNewLine & "Do you want to continue?", _
                   MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim sprExcel As FarPoint.Win.Spread.FpSpread
        If radLatePaymentReport.Checked = True Then
            sprExcel = sprLatePayment

        ElseIf radPANErrorReport.Checked = True Then
            sprExcel = sprPANError

        ElseIf radShortDeductionReport.Checked = True Then
            If sprShortDeductionSalary.Visible = True Then
                sprExcel = sprShortDeductionSalary
            Else
                sprExcel = sprShortDeduction
            End If

        ElseIf radShortPaymentReport.Checked = True Then
            sprExcel = sprShortPayment

        ElseIf radSummary.Checked = True Then
            sprExcel = sprSummary

        ElseIf radLateFees.Checked Then
            sprExcel = sprFees
        End If
        ' This exit is taken when no option button is checked and no sheet was chosen.
        If sprExcel Is Nothing Then GoTo Last
        Dim SaveFile, FileName1 As String
        Dim odt As New Windows.Forms.SaveFileDialog
        odt.Filter = "Microsoft Excel Files (*.xls)|*.xls"
        odt.FilterIndex = 1
        If odt.ShowDialog() = Windows.Forms.DialogResult.Cancel Then GoTo Last
        SaveFile = odt.FileName
        ' Only the extension is dropped. For example, "Q1.2020.xls" gives "Q1.2020", and the output
        ' is written as "Q1.2020.xls".
        If Trim(SaveFile) <> "" Then
            SaveFile = My.Computer.FileSystem.GetName(SaveFile)
            FileName1 = IO.Path.GetFileNameWithoutExtension(SaveFile)
        End If

        ' The row header is hidden so it is left out of the saved output. It is not shown again
        ' afterwards.
        sprExcel.ActiveSheet.RowHeader.Visible = False
        ' The sheet is saved as HTML beside the chosen file. For a chosen "C:\Out\Q1.xls" the
        ' sheet is written to "C:\Out\Q1.html".
        sprExcel.ActiveSheet.SaveHtml(My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".html")
        ' Rename raises an error when the target already exists, so an earlier file with the same
        ' name is deleted first. The dialog's overwrite prompt is the only guard.
        If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".xls") Then My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".xls")
        ' The HTML file takes the .xls name, so the saved file holds HTML markup under a
        ' spreadsheet extension.
        FileSystem.Rename(My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".html", My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".xls")
        MsgBox("Report Successfully exported on " & My.Computer.FileSystem.GetParentPath(odt.FileName) & "\" & FileName1 & ".xls", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
Last:
        Me.Cursor = Cursors.Default
        Exit Sub
L1:
        ' Resume Last clears the error and continues at Last, so the cursor is reset even after a
        ' failure.
        MsgBox(Err.Description)
        Resume Last
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lblDueDateNotification_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDueDateNotification.LinkClicked
        ' With Resume Next, a document that cannot be opened fails silently. The same holds for
        ' each link handler below.
        On Error Resume Next
        ' Process.Start hands the address to the shell, which opens it in the default handler for
        ' that kind of link.
        System.Diagnostics.Process.Start("http://products.example/Temp/TDS Payment Due Date Notification.pdf")
    End Sub

    Private Sub lnkRule119A_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRule119A.LinkClicked
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.incometaxindia.gov.in/publications/2_TDS_On_Salaries/Chapter08.asp")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        System.Diagnostics.Process.Start("http://incometaxindia.gov.in/archive/PressRelease_CBDT_06032014.pdf")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        System.Diagnostics.Process.Start("http://products.example/Temp/Circular_8_2013.pdf")
    End Sub

    ''' <summary>
    ''' This panel uses 40 and 20 margins, so a 1000-wide form gives a 960 panel and a 940 sheet.
    ''' </summary>
    Private Sub radLateFees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLateFees.CheckedChanged
        Me.pnlSummary.Visible = False
        Me.pnlShortPayment.Visible = False
        Me.pnlShortDeduction.Visible = False
        Me.pnlLatePayment.Visible = False
        Me.pnlInvalidPANReport.Visible = False
        Me.pnlLateFiling.Visible = True
        Me.pnlLateFiling.Left = 3
        Me.pnlLateFiling.Width = Me.Width - 40
        Me.sprFees.Width = Me.pnlLateFiling.Width - 20
    End Sub

    Private Sub lnkChallanMatchingStatus_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkChallanMatchingStatus.LinkClicked
        On Error Resume Next
        On Error Resume Next
        ' The browser is driven through COM so the page can be submitted automatically. Errors are
        ' suppressed, and each wait loop checks Err.Number so that a failure ends the wait.
        Dim ie As SHDocVw.InternetExplorer
        ie = New SHDocVw.InternetExplorer
        ie.Visible = True
        ie.Navigate("https://tin.tin.nsdl.com/oltas/index.html")
        ' The page must finish loading before Document is read. DoEvents keeps this form
        ' responsive while waiting.
        ' A browser closed by the user fails when asked, which ends the wait.
        While Err.Number = 0 AndAlso ie.Busy = True
            Application.DoEvents()
        End While
        While Err.Number = 0 AndAlso ie.ReadyState <> SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            Application.DoEvents()
        End While
        ' The form named "form1" is found on the loaded page and its "submit" element is clicked.
        ' If either is missing, the error is swallowed and the page is simply left open.
        ie.Document.Forms("form1").elements("submit").click()
        ' This waits for the submission's response to finish loading. The browser window stays
        ' open for the user.
        While Err.Number = 0 AndAlso ie.Busy = True
            Application.DoEvents()
        End While
    End Sub

    Private Sub lnkOrdinanceCovid19_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOrdinanceCovid19.LinkClicked
        On Error Resume Next
        ' The address opens in the default viewer. Any failure is ignored.
        Process.Start("https://www.incometaxindia.gov.in/Documents/THE-TAXATION-AND-OTHER-LAWS-RELAXATION-OFCERTAIN-PROVISIONS-ORDINANCE-2020.pdf")
    End Sub

    Private Sub lnkNotification35Of2020_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNotification35Of2020.LinkClicked
        On Error Resume Next
        Process.Start("https://www.incometaxindia.gov.in/communications/notification/notification_35_2020.pdf")
    End Sub

    Private Sub lnkReductionInTDSTCSRates_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkReductionInTDSTCSRates.LinkClicked
        On Error Resume Next
        Process.Start("https://www.incometaxindia.gov.in/Lists/Press%20Releases/Attachments/834/Press-Release-Reduction-in-TDS-TCS-Rates-dated-14-05-2020.pdf")
    End Sub
End Class
