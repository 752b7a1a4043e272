''' <summary>
''' Reads the challan status (CSI) file of a TAN: one challan a line, fields separated by "^".
''' The field order is set by the constants below; lines with fewer fields are skipped.
''' </summary>
Public Class SystemTPTD
    Public Const CSIFieldBSR As Integer = 0
    Public Const CSIFieldTenderDate As Integer = 1
    Public Const CSIFieldSerialNo As Integer = 2
    Public Const CSIFieldAmount As Integer = 3

    ''' <summary>True when the CSI file holds the challan with this BSR code, tender date
    ''' (ddmmyyyy), serial number and amount.</summary>
    Public Function CheckChallan(ByVal strTAN As String, ByVal strCSIFilePath As String, ByVal strBSR As String, ByVal strChallanDate As String, ByVal strSerialNo As String, ByVal dblAmount As Double) As Boolean
        If Not IO.File.Exists(strCSIFilePath) Then Return False
        For Each strLine As String In IO.File.ReadAllLines(strCSIFilePath)
            Dim strFields() As String = strLine.Split("^"c)
            If strFields.Length > CSIFieldAmount AndAlso strFields(CSIFieldBSR).Trim() = strBSR.Trim() AndAlso
               strFields(CSIFieldTenderDate).Trim() = strChallanDate.Trim() AndAlso
               Val(strFields(CSIFieldSerialNo)) = Val(strSerialNo) AndAlso Val(strFields(CSIFieldAmount)) = dblAmount Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
