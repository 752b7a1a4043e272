Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' An empty deductor master for a first start; the deductor master form saves it.
    Private Sub CreateDeductorMaster()
        dsDeductorMaster = New DataSet
        dtDeductorMaster = dsDeductorMaster.Tables.Add("DeductorMaster")
        For Each strColumn As String In {"DName", "TAN", "LoginID", "Password"}
            dtDeductorMaster.Columns.Add(strColumn)
        Next
    End Sub

    ' Empty PAN masters, for when PANMAster.xml or InvalidPANMaster.xml does not exist yet or holds
    ' no table of that name.
    Private Sub CreateValidPANMaster()
        dsPANMaster = New DataSet
        dtPANMaster = CreatePANMasterTable(dsPANMaster, "PANMaster")
    End Sub

    Private Sub CreateInvalidPANMaster()
        dsInvalidPANMaster = New DataSet
        dtInvalidPANMaster = CreatePANMasterTable(dsInvalidPANMaster, "InvalidPANMaster")
    End Sub

    Private Function CreatePANMasterTable(ByVal ds As DataSet, ByVal strName As String) As DataTable
        Dim dt As DataTable = ds.Tables.Add(strName)
        For Each strColumn As String In {"PAN", "Status", "VerificationDate"}
            dt.Columns.Add(strColumn)
        Next
        Return dt
    End Function
End Class
