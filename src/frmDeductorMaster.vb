''' <summary>
''' Keeps the deductors (DName, TAN, LoginID, Password): rows are added, changed and deleted in the
''' grid, and Save writes them to DeductorMaster.xml beside the program and refills the main
''' window's deductor box.
''' </summary>
Public Class frmDeductorMaster
    Private Sub frmDeductorMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvDeductor.DataSource = dtDeductorMaster
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        dgvDeductor.EndEdit()
        dtDeductorMaster.AcceptChanges()
        dsDeductorMaster.WriteXml(Application.StartupPath & "\DeductorMaster.xml")
        frmMain.cboDeductor.Items.Clear()
        For i As Integer = 0 To dtDeductorMaster.Rows.Count - 1
            frmMain.cboDeductor.Items.Add(dtDeductorMaster.Rows(i).Item("DName").ToString())
        Next
        MsgBox("Deductor Master saved successfully", MsgBoxStyle.Information)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmDeductorMaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Changes that were not saved are dropped.
        dgvDeductor.CancelEdit()
        dtDeductorMaster.RejectChanges()
    End Sub
End Class
