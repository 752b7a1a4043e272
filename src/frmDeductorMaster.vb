''' <summary>
''' Keeps the deductors (DName, TAN, LoginID, Password): rows are added, changed and deleted in the
''' grid, and Save writes them with their schema to DeductorMaster.xml beside the program (so the
''' table comes back even with no deductor left) and refills the main window's deductor box. The
''' grid holds its own rows (Mono's grid loses a row typed into a grid bound to a table), so
''' changes that were not saved are dropped with the form.
''' </summary>
Public Class frmDeductorMaster
    Private ReadOnly strColumns() As String = {"DName", "TAN", "LoginID", "Password"}

    Private Sub frmDeductorMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each strColumn As String In strColumns
            dgvDeductor.Columns.Add(strColumn, strColumn)
        Next
        For Each drDeductor As DataRow In dtDeductorMaster.Rows
            dgvDeductor.Rows.Add(Array.ConvertAll(strColumns, Function(c) drDeductor(c).ToString()))
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        dgvDeductor.EndEdit()
        dtDeductorMaster.Rows.Clear()
        For Each dgvRow As DataGridViewRow In dgvDeductor.Rows
            If Not dgvRow.IsNewRow Then
                Dim drDeductor As DataRow = dtDeductorMaster.NewRow()
                For Each strColumn As String In strColumns
                    drDeductor(strColumn) = CStr(dgvRow.Cells(strColumn).Value)
                Next
                dtDeductorMaster.Rows.Add(drDeductor)
            End If
        Next
        dtDeductorMaster.AcceptChanges()
        dsDeductorMaster.WriteXml(Application.StartupPath & "\DeductorMaster.xml", XmlWriteMode.WriteSchema)
        frmMain.cboDeductor.Items.Clear()
        For i As Integer = 0 To dtDeductorMaster.Rows.Count - 1
            frmMain.cboDeductor.Items.Add(dtDeductorMaster.Rows(i).Item("DName").ToString())
        Next
        MsgBox("Deductor Master saved successfully", MsgBoxStyle.Information)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
