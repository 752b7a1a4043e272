' Computes interest on a TDS or TCS amount that was deducted late or deposited late, and returns
' the month counts, the interest at each rate, the total and the due date for deposit through
' ByRef parameters. A single method does all the work. It parses the deduction, payment and
' challan dates and derives the due date from the deduction month. It then counts whole months
' between the relevant dates and multiplies them by the amount rounded down to hundreds. Challans
' dated after 1 July 2010 charge 1% for late deduction and 1.5% for late deposit, with 0.75%
' inside a 2020 window, while earlier challans charge only 1% for late deposit. Any runtime error
' is shown in a message box, and the method exits with whatever outputs were already written.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.OleDb
Imports System.Math
Imports System.Environment
Imports System.Data.Odbc
Imports System.Net.Mail
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Support.UI
Imports OpenQA.Selenium.Firefox


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every date arrives as a day-first string and is parsed with DateValue, CDate or a direct
    ''' assignment, so the code depends on a culture whose date order is day/month/year; literals
    ''' such as "30/04/" fail otherwise and the error handler fires. strFY must look like
    ''' "2019-2020": its last four characters give the closing year and its first four the opening
    ''' year. int1PerctIntMon and int1andHalfPerctIntMon are added to in most branches rather than
    ''' reset, so callers should pass them in as zero.
    ''' </summary>
    Public Sub CalculateTDSInterestForProfessional(ByRef int1PerctIntMon As Integer, ByRef int1andHalfPerctIntMon As Integer, ByRef dbl1PerctInterest As Double, ByRef dbl1andHalfInterest As Double, ByRef strDueDateforPayment As String, ByVal strBookEntry As String, ByVal strPaymentDate As String, ByVal strFY As String, ByVal dblTDSAmt As Double, ByVal strChallanDate As String, ByVal strDeductionDate As String, ByRef dblInterest As Double, ByVal strStateCode As String, Optional ByVal blnTCS As Boolean = False, Optional ByVal blnGovtDeductor As Boolean = False, Optional ByVal blnPaymentByChallan As Boolean = True)
        ' Any runtime error jumps to L1, which reports it and leaves the method; outputs assigned
        ' before the error keep their values.
        On Error GoTo L1
        Dim dtChallanDate As Date
        Dim dtDeductionDate As Date
        Dim dtDueDT As Date
        Dim int1PerctIntDedToChallan As Integer = 0
        Dim intYear, intNextYear As Integer
        Dim intPaymentMonth As Integer = 0
        Dim intStartYear As Integer = 0
        Dim intMonths As Integer = 0
        ' Under day-first parsing these are 1 July 2010 and 30 June 2010. The first decides which
        ' rule set the whole calculation uses. The second decides whether a deduction is old
        ' enough for its months up to June 2010 to be charged separately.
        Dim dtStandardDate07July2010 As Date = DateValue("01/07/2010")
        Dim dtStandardDate30June2010 As Date = DateValue("30/06/2010")
        Dim strPaymentDateYear As String
        Dim strDeductionYear As String
        Dim strChallanYear As String = "2010"
        Dim strYear2010 As String = "2010"
        ' Several of these locals are reused for other meanings further down, so check what each
        ' holds at the point of use rather than trusting its name.
        Dim intChallanYear, intChallanMonth, intDeductionMonth, int30th2010, intPaymentMonthLastFY, intDueMonth, intMonthJune2010 As Integer
        Dim intDeductionDay As Integer
        ' Both values are fixed: the day (30) and the month (6) of 30 June 2010. They are compared
        ' with day and month numbers in the pre-July-2010 branches.
        int30th2010 = DatePart(DateInterval.Day, dtStandardDate30June2010)
        intMonthJune2010 = Month(dtStandardDate30June2010)
        ' Interest is charged on the amount rounded down to a whole hundred. For example,
        ' 12,345.67 gives Int(123.4567) = 123 and so 12,300. The parameter is ByVal, so the
        ' caller's amount is untouched.
        dblTDSAmt = Int(dblTDSAmt / 100) * 100
        ' Only the total is reset here. The per-rate amounts and the month counts keep whatever
        ' the caller passed until a branch assigns them.
        dblInterest = 0

        ' An unparseable challan or deduction date leaves its Date at the default of 1 January of
        ' year 1. The month and year taken from it below are then both 1, and intDeductionDay
        ' stays 0. Such input does not stop the calculation; it only produces very early dates.
        If IsDate(strChallanDate) Then
            dtChallanDate = DateValue(strChallanDate)
        End If
        If IsDate(strDeductionDate) Then
            dtDeductionDate = DateValue(strDeductionDate)
            intDeductionDay = DatePart(DateInterval.Day, dtDeductionDate)
        End If
        ' strDeductionYear starts as the deduction year, but the year-end branch below overwrites
        ' it with the due date's year before using it in month arithmetic.
        intDeductionMonth = Month(dtDeductionDate)
        strDeductionYear = CStr(Year(dtDeductionDate))
        strChallanYear = CStr(Year(dtChallanDate))
        Dim dtTempPaymentDate As Date
        ' With no valid payment date, dtTempPaymentDate stays at the default Date. Both rule sets
        ' then end with zero interest and a due date string formatted from an unassigned Date.
        If IsDate(strPaymentDate) = True Then
            dtTempPaymentDate = strPaymentDate
        End If
        intPaymentMonthLastFY = Month(dtTempPaymentDate)
        strPaymentDateYear = CStr(Year(dtTempPaymentDate))
        strDueDateforPayment = ""
        ' These are the month counters for the separate periods: payment to deduction, deduction
        ' or payment to challan, the stretch up to June 2010, and the part of a deposit delay
        ' after a due date inside the 2020 window.
        Dim int1PerctIntDedToPaymt As Integer = 0
        Dim int1PerctIntChallToPayment As Integer = 0
        Dim int1PerctIntOctToDedMon As Integer = 0
        Dim int1andHalfIntDedToPayment As Integer = 0
        Dim int1andHalfDueDT As Integer = 0
        ' Challans after 1 July 2010 use the newer rules and leave through one of the Exit Sub
        ' statements at the end of this block, so they never reach the older rule set that follows
        ' it.
        If dtChallanDate > dtStandardDate07July2010 Then
            If IsDate(strPaymentDate) = True Then
                dtTempPaymentDate = strPaymentDate
                intPaymentMonthLastFY = Month(dtTempPaymentDate)
                ' intMonths is reused here to hold the day of the payment date, not a number of
                ' months; in the monthly branch it is later set to the challan's day.
                intMonths = DatePart(DateInterval.Day, dtTempPaymentDate)
                ' This selects the year-end rule: a 31 March deduction with strBookEntry "Y" for
                ' financial years up to 2009-2010, or any March deduction from 2010-2011 on. strFY
                ' is compared as text, which orders correctly because every value has the same
                ' "YYYY-YYYY" shape. Right(strFY, 4) gives the closing year, for example "2021"
                ' for "2020-2021".
                If (strDeductionDate = "31/03/" & Microsoft.VisualBasic.Right(strFY, 4) And strBookEntry = "Y" And strFY <= "2009-2010") Or (intDeductionMonth = 3 And strFY >= "2010-2011") Then
                    ' For March deductions from 2010-2011 on, the due date is 30 April of the
                    ' closing year, or 7 April for TCS.
                    If strFY >= "2010-2011" And intDeductionMonth = 3 Then
                        intPaymentMonth = Month(dtDeductionDate) + 1
                        'Due date 30th April, 7th April for TCS and for Government Deductor
                        If blnTCS = True Then
                            dtDueDT = CDate("07/04/" & Microsoft.VisualBasic.Right(strFY, 4))
                        Else
                            dtDueDT = CDate("30/04/" & Microsoft.VisualBasic.Right(strFY, 4))
                        End If

                        ' A government deductor overrides the TDS/TCS choice: 7 April when paying
                        ' by challan, 31 March otherwise.
                        If blnGovtDeductor = True Then
                            If blnPaymentByChallan = True Then
                                dtDueDT = CDate("07/04/" & Microsoft.VisualBasic.Right(strFY, 4))
                            Else
                                dtDueDT = CDate("31/03/" & Microsoft.VisualBasic.Right(strFY, 4))
                            End If
                        End If

                        ' intDueMonth briefly holds the due date's day here; it is replaced by the
                        ' month number before any comparison uses it.
                        intDueMonth = DatePart(DateInterval.Day, dtDueDT)
                    Else
                        ' In the older book-entry case the due date is two months after the
                        ' deduction, so 31/03/2010 becomes 31/05/2010.
                        intPaymentMonth = Month(dtDeductionDate) + 2
                        dtDueDT = DateAdd(DateInterval.Month, 2, dtDeductionDate)
                        intDueMonth = DatePart(DateInterval.Day, dtDueDT)
                    End If
                    ' From here on, intDueMonth is the due month (4 for an April due date) and
                    ' strDeductionYear holds the due date's year. The year differences below and
                    ' the 2020 window test rely on these reassigned values.
                    intDueMonth = Month(dtDueDT)
                    strDeductionYear = CStr(Year(dtDueDT))
                    ' The due date is returned as text; "/" in a .NET format string is replaced by
                    ' the current culture's date separator.
                    strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
                    intChallanMonth = Month(dtChallanDate)
                    intChallanYear = DatePart(DateInterval.Day, dtChallanDate)
                    intPaymentMonthLastFY = Month(dtTempPaymentDate)
                    intDeductionMonth = Month(dtDeductionDate)
                    ' intPaymentMonth ends up as the due month, replacing the value set while the
                    ' due date was chosen.
                    intPaymentMonth = Month(dtDueDT)
                    ' Late deduction: 1% interest is charged only when the deduction happened
                    ' after the payment date. Months run from the payment month to the deduction
                    ' month inclusive, so a part month counts as a whole one. Twelve months are
                    ' added for each year by which strDeductionYear exceeds the payment year. For
                    ' example, payment 15/01/2021 and deduction 20/03/2021 give 3 - 1 + 1 = 3
                    ' months.
                    If dtDeductionDate > dtTempPaymentDate Then
                        ' Each arm of these nested month, day and year tests uses the same two
                        ' formulas. The count therefore depends only on the year difference, an
                        ' exact same-date match and the month-end exception.
                        If intDeductionMonth = intPaymentMonthLastFY And strChallanYear = strPaymentDateYear Then
                            If Val(strDeductionYear) > CDbl(strPaymentDateYear) Then
                                ' The deduction month itself is left out (no + 1) in two cases:
                                ' when the deduction is dated 31 March of the closing year, or
                                ' when blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth,
                                ' declared outside this method, is set and the deduction falls on
                                ' the last day of its month. The test compares strings, so
                                ' strDeductionDate needs a two-digit day and month. A deduction on
                                ' 31/03/2021 with payment in January gives 3 - 1 = 2.
                                If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                    int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                Else
                                    int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                End If

                            Else
                                ' Identical dates mean no delay, so no months are charged.
                                If dtDeductionDate = dtTempPaymentDate Then
                                    int1PerctIntDedToPaymt = 0
                                Else
                                    If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                        int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                    End If

                                End If
                            End If
                        Else

                            If intDeductionDay > intMonths Then
                                If Val(strDeductionYear) > Val(strPaymentDateYear) Then
                                    If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                    End If

                                Else
                                    If dtDeductionDate = dtTempPaymentDate Then
                                        int1PerctIntDedToPaymt = 0
                                    Else
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                        Else
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                        End If
                                    End If
                                End If
                            Else
                                If Val(strDeductionYear) > Val(strPaymentDateYear) Then
                                    If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                    End If

                                Else
                                    If dtDeductionDate = dtTempPaymentDate Then
                                        int1PerctIntDedToPaymt = 0
                                    Else
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                        Else
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                        End If
                                    End If
                                End If
                            End If

                        End If


                        ' Here int1PerctIntMon is assigned rather than added to. The rate drops to
                        ' 0.75% for FY 2019-2020 when the due month is April and the challan falls
                        ' between 20/03/2020 and 30/06/2020; otherwise it is 1% a month. For
                        ' example, 3 months on 12,300 give 3 × 12,300 × 0.01 = 369.
                        If int1PerctIntDedToPaymt > 0 Then
                            int1PerctIntMon = int1PerctIntDedToPaymt
                            If strFY = "2019-2020" And intDueMonth = 4 And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Then
                                dblInterest = dblInterest + (int1PerctIntDedToPaymt * dblTDSAmt * (0.75 / 100))
                                dbl1PerctInterest = int1PerctIntDedToPaymt * dblTDSAmt * (0.75 / 100)
                            Else
                                dblInterest = dblInterest + (int1PerctIntDedToPaymt * dblTDSAmt * (1 / 100))
                                dbl1PerctInterest = int1PerctIntDedToPaymt * dblTDSAmt * (1 / 100)
                            End If
                        Else
                            int1PerctIntDedToPaymt = 0
                        End If
                    Else
                        int1PerctIntDedToPaymt = 0
                    End If
                    ' Late deposit: only a challan dated after the due date attracts this part.
                    ' Deductions after 30 June 2010 count from the deduction month to the challan
                    ' month. Older deductions first charge the months up to June 2010 at 1%.
                    If dtChallanDate > dtDueDT Then
                        If dtDeductionDate > dtStandardDate30June2010 Then
                            ' A challan in the same month and year as the deduction gives challan
                            ' month - deduction month + 1 = 1 month, or 0 under the month-end
                            ' exception.
                            If intChallanMonth = intDeductionMonth And strDeductionYear = strChallanYear Then
                                If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                    If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                    End If
                                Else
                                    If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                        int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                    End If

                                    ' When the due date itself lies between 20/03/2020 and
                                    ' 29/06/2020, int1andHalfDueDT also counts the months from the
                                    ' due month to the challan month, inclusive unless intDueMonth
                                    ' equals 30. For example, due 30/04/2020 and challan
                                    ' 15/06/2020 give 6 - 4 + 1 = 3.
                                    If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                        If intDueMonth = 30 Then
                                            int1andHalfDueDT = intChallanMonth - intPaymentMonth
                                        Else
                                            int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                        End If
                                    End If
                                End If
                            ElseIf dtChallanDate > dtDueDT Then
                                ' intMonths holds the payment day here, and both arms of this day
                                ' comparison use the same formulas. Years are added only when
                                ' strDeductionYear, now the due year, exceeds the challan year.
                                ' For example, deduction 15/03/2021, due 30/04/2021 and challan
                                ' 10/06/2021 give 6 - 3 + 1 = 4 months.
                                If intDeductionDay > intMonths Then
                                    If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                        End If
                                    Else
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                        End If

                                        If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                            If intDueMonth = 30 Then
                                                int1andHalfDueDT = intChallanMonth - intPaymentMonth
                                            Else
                                                int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                            End If
                                        End If
                                    End If
                                Else
                                    If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                        End If
                                    Else
                                        If strDeductionDate = Trim("31/03/" & Microsoft.VisualBasic.Right(strFY, 4)) Or (blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy")) Then
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                        End If

                                        If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                            If intDueMonth = 30 Then
                                                int1andHalfDueDT = intChallanMonth - intPaymentMonth
                                            Else
                                                int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Inside the 2020 window (FY 2019-2020, April due month, challan from
                            ' 20/03/2020 to 30/06/2020) the rate is 0.75%. It is charged on
                            ' int1andHalfDueDT when that is positive and on the full count
                            ' otherwise; TCS and TDS are treated alike. Outside the window, TCS
                            ' with an opening year before 2025 pays 1% and everything else 1.5%.
                            ' For example, 4 months × 12,300 × 1.5% = 738.
                            If int1PerctIntChallToPayment > 0 Then

                                If strFY = "2019-2020" And intDueMonth = 4 And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Then

                                    If int1andHalfDueDT > 0 Then
                                        ' In this arm int1andHalfPerctIntMon is assigned; the
                                        ' other arms add to it.
                                        int1andHalfPerctIntMon = int1andHalfDueDT
                                        dblInterest = dblInterest + (int1andHalfDueDT * dblTDSAmt * (0.75 / 100))
                                        dbl1andHalfInterest = int1andHalfDueDT * dblTDSAmt * (0.75 / 100)

                                    Else
                                        If blnTCS = True Then
                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                            dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100)
                                        Else

                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                            dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100)

                                        End If

                                    End If
                                Else
                                    ' Convert.ToInt32 reads the opening year from the first four
                                    ' characters of strFY. A shorter or non-numeric value raises
                                    ' an error, which the handler reports.
                                    If blnTCS = True And Convert.ToInt32(strFY.Substring(0, 4)) < 2025 Then
                                        int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                        dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1 / 100))
                                        dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1 / 100)
                                    Else

                                        int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                        dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100))
                                        dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100)

                                    End If
                                End If

                            Else
                                int1PerctIntChallToPayment = 0
                            End If
                        Else
                            ' Deduction on or before 30 June 2010 but challan after 1 July 2010:
                            ' the months up to June 2010 are charged at 1% first. The count is 6 -
                            ' deduction month + 1, plus 12 for each year by which 2010 exceeds
                            ' strDeductionYear. All three arms use that formula. For example,
                            ' deduction 31/03/2010 under the book-entry rule gives 6 - 3 + 1 = 4
                            ' months.
                            If intMonthJune2010 = intDeductionMonth Then
                                If Val(strYear2010) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intMonthJune2010 + 12 * (Val(strYear2010) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intMonthJune2010 - intDeductionMonth + 1
                                End If
                            ElseIf int30th2010 > intDeductionDay Then
                                If Val(strYear2010) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intMonthJune2010 + 12 * (Val(strYear2010) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intMonthJune2010 - intDeductionMonth + 1
                                End If
                            Else
                                If Val(strYear2010) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intMonthJune2010 + 12 * (Val(strYear2010) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intMonthJune2010 - intDeductionMonth + 1
                                End If
                            End If
                            ' These months are added to int1PerctIntMon, so they accumulate with
                            ' whatever count the caller passed in.
                            If int1PerctIntOctToDedMon > 0 Then
                                int1PerctIntMon = int1PerctIntMon + int1PerctIntOctToDedMon
                                dblInterest = dblInterest + (int1PerctIntOctToDedMon * dblTDSAmt * (1 / 100))
                                dbl1PerctInterest = int1PerctIntOctToDedMon * dblTDSAmt * (1 / 100)
                            End If
                            ' The 1.5% count then runs from the deduction month to the challan
                            ' month, inclusive in general. When both share a month and year it is
                            ' challan month - deduction month - 1. For example, deduction
                            ' 31/03/2010 and challan 20/08/2010 give 8 - 3 + 1 = 6 months.
                            If intDeductionMonth = intChallanMonth And strDeductionYear = strChallanYear Then
                                If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                    int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth - 1
                                Else
                                    int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth - 1
                                End If
                            ElseIf intChallanMonth > int30th2010 Then
                                If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                    int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                End If
                            Else
                                If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                    int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                End If
                            End If
                            ' The rate is chosen as in the post-June branch but without the 2020
                            ' window: 1% for TCS with an opening year before 2025, otherwise 1.5%.
                            ' The months are added to int1andHalfPerctIntMon.
                            If int1PerctIntChallToPayment > 0 Then
                                If blnTCS = True And Convert.ToInt32(strFY.Substring(0, 4)) < 2025 Then

                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                    dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1 / 100))
                                    dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1 / 100)

                                Else

                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                    dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100))
                                    dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100)

                                End If

                            Else
                                int1PerctIntChallToPayment = 0
                            End If
                        End If
                    End If
                Else
                    dblInterest = 0
                    intPaymentMonth = Month(dtDeductionDate) + 1
                    intChallanMonth = Month(dtChallanDate)
                    If Month(dtDeductionDate) = 9 And Year(dtDeductionDate) = 2014 Then
                        ' The due date is built as "day/month/year" text from the month after the
                        ' deduction. For example, deduction 20/12/2020 moves to 20/01/2021 and
                        ' gives "07/1/2021", that is 7 January 2021. DateAdd clamps to the month
                        ' end, so a deduction on 31 January still lands in February.
                        dtDueDT = DateValue("10/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    ElseIf strStateCode = "29" And strFY = "2015-2016" And Month(dtDeductionDate) = 11 Then 'According to Payroll Software Team of Karnataka date vali the due date is changed to 20th
                        dtDueDT = DateValue("20/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    ElseIf strStateCode = "24" And strFY = "2019-2020" And Month(dtDeductionDate) = 4 And blnTCS = False Then 'Due Date changed to 20th for TDS of Apr 2019
                        dtDueDT = DateValue("20/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    ElseIf strFY = "2017-2018" And Month(dtDeductionDate) = 10 Then 'Due Date changed to 8th for October 2017
                        dtDueDT = DateValue("08/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    Else
                        dtDueDT = DateValue("07/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    End If
                    ' From here intPaymentMonth holds the due month and intMonths the challan's
                    ' day of month. Unlike the year-end branch, strDeductionYear is still the real
                    ' deduction year.
                    intPaymentMonthLastFY = Month(dtTempPaymentDate)
                    intPaymentMonth = Month(dtDueDT)
                    strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
                    intDeductionMonth = Month(dtDeductionDate)
                    intMonths = DatePart(DateInterval.Day, dtChallanDate)
                    ' Late-deduction months are counted as in the year-end branch, with two
                    ' differences. The month is dropped only when the flag is set and the payment
                    ' date, not the deduction date, is the last day of its month. There is no 31
                    ' March exception. For example, payment 10/11/2020 and deduction 05/01/2021
                    ' give 1 + 12 × (2021 - 2020) - 11 + 1 = 3 months.
                    If dtDeductionDate > dtTempPaymentDate Then
                        If intDeductionMonth = intPaymentMonthLastFY Then
                            If Val(strDeductionYear) > CDbl(strPaymentDateYear) Then
                                If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                    int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                Else
                                    int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                End If

                            Else
                                If dtDeductionDate = dtTempPaymentDate Then
                                    int1PerctIntDedToPaymt = 0
                                Else
                                    If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                        int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                    End If
                                End If
                            End If
                        Else
                            ' intMonths is the challan's day here, and both arms of this
                            ' comparison compute the same counts.
                            If intDeductionDay > intMonths Then
                                If Val(strDeductionYear) > CDbl(strPaymentDateYear) Then
                                    If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                    End If

                                Else
                                    If dtDeductionDate = dtTempPaymentDate Then
                                        int1PerctIntDedToPaymt = 0
                                    Else
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                        Else
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                        End If
                                    End If
                                End If
                            Else
                                If Val(strDeductionYear) > CDbl(strPaymentDateYear) Then
                                    If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY
                                    Else
                                        int1PerctIntDedToPaymt = intDeductionMonth + 12 * (Val(strDeductionYear) - Val(strPaymentDateYear)) - intPaymentMonthLastFY + 1
                                    End If

                                Else
                                    If dtDeductionDate = dtTempPaymentDate Then
                                        int1PerctIntDedToPaymt = 0
                                    Else
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strPaymentDate = Date.DaysInMonth(dtTempPaymentDate.Year, dtTempPaymentDate.Month).ToString() & "/" & dtTempPaymentDate.ToString("MM/yyyy") Then
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY
                                        Else
                                            int1PerctIntDedToPaymt = intDeductionMonth - intPaymentMonthLastFY + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' VB's And binds tighter than Or, so 0.75% applies in two cases: FY
                        ' 2019-2020 with an April due month, or FY 2020-2021 with a May or June
                        ' due month. Either way the challan must be dated 20/03/2020 to
                        ' 30/06/2020. These counts are added to int1PerctIntMon.
                        If int1PerctIntDedToPaymt > 0 Then
                            If strFY = "2019-2020" And intPaymentMonth = 4 And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Or
                                    strFY = "2020-2021" And (intPaymentMonth = 5 Or intPaymentMonth = 6) And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Then
                                int1PerctIntMon = int1PerctIntMon + int1PerctIntDedToPaymt
                                dblInterest = dblInterest + (int1PerctIntDedToPaymt * dblTDSAmt * (0.75 / 100))
                                dbl1PerctInterest = int1PerctIntDedToPaymt * dblTDSAmt * (0.75 / 100)
                            Else
                                int1PerctIntMon = int1PerctIntMon + int1PerctIntDedToPaymt
                                dblInterest = dblInterest + (int1PerctIntDedToPaymt * dblTDSAmt * (1 / 100))
                                dbl1PerctInterest = int1PerctIntDedToPaymt * dblTDSAmt * (1 / 100)
                            End If
                        Else
                            int1PerctIntDedToPaymt = 0
                        End If
                    Else
                        int1PerctIntDedToPaymt = 0
                    End If
                    ' Late deposit under the monthly rule: for deductions after 30 June 2010 the
                    ' count runs from the deduction month to the challan month inclusive. Twelve
                    ' months are added for each year by which the challan year exceeds the
                    ' deduction year. For example, deduction 20/12/2020 and challan 15/02/2021
                    ' give 2 + 12 - 12 + 1 = 3 months. At the TDS rate of 1.5% on 12,300 that is
                    ' 553.5.
                    If dtChallanDate > dtDueDT Then
                        If dtDeductionDate > dtStandardDate30June2010 Then
                            If intChallanMonth = intDeductionMonth And strDeductionYear = strChallanYear Then
                                If Val(strDeductionYear) > CDbl(strChallanYear) Then
                                    ' Here the month-end flag tests the deduction date, and
                                    ' dropping the + 1 leaves the deduction month out of the
                                    ' count.
                                    If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strDeductionYear) - Val(strChallanYear)) - intDeductionMonth + 1
                                    End If
                                Else
                                    If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                        int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                    End If

                                    ' For a due date from 20/03/2020 to 29/06/2020,
                                    ' int1andHalfDueDT counts the due month through the challan
                                    ' month. For example, due 07/05/2020 and challan 10/07/2020
                                    ' give 7 - 5 + 1 = 3.
                                    If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                        int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                    End If
                                End If
                            ElseIf dtChallanDate > dtDueDT Then
                                ' intMonths holds the challan's day here, and both arms of this
                                ' day comparison use the same formulas.
                                If intDeductionDay > intMonths Then
                                    If Val(strChallanYear) > CDbl(strDeductionYear) Then
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                                        End If

                                    Else
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                        End If

                                        If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                            int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                        End If
                                    End If
                                Else
                                    If Val(strChallanYear) > CDbl(strDeductionYear) Then
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                                        End If
                                    Else
                                        If blnDoNotConsiderInterestMonthInCaseOfLastDateOfMonth = True And strDeductionDate = Date.DaysInMonth(dtDeductionDate.Year, dtDeductionDate.Month).ToString() & "/" & dtDeductionDate.ToString("MM/yyyy") Then
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth
                                        Else
                                            int1PerctIntChallToPayment = intChallanMonth - intDeductionMonth + 1
                                        End If

                                        If (dtDueDT >= CDate("20/03/2020") And dtDueDT <= CDate("29/06/2020")) Then
                                            int1andHalfDueDT = intChallanMonth - intPaymentMonth + 1
                                        End If
                                    End If
                                End If
                            End If
                            ' Inside the 2020 window the months are charged at 0.75%: on
                            ' int1andHalfDueDT when it is positive, otherwise on the whole
                            ' deposit-delay count. Outside the window, TCS with an opening year
                            ' before 2025 pays 1% and everything else 1.5%. Month totals are added
                            ' to int1andHalfPerctIntMon, while dbl1andHalfInterest is overwritten
                            ' with this period's amount.
                            If int1PerctIntChallToPayment > 0 Then
                                If strFY = "2019-2020" And intPaymentMonth = 4 And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Or
                                    strFY = "2020-2021" And (intPaymentMonth = 5 Or intPaymentMonth = 6) And dtChallanDate >= CDate("20/03/2020") And dtChallanDate <= CDate("30/06/2020") Then

                                    If int1andHalfDueDT > 0 Then
                                        If blnTCS = True Then
                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1andHalfDueDT
                                            dblInterest = dblInterest + (int1andHalfDueDT * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1andHalfDueDT * dblTDSAmt * (0.75 / 100)
                                        Else
                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1andHalfDueDT
                                            dblInterest = dblInterest + (int1andHalfDueDT * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1andHalfDueDT * dblTDSAmt * (0.75 / 100)
                                        End If

                                    Else

                                        If blnTCS = True Then
                                            int1PerctIntDedToChallan = int1PerctIntChallToPayment

                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                            dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100)
                                        Else
                                            int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                            dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100))
                                            dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (0.75 / 100)
                                        End If


                                    End If
                                Else
                                    If blnTCS = True And Convert.ToInt32(strFY.Substring(0, 4)) < 2025 Then
                                        int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                        dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1 / 100))
                                        dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1 / 100)
                                    Else
                                        int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                        dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100))
                                        dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100)
                                    End If
                                End If
                            Else
                                int1PerctIntChallToPayment = 0
                            End If
                        Else
                            ' Deduction on or before 30 June 2010: the 1% part runs from the
                            ' deduction month to the payment month inclusive. Twelve months are
                            ' added for each year by which the challan year exceeds
                            ' strDeductionYear, and all three arms share this formula. For
                            ' example, deduction in April 2010 and payment in June 2010 give 6 - 4
                            ' + 1 = 3 months.
                            If intPaymentMonthLastFY = intDeductionMonth And strPaymentDateYear = strChallanYear Then
                                If Val(strChallanYear) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY - intDeductionMonth + 1
                                End If
                            ElseIf intChallanMonth > int30th2010 Then
                                If Val(strChallanYear) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY - intDeductionMonth + 1
                                End If
                            Else
                                If Val(strChallanYear) > CDbl(strDeductionYear) Then
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                                Else
                                    int1PerctIntOctToDedMon = intPaymentMonthLastFY - intDeductionMonth + 1
                                End If
                            End If
                            If int1PerctIntOctToDedMon > 0 Then
                                dblInterest = dblInterest + (int1PerctIntOctToDedMon * dblTDSAmt * (1 / 100))
                                int1PerctIntMon = int1PerctIntMon + int1PerctIntOctToDedMon
                                dbl1PerctInterest = int1PerctIntOctToDedMon * dblTDSAmt * (1 / 100)
                            End If
                            ' The 1.5% part then runs from the month after the payment month to
                            ' the challan month. A challan in that very next month counts as one
                            ' month. Otherwise the challan month counts in full only when the
                            ' challan's day (intMonths) is after the 1st. For example, payment
                            ' month 5 and challan 15/08/2010 give 8 - 6 + 1 = 3 months, while a
                            ' challan on 01/08/2010 gives 2.
                            If intPaymentMonthLastFY + 1 = intChallanMonth And strChallanYear = strPaymentDateYear Then
                                If Val(strChallanYear) > CDbl(strPaymentDateYear) Then
                                    int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1) + 1
                                Else
                                    int1PerctIntChallToPayment = intChallanMonth - (intPaymentMonthLastFY + 1) + 1
                                End If
                            ElseIf intChallanMonth < intPaymentMonthLastFY + 1 Then
                                If intMonths > 1 Then
                                    If Val(strChallanYear) > CDbl(strPaymentDateYear) Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1) + 1
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth - (intPaymentMonthLastFY + 1)
                                    End If
                                Else
                                    If Val(strChallanYear) > CDbl(strPaymentDateYear) Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1)
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth - (intPaymentMonthLastFY + 1)
                                    End If
                                End If
                            Else
                                If intMonths > 1 Then
                                    If Val(strChallanYear) > CDbl(strPaymentDateYear) Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1) + 1
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1) + 1
                                    End If
                                Else
                                    If Val(strChallanYear) > CDbl(strPaymentDateYear) Then
                                        int1PerctIntChallToPayment = intChallanMonth + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - (intPaymentMonthLastFY + 1)
                                    Else
                                        int1PerctIntChallToPayment = intChallanMonth - (intPaymentMonthLastFY + 1)
                                    End If
                                End If
                            End If
                            ' Rates here are 1% for TCS with an opening year before 2025 and 1.5%
                            ' otherwise; these pre-July-2010 deductions get no 2020 window.
                            If int1PerctIntChallToPayment > 0 Then
                                If blnTCS = True And Convert.ToInt32(strFY.Substring(0, 4)) < 2025 Then
                                    dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1 / 100))
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                    dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1 / 100)
                                Else

                                    dblInterest = dblInterest + (int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100))
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + int1PerctIntChallToPayment
                                    dbl1andHalfInterest = int1PerctIntChallToPayment * dblTDSAmt * (1.5 / 100)
                                End If
                            Else
                                int1PerctIntChallToPayment = 0
                            End If
                        End If
                    End If
                End If
            Else
                strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
                dblInterest = 0
                Exit Sub
            End If
            ' The total is rounded to a whole number with Math.Round's default banker's rounding,
            ' so 553.5 becomes 554 and 552.5 becomes 552. The per-rate amounts stay unrounded.
            dblInterest = Math.Round(dblInterest)
            Exit Sub
        End If
        ' Older rules for challans on or before 1 July 2010: only late deposit is charged, at 1% a
        ' month, and a missing payment date gives zero interest.
        If IsDate(strPaymentDate) Then
            dtTempPaymentDate = strPaymentDate
            ' Year-end case: the due date is 30 April of the closing year from 2010-2011 on, and
            ' two months after the deduction before that. intPaymentMonth is the matching due
            ' month (deduction month + 1 or + 2).
            If (strDeductionDate = "31/03/" & Microsoft.VisualBasic.Right(strFY, 4) And strBookEntry = "Y" And strFY <= "2009-2010") Or (intDeductionMonth = 3 And strFY >= "2010-2011") Then
                If strFY >= "2010-2011" And intDeductionMonth = 3 Then
                    intPaymentMonth = Month(dtDeductionDate) + 1
                    dtDueDT = CDate("30/04/" & Microsoft.VisualBasic.Right(strFY, 4))
                Else
                    intPaymentMonth = Month(dtDeductionDate) + 2
                    dtDueDT = DateAdd(DateInterval.Month, 2, dtDeductionDate)
                End If
                strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
                ' strPaymentDateYear is reused for the due date's year and intPaymentMonthLastFY
                ' for the challan month.
                strPaymentDateYear = CStr(Year(dtDueDT))
                intPaymentMonthLastFY = Month(dtChallanDate)
                ' Months run from the due month to the challan month, excluding the due month. For
                ' example, deduction 31/03/2009 gives due 31/05/2009 and intPaymentMonth 5, so a
                ' challan on 20/08/2009 gives 8 - 5 = 3 months.
                If dtChallanDate > dtDueDT Then
                    If Val(strChallanYear) > Val(strPaymentDateYear) Then
                        int1PerctIntChallToPayment = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - intPaymentMonth
                    Else
                        int1PerctIntChallToPayment = intPaymentMonthLastFY - intPaymentMonth
                    End If
                Else
                    int1PerctIntChallToPayment = 0
                End If
            Else
                ' In other months, intPaymentMonth is the month after the payment date's month.
                ' The due date is the 7th (10th for September 2014) of the month after the
                ' deduction, and strPaymentDateYear takes the due date's year.
                intPaymentMonth = Month(dtTempPaymentDate) + 1
                intPaymentMonthLastFY = Month(dtChallanDate)
                If Month(dtDeductionDate) = 9 And Year(dtDeductionDate) = 2014 Then
                    dtDueDT = DateValue("10/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                Else
                    dtDueDT = DateValue("07/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                End If
                strPaymentDateYear = CStr(Year(dtDueDT))

                strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
                ' intMonths is the challan's day. The challan month counts in full only when that
                ' day is later than the deduction's day. For example, payment and deduction on
                ' 10/01/2010 (due 07/02/2010, intPaymentMonth 2) with a challan on 20/04/2010 give
                ' 4 - 2 + 1 = 3 months; a challan on 05/04/2010 gives 2.
                intMonths = DatePart(DateInterval.Day, dtChallanDate)
                If dtChallanDate > dtDueDT Then
                    If intMonths > intDeductionDay Then
                        If Val(strChallanYear) > Val(strPaymentDateYear) Then
                            int1PerctIntChallToPayment = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - intPaymentMonth + 1
                        Else
                            int1PerctIntChallToPayment = intPaymentMonthLastFY - intPaymentMonth + 1
                        End If
                    Else
                        If Val(strChallanYear) > Val(strPaymentDateYear) Then
                            int1PerctIntChallToPayment = intPaymentMonthLastFY + 12 * (Val(strChallanYear) - Val(strPaymentDateYear)) - intPaymentMonth
                        Else
                            int1PerctIntChallToPayment = intPaymentMonthLastFY - intPaymentMonth
                        End If
                    End If

                Else
                    int1PerctIntChallToPayment = 0
                End If
            End If
        Else
            ' No valid payment date gives zero interest and a due date string from the unassigned
            ' Date.
            strDueDateforPayment = dtDueDT.ToString("dd/MM/yyyy")
            dblInterest = 0
            Exit Sub
        End If
        ' Unlike the newer rules, this path rounds to two decimals and assigns the total rather
        ' than adding to it. For example, 3 months on 12,300 give 369.00. The month count is still
        ' added to int1PerctIntMon.
        If int1PerctIntChallToPayment > 0 Then
            int1PerctIntMon = int1PerctIntMon + int1PerctIntChallToPayment
            dbl1PerctInterest = Math.Round((dblTDSAmt * (1 / 100) * int1PerctIntChallToPayment), 2)
            dblInterest = Math.Round(dblTDSAmt * (1 / 100) * int1PerctIntChallToPayment, 2)
        Else
            dblInterest = 0
            Exit Sub
        End If
' Common exit, which the error handler resumes to.
L0:
        Exit Sub
' Shows any runtime error in a message box and then leaves through L0. ByRef outputs keep whatever
' had been written, so dblInterest may hold a partly accumulated total.
L1:
        MsgBox("Error at CalculateTDSInterestForProfessional : " & Err.Description)
        Resume L0
    End Sub


End Class
