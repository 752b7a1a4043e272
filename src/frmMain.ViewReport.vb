' Builds the validation report for the loaded return. One click handler reads rows from the shared
' table dtFile and picks them by the record type in C2 and by the flag columns C62, C63, C64 and
' C66. It writes them into the PAN error, short payment, short deduction, late payment, summary
' and fee grids on frmReport, then shows that form. The values of strForm, strQuarter and strFY
' decide which grid, columns and labels apply. Totals built while filling the grids are kept in
' form-level fields and copied into the summary, together with counts from this form's labels and
' the 234E values in dblTotal234EFees and str234ENote as they stand. Any runtime error jumps to
' one handler that reports it and restores the cursor without showing the report.
Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports System.Drawing
Imports FarPoint.Win

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every report grid from dtFile and shows frmReport. Each cell re-runs the same
    ''' DataTable.Select filter and indexes the result with the loop counter. Each filter must
    ''' therefore return its rows in the same order on every call, or the columns of one grid row
    ''' would come from different records.
    ''' </summary>
    Private Sub btnViewReport_Click(sender As Object, e As EventArgs) Handles btnViewReport.Click

        ' Any error from here on jumps to L5, for example a date string too short for Substring or
        ' a year or date that cannot be parsed. The grids keep whatever was written so far, and
        ' frmReport is not shown.
        On Error GoTo L5

        ' With no file loaded nothing is rebuilt. The report form is shown with whatever it
        ' already holds, and the cursor is never changed.
        If dtFile Is Nothing Then
            frmReport.Show()
            frmReport.BringToFront()
            Exit Sub
        End If

        ' Reset at L4, which both the normal path and the error handler pass through.
        Me.Cursor = Cursors.WaitCursor

        'Start PAN Error
        Dim i As Long
        Dim j As Long
        ' Clears the old values and then drops all rows, so the counts set below size the grid
        ' from scratch on each click.
        frmReport.sprPANError_Sheet1.ClearRange(0, 0, frmReport.sprPANError_Sheet1.RowCount, frmReport.sprPANError_Sheet1.ColumnCount, True)
        frmReport.sprPANError_Sheet1.RowCount = 0

        ' Only form 24Q in Q4 also lists salary detail rows (C2 = 'SD') in the PAN error grid. Its
        ' size is then the DD count plus the SD count: 3 DD rows and 2 SD rows flagged in C62 give
        ' 5 grid rows.
        If strForm = "24Q" And strQuarter = "Q4" Then
            frmReport.sprPANError_Sheet1.RowCount = Val(dtFile.Select("C2='DD' And C62='1'").Length) + Val(dtFile.Select("C2='SD' And C62='1'").Length)
        Else
            frmReport.sprPANError_Sheet1.RowCount = Val(dtFile.Select("C2='DD' And C62='1'").Length)
        End If


        ' Deductee rows go to grid rows 0 to n-1. After the loop Visual Basic leaves i at n (0
        ' when there are none), and that is where the SD rows below start.
        For i = 0 To Val(dtFile.Select("C2='DD' And C62=1").Length) - 1
            frmReport.sprPANError_Sheet1.Cells(i, 0).Text = dtFile.Select("C2='DD' And C62='1'")(i).Item("C4")  ' Name of Deductee
            frmReport.sprPANError_Sheet1.Cells(i, 1).Text = dtFile.Select("C2='DD' And C62='1'")(i).Item("C5")  'Section under which payment was made
            frmReport.sprPANError_Sheet1.Cells(i, 2).Text = dtFile.Select("C2='DD' And C62='1'")(i).Item("C13")  'PAN as per challan
            frmReport.sprPANError_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='DD' And C62='1'")(i).Item("C10")  'PAN as per Deductor
            ' A C86 of '1' marks the deductor PAN cell yellow; any other value, including empty,
            ' marks it light pink.
            If dtFile.Select("C2='DD' And C62='1'")(i).Item("C86").ToString = "1" Then
                frmReport.sprPANError_Sheet1.Cells(i, 3).BackColor = Color.Yellow
            Else
                frmReport.sprPANError_Sheet1.Cells(i, 3).BackColor = Color.LightPink
            End If
        Next

        If strForm = "24Q" And strQuarter = "Q4" Then
            ' Salary rows continue from the i left by the deductee loop and increment it by hand,
            ' so with 3 DD rows the first SD row lands on grid row 3. Their columns are laid out
            ' differently: column 0 holds the fixed text SD and the name moves to column 1.
            For j = 0 To Val(dtFile.Select("C2='SD' And C62='1'").Length) - 1
                frmReport.sprPANError_Sheet1.Cells(i, 0).Text = "SD"  ' for Deduction Section
                frmReport.sprPANError_Sheet1.Cells(i, 1).Text = dtFile.Select("C2='SD' And C62='1'")(j).Item("C4")  'EMPLOYEENAME
                frmReport.sprPANError_Sheet1.Cells(i, 2).Text = dtFile.Select("C2='SD' And C62='1'")(j).Item("C9")  'PAN AS PER DEDUCTOR
                frmReport.sprPANError_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='SD' And C62='1'")(j).Item("C7")  'pan as per CHALLAN
                If dtFile.Select("C2='SD' And C62='1'")(j).Item("C86").ToString = "1" Then
                    frmReport.sprPANError_Sheet1.Cells(i, 3).BackColor = Color.Yellow
                Else
                    frmReport.sprPANError_Sheet1.Cells(i, 3).BackColor = Color.LightPink
                End If
                i = i + 1
            Next
        End If

        ' Users can view the filled grid but cannot edit it.
        frmReport.sprPANError_Sheet1.OperationMode = OperationMode.ReadOnly

        'Start Short Payment

        frmReport.sprShortPayment_Sheet1.ClearRange(0, 0, frmReport.sprShortPayment_Sheet1.RowCount, frmReport.sprShortPayment_Sheet1.ColumnCount, True)
        frmReport.sprShortPayment_Sheet1.RowCount = 0

        ' Challan detail rows (C2 = 'CD') flagged in C63 make up the short payment grid. The
        ' running total is reset here and summed per row below.
        frmReport.sprShortPayment_Sheet1.RowCount = Val(dtFile.Select("C2='CD' And C63='1'").Length)
        dblTotalShortPayment = 0
        For i = 0 To Val(dtFile.Select("C2='CD' And C63=1").Length) - 1
            frmReport.sprShortPayment_Sheet1.Cells(i, 0).Text = dtFile.Select("C2='CD' And C63='1'")(i).Item("C4")  ' Name of Deductee
            frmReport.sprShortPayment_Sheet1.Cells(i, 1).Value = Val(dtFile.Select("C2='CD' And C63='1'")(i).Item("C27")) ' Tax Deposited
            frmReport.sprShortPayment_Sheet1.Cells(i, 2).Value = Val(dtFile.Select("C2='CD' And C63='1'")(i).Item("C33"))  'Interest
            ' C18 is split into characters 0-1, 2-3 and the rest, joined with slashes, so 01022024
            ' becomes 01/02/2024. A value shorter than four characters throws and goes to the
            ' error handler.
            frmReport.sprShortPayment_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='CD' And C63='1'")(i).Item("C18").ToString.Substring(0, 2) & "/" & dtFile.Select("C2='CD' And C63=1")(i).Item("C18").ToString.Substring(2, 2) & "/" & dtFile.Select("C2='CD' And C63=1")(i).Item("C18").ToString.Substring(4)  'tax deposition date
            frmReport.sprShortPayment_Sheet1.Cells(i, 4).Text = dtFile.Select("C2='CD' And C63='1'")(i).Item("C12")  'BSR Code
            frmReport.sprShortPayment_Sheet1.Cells(i, 5).Text = dtFile.Select("C2='CD' And C63='1'")(i).Item("C16")  'Challan Number
            ' Every row here is a flagged challan, so each one is labelled Unmatch.
            frmReport.sprShortPayment_Sheet1.Cells(i, 6).Text = "Unmatch"
            ' Column 7 gets the smaller of interest (column 2) and tax deposited (column 1). Tax
            ' 5000 and interest 300 give 300; when interest is equal or larger, the tax from C27
            ' is used.
            If Val(frmReport.sprShortPayment_Sheet1.Cells(i, 2).Value) < Val(frmReport.sprShortPayment_Sheet1.Cells(i, 1).Value) Then
                frmReport.sprShortPayment_Sheet1.Cells(i, 7).Value = Val(frmReport.sprShortPayment_Sheet1.Cells(i, 2).Value) ' SHOWS LOWEST AMOUNT IF CHALLAN IS INVALID FOR ANY TAX & INT AMOUNT
                frmReport.sprShortPayment_Sheet1.Cells(i, 7).BackColor = Color.LightPink
            Else
                frmReport.sprShortPayment_Sheet1.Cells(i, 7).Value = Val(dtFile.Select("C2='CD' And C63='1'")(i).Item("C27")) ' Tax Difference
                frmReport.sprShortPayment_Sheet1.Cells(i, 7).BackColor = Color.LightPink
            End If
            ' The summary's short payment total is the sum of these column 7 amounts.
            dblTotalShortPayment = dblTotalShortPayment + Val(frmReport.sprShortPayment_Sheet1.Cells(i, 7).Value)
        Next
        frmReport.sprShortPayment_Sheet1.OperationMode = OperationMode.ReadOnly

        'Start Short Deduction

        If strForm = "24Q" Then
            ' Form 24Q uses the salary layout and hides the non-salary grid; every other form does
            ' the reverse in the Else branch.
            frmReport.sprShortDeduction.Visible = False
            frmReport.sprShortDeductionSalary.Visible = True
            ' Sized from this main form's width, not the report form's.
            frmReport.sprShortDeductionSalary.Width = Me.Width - 50
            ' strFY is compared as text. For values in the same YYYY-YYYY shape, text order
            ' follows year order, so 2019-2020 counts as on or after 2018-2019. Only the labels of
            ' columns 13 and 14 change; their data still comes from C76 and C79.
            If strFY >= "2018-2019" Then
                frmReport.sprShortDeductionSalary_Sheet1.Columns(13).Label = "Health & Edu. Cess"
                frmReport.sprShortDeductionSalary_Sheet1.Columns(14).Label = "Computed Total Tax+SC+Health & Edu. Cess"
            Else
                frmReport.sprShortDeductionSalary_Sheet1.Columns(13).Label = "Edu. Cess"
                frmReport.sprShortDeductionSalary_Sheet1.Columns(14).Label = "Computed Total Tax+SC+Edu. Cess"
            End If
            frmReport.sprShortDeductionSalary_Sheet1.ClearRange(0, 0, frmReport.sprShortDeductionSalary_Sheet1.RowCount, frmReport.sprShortDeductionSalary_Sheet1.ColumnCount, True)
            frmReport.sprShortDeductionSalary_Sheet1.RowCount = 0

            ' Salary rows flagged in C64 are listed, and the short deduction total restarts at
            ' zero.
            frmReport.sprShortDeductionSalary_Sheet1.RowCount = Val(dtFile.Select("C2='SD' And C64='1'").Length)
            dblTotalShortDeductionAmount = 0

            ' Column 8 (C85) is shown and filled only from 2020-2021 on. Earlier years leave it
            ' hidden and unfilled.
            If strFY >= "2020-2021" Then
                frmReport.sprShortDeductionSalary_Sheet1.Columns(8).Visible = True
            Else
                frmReport.sprShortDeductionSalary_Sheet1.Columns(8).Visible = False
            End If

            For i = 0 To Val(dtFile.Select("C2='SD' And C64='1'").Length) - 1
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 0).Text = dtFile.Select("C2='SD' And C64='1'")(i).Item("C4")  'Employee Name
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text = dtFile.Select("C2='SD' And C64='1'")(i).Item("C10") 'status
                ' Status codes S, W, G and O are expanded to labelled text; any other code stays
                ' as read.
                Select Case frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text
                    Case "S" : frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text = "S- Senior citizen"
                    Case "W" : frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text = "W- Woman"
                    Case "G" : frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text = "G- Others"
                    Case "O" : frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 1).Text = "O- Super senior citizen"
                End Select
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).Text = dtFile.Select("C2='SD' And C64='1'")(i).Item("C7")  'PAN
                ' A DBNull in C62 is treated as an empty string, so only a C62 of '1' marks the
                ' PAN cell pink.
                If IIf(IsDBNull(dtFile.Select("C2='SD' And C64='1'")(i).Item("C62")), "", dtFile.Select("C2='SD' And C64='1'")(i).Item("C62")) = "1" Then
                    frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).BackColor = Color.LightPink
                End If
                ' The placeholder PANs PANAPPLIED, PANINVALID and PANNOTAVBL are marked pink as
                ' well, whatever C62 holds.
                If frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).Text = "PANAPPLIED" Or frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).Text = "PANINVALID" Or frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).Text = "PANNOTAVBL" Then
                    frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 2).BackColor = Color.LightPink
                End If
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='SD' And C64='1'")(i).Item("C9")  'Pan of employer SR.NO
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 4).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C23")) 'Challan 85
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 5).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C82")) 'Challan Ded Dates
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 6).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C83")) 'Challan Dep Dates
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 7).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C84"))  'Challan 84
                If strFY >= "2020-2021" Then
                    frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 8).Text = dtFile.Select("C2='SD' And C64='1'")(i).Item("C85")  'AMOUNT PAYABLE/CREDITED
                End If
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 9).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C74")) 'INTEREST u/s 201(1A)
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 10).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C77")) 'tax rate cases (254 Cases)
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 11).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C78"))  'RATE APPLIED
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 12).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C75"))  'tax u/s 192
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 13).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C76")) 'Edu. Cess
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 14).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C79"))   'Total tax
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 15).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C27")) 'Total TAX PAID
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 16).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C80"))  'tax diff
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 17).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C28"))  'total interest
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 18).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C29"))  'total amt payable
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 19).Value = Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C81"))   'interest difference tax+int diff
                ' The difference in column 19 is always highlighted, and its C81 value feeds the
                ' short deduction total.
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 19).BackColor = Color.LightPink
                dblTotalShortDeductionAmount = dblTotalShortDeductionAmount + Val(dtFile.Select("C2='SD' And C64='1'")(i).Item("C81"))
                ' Column 20 is left empty for each salary row.
                frmReport.sprShortDeductionSalary_Sheet1.Cells(i, 20).Text = ""
            Next
        Else
            frmReport.sprShortDeduction.Visible = True
            frmReport.sprShortDeductionSalary.Visible = False

            frmReport.sprShortDeduction_Sheet1.ClearRange(0, 0, frmReport.sprShortDeduction_Sheet1.RowCount, frmReport.sprShortDeduction_Sheet1.ColumnCount, True)
            frmReport.sprShortDeduction_Sheet1.RowCount = 0

            ' Non-salary deductee rows (C2 = 'DD') flagged in C64 fill the other grid.
            frmReport.sprShortDeduction_Sheet1.RowCount = dtFile.Select("C2='DD' And C64='1'").Length
            dblTotalShortDeductionAmount = 0
            For i = 0 To Val(dtFile.Select("C2='DD' And C64=1").Length) - 1
                frmReport.sprShortDeduction_Sheet1.Cells(i, 0).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C4") 'Name of Deductee
                frmReport.sprShortDeduction_Sheet1.Cells(i, 1).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C5") 'Section under which payment was made
                frmReport.sprShortDeduction_Sheet1.Cells(i, 2).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C10") 'PAN as per Deductor
                ' Column 12 collects remarks for the row. A C62 flag of '1' starts it with the
                ' invalid PAN reason, and the checks below append to that text, so one row can
                ' carry several remarks.
                If IIf(IsDBNull(dtFile.Select("C2='DD' And C64=1")(i).Item("C62")), "", dtFile.Select("C2='DD' And C64='1'")(i).Item("C62")) = "1" Then
                    frmReport.sprShortDeduction_Sheet1.Cells(i, 2).BackColor = Color.LightPink
                    frmReport.sprShortDeduction_Sheet1.Cells(i, 12).Text = "Possible reason: Due to Invalid PAN."
                End If
                If frmReport.sprShortDeduction_Sheet1.Cells(i, 2).Text = "PANAPPLIED" Or frmReport.sprShortDeduction_Sheet1.Cells(i, 2).Text = "PANINVALID" Or frmReport.sprShortDeduction_Sheet1.Cells(i, 2).Text = "PANNOTAVBL" Then
                    frmReport.sprShortDeduction_Sheet1.Cells(i, 2).BackColor = Color.LightPink
                End If
                frmReport.sprShortDeduction_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C13") 'PAN as per challan
                frmReport.sprShortDeduction_Sheet1.Cells(i, 4).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C33") 'Interest on late deduction
                frmReport.sprShortDeduction_Sheet1.Cells(i, 5).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C30") 'Lower Deduction Reason
                ' Reason code A adds a reminder to check the certificate number.
                If frmReport.sprShortDeduction_Sheet1.Cells(i, 5).Text = "A" Then
                    frmReport.sprShortDeduction_Sheet1.Cells(i, 12).Text = frmReport.sprShortDeduction_Sheet1.Cells(i, 12).Text & " Check Certificate Number Given or not."
                End If
                frmReport.sprShortDeduction_Sheet1.Cells(i, 6).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C22") 'Amount Paid/Credited
                frmReport.sprShortDeduction_Sheet1.Cells(i, 7).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C26") 'Deduction Rate
                frmReport.sprShortDeduction_Sheet1.Cells(i, 8).Text = dtFile.Select("C2='DD' And C64='1'")(i).Item("C65") 'LDC Rate
                frmReport.sprShortDeduction_Sheet1.Cells(i, 9).Value = Val(dtFile.Select("C2='DD' And C64='1'")(i).Item("C17")) 'tax deposited
                ' Expected tax is the amount paid (C22) times the C65 rate as a percentage,
                ' rounded to 2 places, so 100000 at 1 gives 1000.00. Column 11 subtracts the tax
                ' deposited in column 9: with 600 deposited, 400 is short, and that figure is
                ' added to the total.
                frmReport.sprShortDeduction_Sheet1.Cells(i, 10).Value = Math.Round(Val(dtFile.Select("C2='DD' And C64='1'")(i).Item("C22")) * (Val(dtFile.Select("C2='DD' And C64='1'")(i).Item("C65")) / 100), 2)
                frmReport.sprShortDeduction_Sheet1.Cells(i, 11).Value = Val(frmReport.sprShortDeduction_Sheet1.Cells(i, 10).Value) - Val(frmReport.sprShortDeduction_Sheet1.Cells(i, 9).Value)
                frmReport.sprShortDeduction_Sheet1.Cells(i, 11).BackColor = Color.LightPink
                dblTotalShortDeductionAmount = dblTotalShortDeductionAmount + Val(frmReport.sprShortDeduction_Sheet1.Cells(i, 11).Value)
                ' An empty reason adds a remark. The row is then grown to its preferred height so
                ' the longer remark text fits.
                If frmReport.sprShortDeduction_Sheet1.Cells(i, 5).Text = "" Then
                    frmReport.sprShortDeduction_Sheet1.Cells(i, 12).Text = frmReport.sprShortDeduction_Sheet1.Cells(i, 12).Text & " Check proper reason selected for lower deduction/ no deduction"
                    frmReport.sprShortDeduction_Sheet1.Rows(i).Height = frmReport.sprShortDeduction_Sheet1.Rows(i).GetPreferredHeight()
                End If
            Next
        End If

        ' The late payment labels depend on the form. 27EQ uses collection wording; every other
        ' form uses deduction wording with columns 10 and 12 shown.
        If strForm = "27EQ" Then

            frmReport.sprLatePayment_Sheet1.Columns(4).Label = "Amount Received / Debited"
            frmReport.sprLatePayment_Sheet1.Columns(5).Label = "Total Tax Collected"
            frmReport.sprLatePayment_Sheet1.Columns(6).Label = "Date on which Amount Received / Debited"
            frmReport.sprLatePayment_Sheet1.Columns(7).Label = "Date of Collection"
            frmReport.sprLatePayment_Sheet1.Columns(8).Label = "Due Date for Challan"
            ' The first four characters of strFY are parsed as the starting year. From 2025 on,
            ' columns 10 and 12 are shown; before that they are hidden. A non-numeric start throws
            ' into the error handler.
            If Convert.ToInt32(strFY.Substring(0, 4)) >= 2025 Then
                frmReport.sprLatePayment_Sheet1.Columns(10).Label = "No. of Months from Date Of Payment to Date of Collection @ 1%"
                frmReport.sprLatePayment_Sheet1.Columns(10).Visible = True
                frmReport.sprLatePayment_Sheet1.Columns(11).Label = "No. of Months from Date Of Collection to Date of Deposit @ 1.5%"
                frmReport.sprLatePayment_Sheet1.Columns(12).Label = "Interest on Late Payment 206C (7) (Rs.) @ 1%"
                frmReport.sprLatePayment_Sheet1.Columns(12).Visible = True
                frmReport.sprLatePayment_Sheet1.Columns(13).Label = "Interest on Late Payment U/S 206C (7) (Rs.) @1.5%"
                frmReport.sprLatePayment_Sheet1.Columns(14).Label = "Total Interest for Late Payment u/s 206C(7)"
            Else
                frmReport.sprLatePayment_Sheet1.Columns(10).Label = "No. of Months from Date Of Payment to Date of Collection (@ 1% / 0.75% for Covid-19 period) - Not Applicable"
                frmReport.sprLatePayment_Sheet1.Columns(10).Visible = False
                frmReport.sprLatePayment_Sheet1.Columns(11).Label = "No. of Months from Date Of Collection to Date of Deposit (@ 1% / 0.75% for Covid-19 period)"
                frmReport.sprLatePayment_Sheet1.Columns(12).Label = "Interest on Late Payment U/S 201 (1A) (Rs.) (@ 1% / 0.75% for Covid-19 period) - Not Applicable"
                frmReport.sprLatePayment_Sheet1.Columns(12).Visible = False
                frmReport.sprLatePayment_Sheet1.Columns(13).Label = "Interest on Late Payment U/S 206C (7) (Rs.) (@1% / 0.75% for Covid-19 period)"
                frmReport.sprLatePayment_Sheet1.Columns(14).Label = "Total Interest for Late Payment u/s 206C(7)"
            End If
        Else

            frmReport.sprLatePayment_Sheet1.Columns(4).Label = "Amount Paid / Credited"
            frmReport.sprLatePayment_Sheet1.Columns(5).Label = "TDS Deducted"
            frmReport.sprLatePayment_Sheet1.Columns(6).Label = "Date of Amount Paid/Credited"
            frmReport.sprLatePayment_Sheet1.Columns(7).Label = "Date of Deduction"
            frmReport.sprLatePayment_Sheet1.Columns(8).Label = "Due Date for TDS to be deposited"
            frmReport.sprLatePayment_Sheet1.Columns(10).Label = "No. of Months from Date Of Payment to Date of Deduction (@ 1% / 0.75% for Covid-19 period)"
            frmReport.sprLatePayment_Sheet1.Columns(10).Visible = True
            frmReport.sprLatePayment_Sheet1.Columns(11).Label = "No. of Months from Date Of Deduction to Date of Deposit (@ 1.5% / 0.75% for Covid-19 period)"
            frmReport.sprLatePayment_Sheet1.Columns(12).Label = "Interest on Late Payment U/S 201 (1A) (Rs.) (@ 1% / 0.75% for Covid-19 period)"
            frmReport.sprLatePayment_Sheet1.Columns(12).Visible = True
            frmReport.sprLatePayment_Sheet1.Columns(13).Label = "Interest on Late Payment U/S 201 (1A) (Rs.) (@1.5% / 0.75% for Covid-19 period)"
            frmReport.sprLatePayment_Sheet1.Columns(14).Label = "Total Interest for Late Payment u/s 201(1A)"
        End If

        'Start Late Payment
        frmReport.sprLatePayment_Sheet1.ClearRange(0, 0, frmReport.sprLatePayment_Sheet1.RowCount, frmReport.sprLatePayment_Sheet1.ColumnCount, True)
        frmReport.sprLatePayment_Sheet1.RowCount = 0

        ' Deductee rows flagged in C66 make up the late payment grid. C2 is 'DD' here for every
        ' form, 27EQ included.
        frmReport.sprLatePayment_Sheet1.RowCount = Val(dtFile.Select("C2='DD' And C66='1'").Length)
        dblTotalLatePaymentAmount = 0

        For i = 0 To Val(dtFile.Select("C2='DD' And C66='1'").Length) - 1
            frmReport.sprLatePayment_Sheet1.Cells(i, 0).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C4")  'Name of Deductee
            frmReport.sprLatePayment_Sheet1.Cells(i, 1).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C5") 'Section under which payment was made
            frmReport.sprLatePayment_Sheet1.Cells(i, 2).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C10")  'PAN as per deductor
            frmReport.sprLatePayment_Sheet1.Cells(i, 3).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C13")  'PAN as per CHALLAN
            frmReport.sprLatePayment_Sheet1.Cells(i, 4).Value = Val(dtFile.Select("C2='DD' And C66='1'")(i).Item("C22")) 'Amount Paid/credited
            frmReport.sprLatePayment_Sheet1.Cells(i, 5).Value = Val(dtFile.Select("C2='DD' And C66='1'")(i).Item("C17"))  'tds deducted
            ' C23 and C24 are split into day, month and the rest in the same way as the challan
            ' date, with the same four-character minimum.
            frmReport.sprLatePayment_Sheet1.Cells(i, 6).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C23").ToString.Substring(0, 2) + "/" + _
                dtFile.Select("C2='DD' And C66=1")(i).Item("C23").ToString.Substring(2, 2) + "/" + dtFile.Select("C2='DD' And C66=1")(i).Item("C23").ToString.Substring(4) 'Actual date of payment
            frmReport.sprLatePayment_Sheet1.Cells(i, 7).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C24").ToString.Substring(0, 2) + "/" + _
                dtFile.Select("C2='DD' And C66=1")(i).Item("C24").ToString.Substring(2, 2) + "/" + dtFile.Select("C2='DD' And C66=1")(i).Item("C24").ToString.Substring(4)  'date of DEDUCTION
            frmReport.sprLatePayment_Sheet1.Cells(i, 8).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C72") 'due date for tax deposition
            frmReport.sprLatePayment_Sheet1.Cells(i, 9).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C71") 'CHALLAN DEPOSIT DATE
            ' The challan deposit date is always highlighted.
            frmReport.sprLatePayment_Sheet1.Cells(i, 9).BackColor = Color.LightPink


            ' For 27EQ before 2025, the month count and interest in columns 10 and 12 are forced
            ' to 0 to match the hidden columns, so the column 14 total is C70 alone. Otherwise
            ' columns 10 to 13 come from C67 to C70, and column 14 is C69 + C70, e.g. 120 + 45 =
            ' 165.
            If strForm = "27EQ" And Convert.ToInt32(strFY.Substring(0, 4)) < 2025 Then
                frmReport.sprLatePayment_Sheet1.Cells(i, 10).Text = 0  'No. of months from Date of payment to date of deduction
                frmReport.sprLatePayment_Sheet1.Cells(i, 11).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C68")  'no of months from date of deduction to date of deposit
                frmReport.sprLatePayment_Sheet1.Cells(i, 12).Value = 0  'interest co u/s 201(1A)
                frmReport.sprLatePayment_Sheet1.Cells(i, 13).Value = Val(dtFile.Select("C2='DD' And C66='1'")(i).Item("C70")) 'interest co u/s 201(1A)
                frmReport.sprLatePayment_Sheet1.Cells(i, 14).Value = Val(frmReport.sprLatePayment_Sheet1.Cells(i, 12).Value) + Val(frmReport.sprLatePayment_Sheet1.Cells(i, 13).Value) 'total interest
            Else
                frmReport.sprLatePayment_Sheet1.Cells(i, 10).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C67")  'No. of months from Date of payment to date of deduction
                frmReport.sprLatePayment_Sheet1.Cells(i, 11).Text = dtFile.Select("C2='DD' And C66='1'")(i).Item("C68")  'no of months from date of deduction to date of deposit
                frmReport.sprLatePayment_Sheet1.Cells(i, 12).Value = Val(dtFile.Select("C2='DD' And C66='1'")(i).Item("C69"))  'interest co u/s 201(1A)
                frmReport.sprLatePayment_Sheet1.Cells(i, 13).Value = Val(dtFile.Select("C2='DD' And C66='1'")(i).Item("C70")) 'interest co u/s 201(1A)
                frmReport.sprLatePayment_Sheet1.Cells(i, 14).Value = Val(frmReport.sprLatePayment_Sheet1.Cells(i, 12).Value) + Val(frmReport.sprLatePayment_Sheet1.Cells(i, 13).Value) 'total interest
            End If


            frmReport.sprLatePayment_Sheet1.Cells(i, 14).BackColor = Color.LightPink
            ' The late payment total sums column 14 across all rows.
            dblTotalLatePaymentAmount = dblTotalLatePaymentAmount + Val(frmReport.sprLatePayment_Sheet1.Cells(i, 14).Value)
        Next
        frmReport.sprLatePayment_Sheet1.OperationMode = OperationMode.ReadOnly

        'Start Summary
        frmReport.sprSummary_Sheet1.Cells(0, 1).Text = strFileTAN
        ' Rows 0 to 7 take the return's header fields and today's date as dd/MM/yyyy. Rows 9 to 13
        ' pair counts from this form's labels with the totals built above.
        frmReport.sprSummary_Sheet1.Cells(1, 1).Text = strDeductorName
        frmReport.sprSummary_Sheet1.Cells(2, 1).Text = strForm
        frmReport.sprSummary_Sheet1.Cells(3, 1).Text = strQuarter
        frmReport.sprSummary_Sheet1.Cells(4, 1).Text = strFY
        frmReport.sprSummary_Sheet1.Cells(5, 1).Text = Date.Today.ToString("dd/MM/yyyy")
        frmReport.sprSummary_Sheet1.Cells(6, 1).Text = strFileCreationDate
        frmReport.sprSummary_Sheet1.Cells(7, 1).Text = strReturnDueDate
        frmReport.sprSummary_Sheet1.Cells(9, 1).Text = lblInvalidShortPaymentCount.Text
        frmReport.sprSummary_Sheet1.Cells(9, 2).Text = dblTotalShortPayment
        frmReport.sprSummary_Sheet1.Cells(10, 1).Text = lblInvalidSDCount.Text
        frmReport.sprSummary_Sheet1.Cells(10, 2).Text = dblTotalShortDeductionAmount
        frmReport.sprSummary_Sheet1.Cells(11, 1).Text = lblInvalidLPCount.Text
        frmReport.sprSummary_Sheet1.Cells(11, 2).Text = dblTotalLatePaymentAmount
        ' Row 12 has only a count. Row 13 carries the 234E count, its note and the fee held in
        ' dblTotal234EFees.
        frmReport.sprSummary_Sheet1.Cells(12, 1).Text = lblInvalidPANCount.Text
        frmReport.sprSummary_Sheet1.Cells(13, 1).Text = lblInvalidLRCount.Text
        frmReport.sprSummary_Sheet1.Cells(13, 1).Note = str234ENote
        frmReport.sprSummary_Sheet1.Cells(13, 2).Value = dblTotal234EFees

        ' These two sums run over all challan rows, not just flagged ones.
        Dim Chal234 As Double = 0.0
        Dim Chal234Fee As Double = 0.0

        For i = 0 To Val(dtFile.Select("C2='CD' ").Length) - 1
            ' Only challans whose C63 reads as 0 through Val are summed, with DBNull counted as 0,
            ' so flagged short-payment challans (C63 = 1) are left out. C34 and C35 go into
            ' Chal234, C39 goes into Chal234Fee, and the two sums fill summary rows 15 and 16.
            If Val(IIf(IsDBNull(dtFile.Select("C2='CD'")(i).Item("C63")), 0, dtFile.Select("C2='CD'")(i).Item("C63"))) = 0 Then
                Chal234 = Chal234 + Val(dtFile.Select("C2='CD'")(i).Item("C34"))
                Chal234 = Chal234 + Val(dtFile.Select("C2='CD'")(i).Item("C35"))
                Chal234Fee = Chal234Fee + Val(dtFile.Select("C2='CD'")(i).Item("C39"))
            End If
        Next

        frmReport.sprSummary_Sheet1.Cells(15, 2).Value = Chal234
        frmReport.sprSummary_Sheet1.Cells(16, 2).Value = Chal234Fee

        frmReport.sprSummary_Sheet1.OperationMode = OperationMode.ReadOnly

        'Other Short Fee

        frmReport.sprFees_Sheet1.ClearRange(0, 0, frmReport.sprFees_Sheet1.RowCount, frmReport.sprFees_Sheet1.ColumnCount, True)
        ' The fee grid is cleared on every click, but its single row is filled only when a 234E
        ' fee exists.
        If dblTotal234EFees > 0 Then

            frmReport.sprFees_Sheet1.Cells(0, 0).Text = CType(strFileCreationDate, DateTime).ToString("dd/MM/yyyy")
            frmReport.sprFees_Sheet1.Cells(0, 1).Text = CType(strReturnDueDate, DateTime).ToString("dd/MM/yyyy")
            ' Days late run from the return due date to the file creation date, so a due date of
            ' 31/07 and a creation date of 05/08 give 5. A file created before the due date gives
            ' a negative count, which is shown as 0.
            frmReport.sprFees_Sheet1.Cells(0, 2).Value = Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate)))
            If frmReport.sprFees_Sheet1.Cells(0, 2).Value < 0 Then frmReport.sprFees_Sheet1.Cells(0, 2).Value = 0
            frmReport.sprFees_Sheet1.Cells(0, 2).BackColor = Color.LightPink
            ' Column 3 holds a fixed per-day amount of 200. Column 4 multiplies it by the day
            ' count worked out again from the same two dates, so 5 days give 1000.
            frmReport.sprFees_Sheet1.Cells(0, 3).Value = 200
            frmReport.sprFees_Sheet1.Cells(0, 4).Value = 200 * Val(DateDiff(DateInterval.Day, DateValue(strReturnDueDate), DateValue(strFileCreationDate)))
            ' Column 5 shows the TDS deducted next to the 234E fee in column 6.
            frmReport.sprFees_Sheet1.Cells(0, 5).Value = dblTotalTDSDeducted
            frmReport.sprFees_Sheet1.Cells(0, 6).Value = dblTotal234EFees
            frmReport.sprFees_Sheet1.Cells(0, 6).BackColor = Color.LightPink
        End If

        ' Reached only when every step above has run without error.
        frmReport.Show()
        frmReport.BringToFront()

L4:
        Me.Cursor = Cursors.Default

        Exit Sub
L5:
        ' Shows the error text, then resumes at L4 to restore the cursor and exit without showing
        ' the report.
        MsgBox("Error at btnViewReport_Click : " & Err.Description)
        Resume L4
    End Sub

End Class
