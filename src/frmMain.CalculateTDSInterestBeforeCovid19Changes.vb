' Works out late-payment interest on a tax deducted or collected amount from its deduction,
' payment and challan dates, returning the due date, the months charged at each rate and the
' interest amounts through ByRef parameters. A challan dated after a fixed pivot month gets two
' rates: 1% a month while deduction lags payment, and 1.5% (1% when blnTCS is set) a month once
' the challan passes the due date. Deductions on or before that pivot are split into a 1% part and
' a 1.5% part. Older challans take a single 1% rate. Date strings are day-first, dd/MM/yyyy.
#Region "frmMain class"
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Outputs are int1PerctIntMon and int1andHalfPerctIntMon (months at each rate),
    ''' dbl1PerctInterest and dbl1andHalfInterest (amount of the last segment at each rate),
    ''' strDueDateforPayment (dd/MM/yyyy) and dblInterest (total of all segments). strFY is expected
    ''' as "YYYY-YYYY"; its last four characters give the closing year used to build March and April
    ''' due dates. dblTDSAmt is passed ByVal, so rounding it inside does not change the caller's
    ''' value.
    ''' </summary>
    Public Sub CalculateTDSInterestForProfessionalBeforeCovid19Changes(ByRef int1PerctIntMon As Integer, ByRef int1andHalfPerctIntMon As Integer, ByRef dbl1PerctInterest As Double, ByRef dbl1andHalfInterest As Double, ByRef strDueDateforPayment As String, strBookEntry As String, strPaymentDate As String, strFY As String, dblTDSAmt As Double,
                                                                    strChallanDate As String, strDeductionDate As String, ByRef dblInterest As Double, strStateCode As String, Optional ByVal blnTCS As Boolean = False, Optional ByVal blnGovtDeductor As Boolean = False, Optional ByVal blnPaymentByChallan As Boolean = True)
        Dim dtChallanDate As DateTime
        Dim dtDeductionDate As DateTime
        Dim dtPaymentDate As DateTime
        Dim dtActualDueDateforPayment As Date
        Dim strChallanYear As String
        Dim strDeductionYear As String
        Dim strChallanDateYear As String
        Dim strDueYear As String
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim intChallanMonth As Integer
        Dim intChallanDay As Integer
        Dim intDeductionMonth As Integer
        Dim intDeductionDay As Integer
        Dim intPaymentMonth As Integer
        Dim intPaymentDay As Integer
        Dim intDueDay As Integer
        Dim intDueMonth As Integer
        Dim intDelayMonths As Integer

        ' Any runtime error, such as an unparsable date passed to CDate, jumps to ErrHandler. The
        ' outputs then keep whatever values were assigned before the failure.
        On Error GoTo ErrHandler

        ' Every output is zeroed first so that no path returns a caller's stale values. Later
        ' steps add to the month counters rather than assigning them.
        int1PerctIntMon = 0
        int1andHalfPerctIntMon = 0
        dbl1PerctInterest = 0
        dbl1andHalfInterest = 0
        ' The amount is floored to a whole hundred before any rate is applied. For example, 12345
        ' becomes 12300, so one month at 1% is 123.
        dblTDSAmt = Int(dblTDSAmt / 100) * 100
        dblInterest = 0

        ' The pivot dates are the first day of a month and the last day of the month before it.
        ' The literals are written day/month/year and parsed by DateValue under the current
        ' culture, so the whole method relies on a day-first date culture.
        Dim l_intPrevMonthFirstDate As Date = DateValue("01/07/2010")
        Dim l_intPrevMonthLastDate As Date = DateValue("30/06/2010")
        Dim l_intPrevMonthLastDate_Year As String = "2010"
        ' The pivot's day and month feed the month arithmetic in the split calculation for
        ' deductions made on or before the pivot.
        Dim intPrevMonthLastDate_Day As Integer = DatePart(DateInterval.Day, l_intPrevMonthLastDate)
        Dim intPrevMonthLastDate_Month As Integer = Month(l_intPrevMonthLastDate)

        ' An unparsable challan date leaves dtChallanDate at the default Date. Its year of 1 is
        ' never later than the pivot, so such a row takes the single-rate branch below.
        If IsDate(strChallanDate) Then
            dtChallanDate = DateValue(strChallanDate)
        End If

        ' intDeductionDay is set only for a valid deduction date. Otherwise it stays 0, so every
        ' "challan or payment day greater than deduction day" test below is true.
        If IsDate(strDeductionDate) Then
            dtDeductionDate = DateValue(strDeductionDate)
            intDeductionDay = DatePart(DateInterval.Day, dtDeductionDate)
        End If
        ' Month and year are read even when the deduction date did not parse, which gives month 1
        ' and year "1" from the default Date.
        intDeductionMonth = Month(dtDeductionDate)
        strDeductionYear = Year(dtDeductionDate)
        strChallanYear = Year(dtChallanDate)

        ' CDate raises an error for an invalid payment date. Control then goes straight to
        ' ErrHandler, ahead of the later IsDate checks.
        dtPaymentDate = CDate(strPaymentDate)

        intPaymentMonth = Month(dtPaymentDate)
        strChallanDateYear = Year(dtPaymentDate)

        ' Cleared here so that a path which never sets a due date cannot return the caller's old
        ' value.
        strDueDateforPayment = ""
        Dim in1PerctDelayRate, in1And1andHalfPerctDelayAmt, in1andHalfPerctDelayRate, in1PerctDelayAmt As Integer
        ' The challan date alone selects the regime. Challans after the pivot's first day get the
        ' 1% and 1.5% treatment, and all others fall to the single 1% branch further down.
        If dtChallanDate > l_intPrevMonthFirstDate Then
            If IsDate(strPaymentDate) = True Then
                dtPaymentDate = CDate(strPaymentDate)
                intPaymentDay = DatePart(DateInterval.Day, dtPaymentDate)
                ' Year-end handling applies to any March deduction from FY "2010-2011" onward. For
                ' earlier years it applies only to a book entry ("Y") dated exactly 31 March of
                ' the closing year. FY strings compare as text, which orders them correctly
                ' because they are fixed width. Every other deduction uses the monthly due-date
                ' rule.
                If (strDeductionDate = "31/03/" & Strings.Right(strFY, 4) And strBookEntry = "Y" And strFY <= "2009-2010") Or (intDeductionMonth = 3 And strFY >= "2010-2011") Then
                    ' For a March deduction the due date falls in the FY's closing year. For
                    ' example, strFY "2012-2013" gives 30/04/2013, or 07/04/2013 for TCS.
                    If strFY >= "2010-2011" And intDeductionMonth = 3 Then
                        k = Month(dtDeductionDate) + 1
                        If blnTCS = True Then
                            dtActualDueDateforPayment = CDate("07/04/" & Strings.Right(strFY, 4))
                        Else
                            dtActualDueDateforPayment = CDate("30/04/" & Strings.Right(strFY, 4))
                        End If
                        ' A government deductor overrides the TCS/non-TCS choice above. Payment by
                        ' challan gives day 7 of April, and otherwise the due date is 31 March,
                        ' the last day of the FY itself.
                        If blnGovtDeductor = True Then
                            If blnPaymentByChallan = True Then
                                dtActualDueDateforPayment = CDate("07/04/" & Strings.Right(strFY, 4))
                            Else
                                dtActualDueDateforPayment = CDate("31/03/" & Strings.Right(strFY, 4))
                            End If
                        End If
                        intDueDay = DatePart(DateInterval.Day, dtActualDueDateforPayment)
                    Else
                        ' The older year-end rule puts the due date two calendar months after the
                        ' deduction date. DateAdd clamps the day if the target month is shorter.
                        m = Month(dtDeductionDate) + 2
                        dtActualDueDateforPayment = DateAdd(DateInterval.Month, 2, dtDeductionDate)
                        intDueDay = DatePart(DateInterval.Day, dtActualDueDateforPayment)
                    End If
                    strDueYear = CStr(Year(dtActualDueDateforPayment))

                    ' The due date is returned day-first to match the format the rest of the
                    ' method parses.
                    strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")

                    intChallanMonth = Month(dtChallanDate)
                    intChallanDay = DatePart(DateInterval.Day, dtChallanDate)

                    intPaymentMonth = Month(dtPaymentDate)
                    intDeductionMonth = Month(dtDeductionDate)
                    intDueMonth = Month(dtActualDueDateforPayment)
                    ' The 1% part applies only when deduction is later than payment. It counts
                    ' calendar months inclusively, so payment on 10 May and deduction on 20 July
                    ' gives 7 - 5 + 1 = 3 months, which is 369 on 12300. Every inner branch uses
                    ' the same formula, adding 12 months for each year the deduction year is
                    ' ahead.
                    If dtDeductionDate > dtPaymentDate Then
                        If intDeductionMonth = intPaymentMonth And strDeductionYear = strChallanDateYear Then
                            If Val(strDeductionYear) > strChallanDateYear Then
                                in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                            ElseIf dtDeductionDate = dtPaymentDate Then
                                in1PerctDelayRate = 0
                            Else
                                in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                            End If
                        Else
                            If intDeductionDay > intPaymentDay Then
                                If Val(strDeductionYear) > strChallanDateYear Then
                                    in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                                ElseIf dtDeductionDate = dtPaymentDate Then
                                    in1PerctDelayRate = 0
                                Else
                                    in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                                End If
                            Else
                                If Val(strDeductionYear) > strChallanDateYear Then
                                    in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                                ElseIf dtDeductionDate = dtPaymentDate Then
                                    in1PerctDelayRate = 0
                                Else
                                    in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                                End If
                            End If
                        End If

                        ' This is the first charge on this path, so the month count and amount are
                        ' assigned here; the total still accumulates.
                        If (in1PerctDelayRate) > 0 Then
                            int1PerctIntMon = in1PerctDelayRate
                            dblInterest = dblInterest + (in1PerctDelayRate * dblTDSAmt * 0.01)
                            dbl1PerctInterest = in1PerctDelayRate * dblTDSAmt * 0.01
                        End If
                    End If
                    ' The 1.5% part needs a challan strictly after the computed due date. A
                    ' challan on the due date itself incurs no charge.
                    If dtChallanDate > dtActualDueDateforPayment Then
                        ' Deductions after the pivot month are charged 1.5% for the whole span
                        ' from the deduction month to the challan month. Earlier deductions are
                        ' split across the pivot below.
                        If dtDeductionDate > l_intPrevMonthLastDate Then
                            If intChallanMonth = intDeductionMonth And strChallanYear = strDeductionYear Then
                                If Val(strChallanYear) > strDeductionYear Then
                                    ' A deduction dated 31 March of the FY's closing year does not
                                    ' count its own month. March deduction with a May challan
                                    ' gives 5 - 3 = 2 months, while a June deduction with an
                                    ' August challan gives 8 - 6 + 1 = 3 months, which is 553.5 at
                                    ' 1.5% on 12300.
                                    If strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                        in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth
                                    Else
                                        in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                    End If
                                ElseIf strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                    in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth
                                Else
                                    in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                End If
                            ElseIf dtChallanDate > dtActualDueDateforPayment Then
                                If intChallanDay > intDeductionDay Then
                                    If Val(strChallanYear) > strDeductionYear Then
                                        If strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                            in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth
                                        Else
                                            in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                        End If
                                    ElseIf strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth
                                    Else
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                    End If
                                Else
                                    If Val(strChallanYear) > strDeductionYear Then
                                        If strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                            in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth
                                        Else
                                            in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                        End If
                                    ElseIf strDeductionDate = "31/03/" & Strings.Right(strFY, 4) Then
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth
                                    Else
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                    End If
                                End If
                            End If
                            If in1andHalfPerctDelayRate > 0 Then
                                ' For TCS the late-payment months are still reported in the 1.5%
                                ' outputs, but they are priced at 1%.
                                If blnTCS = True Then
                                    int1andHalfPerctIntMon = in1andHalfPerctDelayRate
                                    dblInterest = dblInterest + (in1andHalfPerctDelayRate * dblTDSAmt * 0.01)
                                    dbl1andHalfInterest = in1andHalfPerctDelayRate * dblTDSAmt * 0.01
                                Else
                                    int1andHalfPerctIntMon = in1andHalfPerctDelayRate
                                    dblInterest = dblInterest + (in1andHalfPerctDelayRate * dblTDSAmt * 0.015)
                                    dbl1andHalfInterest = in1andHalfPerctDelayRate * dblTDSAmt * 0.015
                                End If
                            End If
                        Else
                            ' For a deduction on or before the pivot, the 1% part runs from the
                            ' deduction month up to and including the pivot month. Every branch
                            ' yields the same result. For example, a deduction in month 4 of the
                            ' pivot's year gives 6 - 4 + 1 = 3 months at 1%.
                            If intPrevMonthLastDate_Month = intDeductionMonth Then
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            ElseIf intPrevMonthLastDate_Day > intDeductionDay Then
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            Else
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            End If
                            ' The month count adds to any 1% months charged above, but
                            ' dbl1PerctInterest is overwritten with this segment's amount only.
                            ' Only dblInterest carries the sum of both segments.
                            If in1PerctDelayAmt > 0 Then
                                int1PerctIntMon = int1PerctIntMon + in1PerctDelayAmt
                                dblInterest = dblInterest + (in1PerctDelayAmt * dblTDSAmt * 0.01)
                                dbl1PerctInterest = in1PerctDelayAmt * dblTDSAmt * 0.01
                            End If
                            ' The 1.5% months here count from the pivot month to the challan
                            ' month. A challan in the pivot month and year gives -1, so nothing is
                            ' charged. A challan in month 9 of the same year gives 9 - 6 + 1 = 4
                            ' months.
                            If intPrevMonthLastDate_Month = intChallanMonth And strChallanYear = l_intPrevMonthLastDate_Year Then
                                If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - intPrevMonthLastDate_Month - 1
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth - intPrevMonthLastDate_Month - 1
                                End If
                            ElseIf intChallanDay > intPrevMonthLastDate_Day Then
                                If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - intPrevMonthLastDate_Month + 1
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth - intPrevMonthLastDate_Month + 1
                                End If
                            Else
                                If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - intPrevMonthLastDate_Month + 1
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth - intPrevMonthLastDate_Month + 1
                                End If
                            End If
                            ' The 1.5% count adds to earlier months. As with the 1% amount,
                            ' dbl1andHalfInterest holds only this segment, and TCS again prices
                            ' the months at 1%.
                            If in1And1andHalfPerctDelayAmt > 0 Then
                                If blnTCS = True Then
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1And1andHalfPerctDelayAmt
                                    dblInterest = dblInterest + (in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.01)
                                    dbl1andHalfInterest = in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.01
                                Else
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1And1andHalfPerctDelayAmt
                                    dblInterest = dblInterest + (in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.015)
                                    dbl1andHalfInterest = in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.015
                                End If
                            End If
                        End If
                    End If
                Else
                    ' This branch handles an ordinary month-end deduction. The due date defaults
                    ' to day 7 of the following month, with set exceptions below keyed on
                    ' deduction month, year, state code, FY and TCS.
                    dblInterest = 0

                    'Calculating standing interest (1% rate when challan date goin beyond due date)

                    j = Month(dtDeductionDate) + 1
                    intChallanMonth = Month(dtChallanDate)
                    ' The day is prefixed onto the next month's month and year and then parsed
                    ' day-first. A December deduction therefore rolls to 07/01 of the next year,
                    ' because DateAdd carries the year.
                    If Month(dtDeductionDate) = 9 And Year(dtDeductionDate) = 2014 Then
                        dtActualDueDateforPayment = DateValue("10" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    ElseIf strStateCode = "29" And strFY = "2015-2016" And Month(dtDeductionDate) = 11 Then
                        dtActualDueDateforPayment = DateValue("20" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    ElseIf strStateCode = "24" And strFY = "2019-2020" And Month(dtDeductionDate) = 4 And blnTCS = False Then
                        dtActualDueDateforPayment = DateValue("20" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                        'Changes made as per GST notification dated 22.09.2017
                    ElseIf strFY = "2017-2018" And Month(dtDeductionDate) = 10 Then
                        dtActualDueDateforPayment = DateValue("08" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    Else
                        ' The general case is day 7 of the month after deduction.
                        dtActualDueDateforPayment = DateValue("07" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    End If
                    intPaymentMonth = Month(dtPaymentDate)
                    intDueMonth = Month(dtActualDueDateforPayment)

                    strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")
                    strDueYear = CStr(Year(dtActualDueDateforPayment))
                    'When deduction month is previous to due date month for payment

                    intDeductionMonth = Month(dtDeductionDate)
                    intChallanDay = DatePart(DateInterval.Day, dtChallanDate)
                    ' This 1% block works the same way as the year-end one above. Payment on 10
                    ' May and deduction on 20 July gives 3 months. Here the month count is added
                    ' rather than assigned.
                    If dtDeductionDate > dtPaymentDate Then
                        If intDeductionMonth = intPaymentMonth Then
                            If Val(strDeductionYear) > strChallanDateYear Then
                                in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                            ElseIf dtDeductionDate = dtPaymentDate Then
                                in1PerctDelayRate = 0
                            Else
                                in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                            End If
                        Else
                            If intDeductionDay > intPaymentDay Then
                                If Val(strDeductionYear) > strChallanDateYear Then
                                    in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                                ElseIf dtDeductionDate = dtPaymentDate Then
                                    in1PerctDelayRate = 0
                                Else
                                    in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                                End If
                            Else
                                If Val(strDeductionYear) > strChallanDateYear Then
                                    in1PerctDelayRate = intDeductionMonth + (12 * (Val(strDeductionYear) - Val(strChallanDateYear))) - intPaymentMonth + 1
                                ElseIf dtDeductionDate = dtPaymentDate Then
                                    in1PerctDelayRate = 0
                                Else
                                    in1PerctDelayRate = intDeductionMonth - intPaymentMonth + 1
                                End If
                            End If
                        End If
                        If in1PerctDelayRate > 0 Then
                            int1PerctIntMon = int1PerctIntMon + in1PerctDelayRate
                            dblInterest = dblInterest + (in1PerctDelayRate * dblTDSAmt * 0.01)
                            dbl1PerctInterest = in1PerctDelayRate * dblTDSAmt * 0.01
                        End If
                    End If
                    ' Unlike the year-end block, there is no 31 March exception, so the deduction
                    ' month always counts. A deduction in month 6 with a challan in month 8 gives
                    ' 3 months.
                    If dtChallanDate > dtActualDueDateforPayment Then
                        If dtDeductionDate > l_intPrevMonthLastDate Then
                            ' Every branch here yields the same inclusive count, challan month
                            ' minus deduction month plus 1, with 12 added per year of gap.
                            If intChallanMonth = intDeductionMonth And strChallanYear = strDeductionYear Then
                                If Val(strChallanYear) > strDeductionYear Then
                                    in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                End If
                            ElseIf dtChallanDate > dtActualDueDateforPayment Then
                                If intChallanDay > intDeductionDay Then
                                    If Val(strChallanYear) > strDeductionYear Then
                                        in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                    Else
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                    End If
                                Else
                                    If Val(strChallanYear) > strDeductionYear Then
                                        in1andHalfPerctDelayRate = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth + 1
                                    Else
                                        in1andHalfPerctDelayRate = intChallanMonth - intDeductionMonth + 1
                                    End If
                                End If
                            End If
                            If in1andHalfPerctDelayRate > 0 Then
                                If blnTCS = True Then
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1andHalfPerctDelayRate
                                    dblInterest = dblInterest + (in1andHalfPerctDelayRate * dblTDSAmt * 0.01)
                                    dbl1andHalfInterest = in1andHalfPerctDelayRate * dblTDSAmt * 0.01
                                Else
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1andHalfPerctDelayRate
                                    dblInterest = dblInterest + (in1andHalfPerctDelayRate * dblTDSAmt * 0.015)
                                    dbl1andHalfInterest = in1andHalfPerctDelayRate * dblTDSAmt * 0.015
                                End If
                            End If
                        Else
                            ' This split path differs from the year-end one. The first branch
                            ' needs both month and year to match the pivot, and the 1.5% part
                            ' starts from the month after the pivot.
                            If intPrevMonthLastDate_Month = intDeductionMonth And l_intPrevMonthLastDate_Year = strDeductionYear Then
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            ElseIf intPrevMonthLastDate_Day > intDeductionDay Then
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            Else
                                If Val(l_intPrevMonthLastDate_Year) > strDeductionYear Then
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month + (12 * (Val(l_intPrevMonthLastDate_Year) - Val(strDeductionYear))) - intDeductionMonth + 1
                                Else
                                    in1PerctDelayAmt = intPrevMonthLastDate_Month - intDeductionMonth + 1
                                End If
                            End If
                            ' The 1% month count accumulates, and dbl1PerctInterest is again
                            ' replaced by this segment's amount.
                            If in1PerctDelayAmt > 0 Then
                                dblInterest = dblInterest + (in1PerctDelayAmt * dblTDSAmt * 0.01)
                                int1PerctIntMon = int1PerctIntMon + in1PerctDelayAmt
                                dbl1PerctInterest = in1PerctDelayAmt * dblTDSAmt * 0.01
                            End If
                            ' A challan in the month after the pivot, in the pivot's year, gives 7
                            ' - 7 + 1 = 1 month at 1.5%.
                            If intPrevMonthLastDate_Month + 1 = intChallanMonth And strChallanYear = l_intPrevMonthLastDate_Year Then
                                If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1) + 1
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth - (intPrevMonthLastDate_Month + 1) + 1
                                End If
                            ElseIf intChallanMonth < intPrevMonthLastDate_Month + 1 Then
                                If intChallanDay > 1 Then
                                    If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                        in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1) + 1
                                    Else
                                        in1And1andHalfPerctDelayAmt = intChallanMonth - (intPrevMonthLastDate_Month + 1)
                                    End If
                                ElseIf Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1)
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth - intPrevMonthLastDate_Month + 1
                                End If
                            ElseIf intChallanDay > 1 Then
                                If Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1) + 1
                                Else
                                    in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1) + 1
                                End If
                            ElseIf Val(strChallanYear) > l_intPrevMonthLastDate_Year Then
                                in1And1andHalfPerctDelayAmt = intChallanMonth + (12 * (Val(strChallanYear) - Val(l_intPrevMonthLastDate_Year))) - (intPrevMonthLastDate_Month + 1)
                            Else
                                in1And1andHalfPerctDelayAmt = intChallanMonth - (intPrevMonthLastDate_Month + 1)
                            End If
                            ' TCS prices these months at 1%, and the non-TCS case at 1.5%. Both
                            ' add to int1andHalfPerctIntMon.
                            If in1And1andHalfPerctDelayAmt > 0 Then
                                If blnTCS = True Then
                                    dblInterest = dblInterest + (in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.01)
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1And1andHalfPerctDelayAmt
                                    dbl1andHalfInterest = in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.01
                                Else
                                    dblInterest = dblInterest + (in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.015)
                                    int1andHalfPerctIntMon = int1andHalfPerctIntMon + in1And1andHalfPerctDelayAmt
                                    dbl1andHalfInterest = in1And1andHalfPerctDelayAmt * dblTDSAmt * 0.015
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' The due date has not been assigned on this path, so the string is the formatted
                ' default Date value and no interest is returned.
                strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")
                dblInterest = 0
                Exit Sub
            End If

            ' Only this regime rounds the total here. The per-rate amounts stay unrounded.
            dblInterest = Math.Round(dblInterest, 2)
        Else
            ' The single-rate regime applies to challans on or before the pivot's first day, and
            ' to rows whose challan date did not parse. All delay here is charged at 1%.
            If IsDate(strPaymentDate) = True Then

                dtPaymentDate = CDate(strPaymentDate)
                If (strDeductionDate = "31/03/" & Strings.Right(strFY, 4) And strBookEntry = "Y" And strFY <= "2009-2010") Or (intDeductionMonth = 3 And strFY >= "2010-2011") Then
                    ' The year-end due date is 30 April of the closing year, and the delay
                    ' excludes the deduction month. For example, a March deduction with a June
                    ' challan gives 6 - 3 = 3 months.
                    If strFY >= "2010-2011" And intDeductionMonth = 3 Then
                        k = Month(dtDeductionDate) + 1
                        dtActualDueDateforPayment = CDate("30/04/" & Strings.Right(strFY, 4))
                    Else
                        m = Month(dtDeductionDate) + 2
                        dtActualDueDateforPayment = DateAdd(DateInterval.Month, 2, dtDeductionDate)
                        'When deduction month is March and financial year is 2009-2010 then month should be taken 2 for the deduction of 30/04/2010
                    End If
                    strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")
                    strDueYear = CStr(Year(dtActualDueDateforPayment))

                    intChallanMonth = Month(dtChallanDate)
                    ' Interest arises only for a challan strictly after the due date. Otherwise
                    ' the delay is zero.
                    If dtChallanDate > dtActualDueDateforPayment Then
                        If Val(strChallanYear) > Val(strDeductionYear) Then
                            intDelayMonths = intChallanMonth + (12 * (Val(strChallanYear) - Val(strDeductionYear))) - intDeductionMonth
                        Else
                            intDelayMonths = intChallanMonth - intDeductionMonth
                        End If
                    Else
                        intDelayMonths = 0
                    End If
                Else
                    ' The monthly due date is day 7 of the month after deduction, except for one
                    ' fixed deduction month and year that gets day 10.
                    j = Month(dtPaymentDate) + 1
                    intChallanMonth = Month(dtChallanDate)
                    If Month(dtDeductionDate) = 9 And Year(dtDeductionDate) = 2014 Then
                        dtActualDueDateforPayment = DateValue("10" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    Else
                        dtActualDueDateforPayment = DateValue("07" & "/" & CStr(Month(DateAdd(DateInterval.Month, 1, dtDeductionDate))) & "/" & CStr(Year(DateAdd(DateInterval.Month, 1, dtDeductionDate))))
                    End If
                    strDueYear = CStr(Year(dtActualDueDateforPayment))
                    strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")
                    intChallanDay = DatePart(DateInterval.Day, dtChallanDate)
                    If dtChallanDate > dtActualDueDateforPayment Then
                        ' The deduction month counts only when the challan day is later in its
                        ' month than the deduction day. Deduction on day 20 of month 5 with a
                        ' challan on day 25 of month 8 gives 4 months (492 on 12300), and a
                        ' challan on day 10 gives 3.
                        If intChallanDay > intDeductionDay Then
                            If Val(strChallanYear) > Val(strDeductionYear) Then
                                intDelayMonths = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth + 1
                            Else
                                intDelayMonths = intChallanMonth - intDeductionMonth + 1
                            End If
                        Else
                            If Val(strChallanYear) > Val(strDeductionYear) Then
                                intDelayMonths = intChallanMonth + 12 * (Val(strChallanYear) - Val(strDeductionYear)) - intDeductionMonth
                            Else
                                intDelayMonths = intChallanMonth - intDeductionMonth
                            End If
                        End If
                    Else
                        intDelayMonths = 0
                    End If
                End If
            Else
                strDueDateforPayment = dtActualDueDateforPayment.ToString("dd/MM/yyyy")
                dblInterest = 0
                Exit Sub
            End If

            ' In this regime both the 1% amount and the total are the same value, rounded to two
            ' decimals. The 1.5% outputs stay zero.
            If intDelayMonths > 0 Then
                int1PerctIntMon = int1PerctIntMon + intDelayMonths
                dbl1PerctInterest = Math.Round(dblTDSAmt * 0.01 * intDelayMonths, 2)
                dblInterest = Math.Round(dblTDSAmt * 0.01 * intDelayMonths, 2)
            Else
                dblInterest = 0
            End If
        End If

exitsub:

        Exit Sub
' Errors are reported in a message box rather than raised to the caller. The caller cannot tell a
' failed calculation from one that returned partial values.
ErrHandler:
        MsgBox("Error at CalculateTDSInterestForProfessional : " & Err.Description)
        ' Resume clears the error state and leaves through the normal exit label.
        Resume exitsub

    End Sub

End Class
#End Region
