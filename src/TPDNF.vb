''' <summary>
''' The program's shared state: licence details, connection objects, the loaded masters, the
''' totals of the last processed return, and the helpers every form calls.
''' </summary>
Public Module TPDNF
    Public Enum License_Type
        DEMO_ACTIVE
        DEMO_Expired
        LICVersionSingleUser
        LICVersionMultiUser
    End Enum

    Public LicenseType As License_Type = License_Type.DEMO_ACTIVE
    Public LicenseFY As String = ""
    Public LicenseUserId As String = ""
    Public LicensePWD As String = ""
    Public LicenseSiteKey As String = ""
    Public LicenseSiteKeyOld As String = ""
    Public LicenseTPCRN As String = ""
    Public LicenseSiteKeyComputerName As String = ""
    Public LicenseProductName As String = ""
    Public strLocation As String = ""
    Public strServerPCName As String = ""
    Public strServerName As String = ""
    Public strComputerName As String = UCase(Environment.MachineName)
    Public strStoredSiteKey As String = ""
    Public strSiteKey As String = ""
    Public strMajor As String = ""
    Public strMinor As String = ""
    Public strRevision As String = ""
    Public strRegConnectionString As String = ""
    Public IsLicenseBlocked As Boolean
    Public IsLicenseMultiuser As Boolean
    Public blnClient As Boolean
    Public blnStop As Boolean
    Public intDemoCounter As Integer
    Public intDemoPanFileGenerationCounter As Integer
    Public cnTPTDS As System.Data.SqlClient.SqlConnection
    Public cnTPTDSMySQL As MySql.Data.MySqlClient.MySqlConnection

    Public dsPANMaster As DataSet
    Public dtPANMaster As DataTable
    Public dsInvalidPANMaster As DataSet
    Public dtInvalidPANMaster As DataTable
    Public dsDeductorMaster As DataSet
    Public dtDeductorMaster As DataTable
    Public dblTotal234EFees As Double
    Public str234ENote As String = ""
    Public dblTotalShortPayment As Double
    Public dblTotalShortDeductionAmount As Double
    Public dblTotalLatePaymentAmount As Double
    Public strUpdateLink As String = ""
    Public strMassageToDisplay As String = ""
    Public strBlockLicenseTPCRN As String = ""
    Public blnNewVersion As Boolean
    Public blnValidFile As Boolean

    ' Characters from space to "~" are shifted along that range by an amount that depends on their
    ' position; others stay as they are. DecryptString shifts them back.
    Private Function ShiftString(ByVal strText As String, ByVal intDirection As Integer) As String
        Dim chars() As Char = CStr(strText).ToCharArray()
        For i As Integer = 0 To chars.Length - 1
            Dim intCode As Integer = AscW(chars(i))
            If intCode >= 32 AndAlso intCode <= 126 Then
                chars(i) = ChrW(32 + (((intCode - 32 + intDirection * (7 + i Mod 13)) Mod 95) + 95) Mod 95)
            End If
        Next
        Return New String(chars)
    End Function

    Public Function EncryptString(ByVal strText As String) As String
        Return ShiftString(strText, 1)
    End Function

    Public Function DecryptString(ByVal strText As String) As String
        Return ShiftString(strText, -1)
    End Function

    ' Appends the message with the time to ErrorLog.txt beside the program.
    Public Sub LogError(ByVal strMessage As String)
        Try
            IO.File.AppendAllText(Application.StartupPath & "\ErrorLog.txt", Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & strMessage & vbCrLf)
        Catch
        End Try
    End Sub

    ' Shows a print preview of the grid's active sheet: the title, the column labels and every row,
    ' page by page, with the product name at the foot of each page.
    Public Sub PrintSpreadSheet(ByVal sprGrid As FarPoint.Win.Spread.FpSpread, ByVal strTitle As String, ByVal strProduct As String)
        Dim sheet As FarPoint.Win.Spread.SheetView = sprGrid.ActiveSheet
        Dim lstColumns As New List(Of Integer)
        For c As Integer = 0 To sheet.ColumnCount - 1
            If sheet.Columns(c).Visible Then lstColumns.Add(c)
        Next
        Dim intRow As Integer = 0
        Dim doc As New Drawing.Printing.PrintDocument With {.DocumentName = strTitle}
        doc.DefaultPageSettings.Landscape = True
        AddHandler doc.BeginPrint, Sub() intRow = 0
        AddHandler doc.PrintPage,
            Sub(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
                Dim fntTitle As New Font("Arial", 12, FontStyle.Bold)
                Dim fntCell As New Font("Arial", 7)
                ' Mono gives a portrait page even when landscape is asked for: keep to the part of the
                ' margins that the page really has.
                Dim rctPage As RectangleF = Rectangle.Intersect(e.MarginBounds, e.PageBounds)
                If Not doc.PrintController.IsPreview Then
                    ' Mono's printer places text in points whatever the page unit: lay the page out in
                    ' points (0.72 to a hundredth of an inch).
                    e.Graphics.PageUnit = GraphicsUnit.Point
                    rctPage = New RectangleF(rctPage.X * 0.72F, rctPage.Y * 0.72F, rctPage.Width * 0.72F, rctPage.Height * 0.72F)
                End If
                Dim sngLine As Single = fntCell.GetHeight(e.Graphics) * 2 + 2
                Dim sngTotal As Single = 0
                For Each c As Integer In lstColumns
                    sngTotal += Math.Max(sheet.Columns(c).Width, 1)
                Next
                Dim sngScale As Single = rctPage.Width / Math.Max(sngTotal, 1)
                Dim DrawRow = Sub(y As Single, GetText As Func(Of Integer, String))
                                  Dim x As Single = rctPage.Left
                                  For Each c As Integer In lstColumns
                                      Dim rct As New RectangleF(x, y, Math.Max(sheet.Columns(c).Width, 1) * sngScale, sngLine)
                                      e.Graphics.DrawRectangle(Pens.Gray, rct.X, rct.Y, rct.Width, rct.Height)
                                      e.Graphics.DrawString(GetText(c), fntCell, Brushes.Black, rct)
                                      x += rct.Width
                                  Next
                              End Sub
                Dim sngY As Single = rctPage.Top
                e.Graphics.DrawString(strTitle, fntTitle, Brushes.Black, rctPage.Left, sngY)
                sngY += fntTitle.GetHeight(e.Graphics) + 6
                DrawRow(sngY, Function(c) sheet.Columns(c).Label)
                sngY += sngLine
                While intRow < sheet.RowCount AndAlso sngY + sngLine <= rctPage.Bottom
                    Dim r As Integer = intRow
                    DrawRow(sngY, Function(c) sheet.Cells(r, c).Text)
                    sngY += sngLine
                    intRow += 1
                End While
                e.Graphics.DrawString(strProduct, fntCell, Brushes.Black, rctPage.Left, rctPage.Bottom + 4)
                e.HasMorePages = intRow < sheet.RowCount
            End Sub
        Using dlgPreview As New PrintPreviewDialog With {.Document = doc, .Text = strTitle, .WindowState = FormWindowState.Maximized}
            ' Mono's preview has a ToolBar whose first button, Print, prints nothing: print the
            ' document from it to the default printer, then give it back to the preview, which
            ' prints it again to redraw (Windows' preview has no ToolBar).
            For Each tlbPreview As ToolBar In dlgPreview.Controls.OfType(Of ToolBar)()
                AddHandler tlbPreview.ButtonClick,
                    Sub(sender As Object, e As ToolBarButtonClickEventArgs)
                        If e.Button IsNot tlbPreview.Buttons(0) Then Return
                        Dim ctlPreview As Drawing.Printing.PrintController = doc.PrintController
                        doc.PrintController = New Drawing.Printing.StandardPrintController()
                        doc.Print()
                        doc.PrintController = ctlPreview
                    End Sub
            Next
            dlgPreview.ShowDialog()
        End Using
    End Sub
End Module
