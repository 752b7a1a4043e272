' Works out one rate figure for a single payment and hands it back through the ByRef dblRate
' argument. The inputs are the section code, the reason code, the PAN, the amount, the
' financial-year string, the form, the remittance nature, the DTAA code and the payment date.
' Control passes through three stages in order: reason-code exemptions that return 0, then a
' per-section threshold pass for reason "Y", then a Select Case on the section code that chooses
' the rate from the form, the fourth PAN character, amount tiers, the financial year and
' payment-date cut-offs. Most branches leave with Exit Sub as soon as a rate is set, so the first
' test that matches wins. dblRate starts at 0, so an unmatched section, or a runtime error caught
' by the handler, leaves 0 or whatever value was held at that moment. The 94A threshold reads
' strDeductorType, which is not a parameter, so it must already hold the deductor's code.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every input is matched as text against fixed codes. strFY must look like "2019-2020" so that
    ''' its string comparisons order by year. strSec must be one of the codes the cases list,
    ''' strReason is a single letter or empty, strForm is compared to "27Q", strDTAACode "B" zeroes
    ''' the rate in most foreign-payment branches, and strPaymentDate must be a string IsDate
    ''' accepts before any date rule applies. The optional arguments default to empty strings, which
    ''' simply fail every comparison that uses them.
    ''' </summary>
    Private Sub GetTDSTCSRateFY1819(ByVal strFY As String, ByVal strSec As String, ByVal strPAN As String, ByVal strReason As String, ByVal strCertNo As String, ByVal dblAmtPay As Double, ByRef dblRate As Double, Optional ByVal strNatureOfRemitance As String = "", Optional ByVal strForm As String = "", Optional ByVal strDTAACode As String = "", Optional ByVal strPaymentDate As String = "")
        'Rate Chart from 2019-2020
        On Error GoTo L205
        ' Reset first so that every Exit Sub that sets no rate, and any section code no Case
        ' matches, returns 0. For example, strSec "XYZ" with an empty reason runs through the
        ' whole Select without a match and comes back as 0.
        dblRate = 0
        ' Reason "A" exempts only when a certificate number is supplied. "A" with an empty
        ' strCertNo is also skipped by the later ElseIf, so it goes on to the normal rate table.
        If strReason = "A" And strCertNo <> "" Then
            dblRate = 0
            Exit Sub
        End If
        ' These reason codes give 0 whatever the section, amount, form or PAN. They are tested
        ' before the form-specific reason checks, so for example "N" on form 27Q still returns 0
        ' here.
        If strReason = "P" Or strReason = "Q" Or strReason = "Z" Or strReason = "N" Or strReason = "O" Or strReason = "M" Or strReason = "G" Or strReason = "H" Then
            dblRate = 0
            Exit Sub
        End If

        ' On form 27Q, reason "I" returns 0 here. On any other form it still ends at 0, because
        ' the ElseIf below zeroes every reason other than "A", "Y" and empty, except "C" on 27Q.
        If strReason = "I" And strForm = "27Q" Then
            dblRate = 0
            Exit Sub
        End If
        ' Reason "S" with section 94Q exits here. "S" with other sections is caught by the ElseIf
        ' below and also returns 0, because it is neither "A", "Y", empty nor "C".
        If strReason = "S" And strSec = "94Q" Then
            dblRate = 0
            Exit Sub
        End If
        '042195
        If strReason = "Y" Then
            ' For reason "Y", each section has a limit. An amount at or below it returns 0, and a
            ' larger amount leaves this Select and drops into the rate table below with the same
            ' section code. Example: section "194" with amount 2500 returns 0, while 2501 goes on
            ' to the "193"/"194"/"94A" case and gets 10.
            Select Case strSec
                Case "2AA"
                    If dblAmtPay <= 50000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "193"
                    If dblAmtPay <= 5000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "194"
                    If dblAmtPay <= 2500 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94Q"
                    ' Under reason "Y", 94Q is exempt up to and including 5000000. An amount of
                    ' 6000000 continues to the rate table, where 94Q is a flat 0.1 with no further
                    ' amount test.
                    If dblAmtPay <= 5000000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94T"
                    If dblAmtPay <= 20000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94A"
                    Dim dblLimit As Double
                    ' strDeductorType is not passed in, so its value comes from the enclosing form
                    ' at call time. Deductor codes in the list get a year-dependent limit, and
                    ' every other code, including an empty one, gets 5000.
                    Select Case strDeductorType
                        Case "M", "A", "S", "D", "E", "G", "H", "L", "N"
                            ' strFY is compared as a string, which orders correctly for the
                            ' "YYYY-YYYY" format. "2020-2021" is at or after "2019-2020" and gets
                            ' 40000, while "2018-2019" or an empty strFY gets 10000. IIf returns
                            ' an Object, which is converted to Double on assignment. Example:
                            ' deductor "A", FY "2020-2021", amount 40000 returns 0; amount 40001
                            ' reaches the rate table and gets 10.
                            dblLimit = IIf(strFY >= "2019-2020", 40000, 10000)
                        Case Else
                            dblLimit = 5000
                    End Select
                    If strReason = "R" Then dblLimit = 50000
                    If dblAmtPay <= dblLimit Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94B", "4BB", "9BA"
                    ' For these three sections, DTAA code "B" returns 0 here whatever the amount.
                    ' A payment of 10000 or less also returns 0. Anything larger reaches the 27Q
                    ' tier logic or the flat 30 below.
                    If dblAmtPay <= 10000 Or strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                ' These section codes are exempt under reason "Y" regardless of amount, and the
                ' rate table also maps them to 0.
                Case "4BP", "4AP", "4SP"
                    dblRate = 0
                    Exit Sub
                Case "94C"
                    If dblAmtPay <= 100000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94D"
                    If dblAmtPay <= 15000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4DA"
                    If dblAmtPay <= 100000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4EE"
                    If dblAmtPay <= 2500 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94G"
                    If dblAmtPay <= 15000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94H"
                    If dblAmtPay <= 15000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4IA"
                    ' The two year bands use different limits and different comparisons. From
                    ' "2019-2020" onward the limit is 240000 inclusive. Up to "2018-2019" the
                    ' amount must be strictly below 180000, so exactly 180000 in "2018-2019" is
                    ' not exempt and gets rate 2. A year string that sorts between the two bands
                    ' matches neither, and so never gets the exemption.
                    If (strFY >= "2019-2020" And dblAmtPay <= 240000) Or (strFY <= "2018-2019" And dblAmtPay < 180000) Then
                        dblRate = 0
                        Exit Sub
                    End If

                ' Same two limits as 4IA, but here both bands use an inclusive comparison. Exactly
                ' 180000 in FY "2018-2019" therefore returns 0 for 4IB, while the same amount
                ' under 4IA does not.
                Case "4IB"
                    Dim dblLimit As Double = 0
                    If strFY >= "2019-2020" Then
                        dblLimit = 240000
                    Else
                        dblLimit = 180000
                    End If
                    If dblAmtPay <= dblLimit Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94J"
                    If dblAmtPay <= 30000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4JA"
                    If dblAmtPay <= 30000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4JB"
                    If dblAmtPay <= 30000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94K"
                    If dblAmtPay <= 5000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94N"
                    ' 94N is exempt up to and including 10000000. Larger amounts reach the rate
                    ' table's flat 2, which applies to the whole amount.
                    If dblAmtPay <= 10000000 Then ' 1 cr
                        dblRate = 0
                        Exit Sub
                    End If
                Case "4NF", "4NC", "9FT"
                    ' Amounts up to 2000000 return 0 here. Above that, the rate table applies its
                    ' own tiers to 94NF/4NF and 4NC/9FT, again from the same 2000000 starting
                    ' point.
                    If dblAmtPay <= 2000000 Then ' 20 lakh
                        dblRate = 0
                        Exit Sub
                    End If
                Case "94R"
                    If dblAmtPay <= 20000 Then
                        dblRate = 0
                        Exit Sub
                    End If
                ' 4RP is always 0 under reason "Y"; the rate table gives it 0 as well.
                Case "4RP"
                    dblRate = 0
                    Exit Sub
                Case "94S" 'PV rate new
                    Dim dblLimit As Double
                    dblLimit = 0
                    ' The limit depends on the fourth PAN character: "P" or "H" gives 50000, and
                    ' anything else gives 10000. Example: a PAN whose fourth character is "P" with
                    ' amount 50000 returns 0, while 50001 reaches the rate table's flat 1.0. A PAN
                    ' shorter than four characters makes Substring throw, so the handler runs and
                    ' the result stays 0.
                    If strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                        dblLimit = 50000
                    Else
                        dblLimit = 10000
                    End If
                    If dblAmtPay <= dblLimit Then
                        dblRate = 0
                        Exit Sub
                    End If
                ' Under reason "Y", any section not listed above returns 0 without reaching the
                ' rate table. For example, "195", "94F" or the single-letter section codes all
                ' come back as 0 for reason "Y".
                Case Else
                    dblRate = 0
                    Exit Sub
            End Select
        '42195
        ElseIf strReason <> "A" And strReason <> "" Then
            ' The empty Then branch is the pass-through that lets "C" on form 27Q continue to the
            ' rate table.
            If strForm = "27Q" And strReason = "C" Then
            Else
                dblRate = 0
                Exit Sub
            End If
        End If
        ' Each Case sets the rate and, in most paths, exits at once. A section code that matches
        ' no Case leaves dblRate at 0. Many foreign-payment cases share one order of tests: DTAA
        ' code "B", then fourth PAN character "C", then "F", "T" or "A", then all other PANs by
        ' amount tiers that depend on strFY. Because each category exits, the order of these tests
        ' decides which figure applies.
        Select Case strSec
            Case "94Q" '1.1"
                dblRate = 0.1 'New
                Exit Sub
            Case "94T" '1.2"
                dblRate = 10 'New
                Exit Sub
            ' The base is 10. For FY exactly "2020-2021" with a payment date on or after
            ' 14/05/2020, it drops to 7.5, three quarters of the base. Example: FY "2020-2021"
            ' with date "01/06/2020" gives 7.5; the same date in FY "2021-2022" gives 10, because
            ' the year must match exactly.
            Case "193", "194", "94A" ' "1.3", "1.8", "1.9"
                dblRate = 10
                ' The IsDate guard keeps CDate from failing on an empty or malformed date, in
                ' which case the base rate stands. And evaluates both operands, but neither has a
                ' side effect, so the outcome is the same as AndAlso.
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    ' Comparing a Date with a string literal makes VB convert the literal to a
                    ' Date using the current culture. These cut-offs therefore read as
                    ' day/month/year only where the culture orders days first. The same pattern
                    ' repeats through the rest of the method.
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            Case "2AA"
                ' On form 27Q, DTAA code "B" returns 0, and then the fourth PAN character picks
                ' the tier set. "C" has cut points at 100000000 and 10000000. "F", "T" or "A" has
                ' a single cut at 10000000. Every other PAN uses the year-dependent tiers. On
                ' other forms, control drops to the flat 10 below.
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    ' Mid is 1-based and returns an empty string for a short PAN without error, so
                    ' this test never throws. The Substring(3, 1) test that follows reads the same
                    ' character but throws for a PAN shorter than four characters, which sends
                    ' control to the handler.
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 10.92
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 10.608
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                    ' Fourth character "F", "T" or "A" gets only two figures: above 10000000 it is
                    ' 11.648, and anything else is 10.4.
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 11.648
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                    ' Tier limits are strict, so an amount exactly on a cut point takes the lower
                    ' figure. Example: FY "2020-2021", PAN fourth character "P", amount 30000000
                    ' is not above 50000000 but is above 20000000, giving 13. Exactly 10000000
                    ' gives 11.44. Years before "2019-2020" use only three tiers, so 30000000
                    ' there gives 11.96.
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                ' Outside form 27Q, 2AA uses the same 10 base and 2020-2021 reduction to 7.5 as
                ' sections 193, 194 and 94A.
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            Case "4BP", "4RP", "4SP", "4AP"
                dblRate = 0
                Exit Sub
            ' The structure is the same as 2AA on form 27Q, and every figure is exactly three
            ' times the 2AA figure. For example, 31.2 is 3 × 10.4, 42.744 is 3 × 14.248 and 34.944
            ' is 3 × 11.648. A change to one table usually needs the matching change here.
            Case "94B", "4BB", "9BA" ' "1.4.1", "1.4.2", "1.4.3"  'New
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 32.76
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 31.824
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then  '1cr
                            dblRate = 34.944
                            Exit Sub
                        Else
                            dblRate = 31.2 'New
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 42.744
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 39
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                End If
                ' Outside form 27Q this is a flat 30, with no amount tiers and no 2020-2021 date
                ' reduction.
                dblRate = 30
                Exit Sub
            Case "94C" '1.4.4  'New
                If strReason = "T" Then
                    dblRate = 0
                    Exit Sub
                End If
                ' The fourth PAN character "P" or "H" gives 1, and every other PAN gives 2. Each
                ' has a 2020-2021 reduction to three quarters: 0.75 and 1.5. An empty or short PAN
                ' makes Substring throw, so the handler leaves the result at 0.
                If strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                    dblRate = 1
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 0.75
                        End If
                    End If
                    Exit Sub
                End If
                dblRate = 2
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 1.5
                    End If

                End If

                Exit Sub
            Case "94D" '1.4.5
                ' The empty-PAN test comes before any Substring call, so an empty PAN gets 5, or
                ' 3.75 in FY 2020-2021 from 14/05/2020, without raising an error. A PAN of one to
                ' three characters still throws at the next test.
                If strPAN = "" Then
                    dblRate = 5
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 3.75
                        End If
                    End If
                    Exit Sub
                End If
                ' Fourth PAN character "C" gives a flat 10, with no date rules at all.
                If strPAN.Substring(3, 1) = "C" Then
                    dblRate = 10 ' 37BBB of IT Act
                    Exit Sub
                Else
                    ' Every other PAN starts at 5. A valid payment date on or after 01/04/2025
                    ' gives 2. An earlier valid date gives 3.75 only for FY "2020-2021" from
                    ' 14/05/2020, and stays 5 otherwise. A missing or unparseable date keeps 5.
                    ' Example: date "15/04/2025" returns 2 whatever the FY.
                    dblRate = 5
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= "01/04/2025" Then
                            dblRate = 2
                            Exit Sub
                        Else
                            If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= "14/05/2020" Then
                                    dblRate = 3.75
                                End If
                            End If
                            Exit Sub
                        End If

                    End If
                    Exit Sub
                End If
            Case "4DA" '1.4.6
                ' From FY "2018-2019" the rate depends on the payment date. It starts at 1,
                ' becomes 2 from 01/10/2024, and 5 from 01/09/2019 up to that date. The 2020-2021
                ' override then replaces it. Example: FY "2020-2021" with date 01/06/2020 first
                ' gets 5, then 3.75. FY "2019-2020" with date 01/08/2019 stays 1. Earlier years
                ' always get 1.
                If strFY >= "2018-2019" Then
                    dblRate = 1
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= "01/10/2024" Then
                            dblRate = 2
                        ElseIf CDate(strPaymentDate) >= "01/09/2019" Then
                            dblRate = 5
                        End If
                    End If
                    ' This override runs after the date ladder, so it wins for every FY
                    ' "2020-2021" payment on or after 14/05/2020.
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 3.75
                        End If
                    End If
                    Exit Sub
                Else
                    dblRate = 1
                    Exit Sub
                End If

            Case "4EE"
                ' On form 27Q, fourth PAN character "C", "F", "T" or "A" returns 0 at every
                ' amount. All other PANs use the same tier figures as 2AA, from 10.4 up to 14.248.
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 0
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 0
                            Exit Sub
                        Else
                            dblRate = 0
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then  '1 cr
                            dblRate = 0
                            Exit Sub
                        Else
                            dblRate = 0
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                ' Outside form 27Q, 4EE follows the 10 base with the 2020-2021 reduction to 7.5.
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            ' The 27Q structure matches 2AA with every figure doubled. For example, 20.8 is 2 ×
            ' 10.4, 28.496 is 2 × 14.248 and 23.296 is 2 × 11.648. Outside 27Q the rate is 20, or
            ' 15 for FY "2020-2021" payments from 14/05/2020.
            Case "94F"
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 21.84
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 21.216
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 23.296
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 28.496
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 26
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 20
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 15
                    End If

                End If
                Exit Sub
            ' On form 27Q, each tier has two figures chosen by payment date. A valid date on or
            ' after 01/10/2024 takes the lower one, which is 0.4 times the other; for example 2.08
            ' against 5.2. AndAlso means CDate runs only when IsDate succeeds, so a missing date
            ' takes the higher figure. Example: PAN fourth character "C", amount 5000000, date
            ' "15/10/2024" gives 2.08, and with no date it gives 5.2.
            Case "94G" '1.4.8  'New
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.184
                            Else
                                dblRate = 5.46
                            End If
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.1216
                            Else
                                dblRate = 5.304
                            End If
                            Exit Sub
                        Else
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.08
                            Else
                                dblRate = 5.2
                            End If
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.3296
                            Else
                                dblRate = 5.824
                            End If
                            Exit Sub
                        Else
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.08
                            Else
                                dblRate = 5.2
                            End If
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.8496
                            Else
                                dblRate = 7.124
                            End If
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.6
                            Else
                                dblRate = 6.5
                            End If
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.392
                            Else
                                dblRate = 5.98
                            End If
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.288
                            Else
                                dblRate = 5.72
                            End If
                            Exit Sub
                        Else
                            If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "01/10/2024" Then
                                dblRate = 2.08
                            Else
                                dblRate = 5.2
                            End If
                            Exit Sub
                        End If
                    Else
                        ' Years before "2019-2020" have no date switch and always use the higher
                        ' figures.
                        If dblAmtPay > 10000000 Then
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                End If
                ' Outside form 27Q the base is 5. A valid date on or after 01/10/2024 gives 2, and
                ' an earlier date gives 3.75 only for FY "2020-2021" from 14/05/2020. With no
                ' valid date the rate stays 5.
                dblRate = 5
                If IsDate(strPaymentDate) Then
                    If CDate(strPaymentDate) >= "01/10/2024" Then
                        dblRate = 2
                        Exit Sub
                    Else
                        If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= "14/05/2020" Then
                                dblRate = 3.75
                            End If
                        End If
                        Exit Sub
                    End If

                End If
                Exit Sub
            ' 94H has no form or PAN tests; it applies the same 5 / 2 / 3.75 date ladder as the
            ' non-27Q path of 94G.
            Case "94H" '1.4.10
                dblRate = 5
                If IsDate(strPaymentDate) Then
                    If CDate(strPaymentDate) >= "01/10/2024" Then
                        dblRate = 2
                        Exit Sub
                    Else
                        If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= "14/05/2020" Then
                                dblRate = 3.75
                            End If
                        End If
                        Exit Sub
                    End If

                End If
                Exit Sub
            Case "94K" '1.4.11  'New
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            ' The base is 1. A payment date on or after 01/10/2024 gives 0.1, and FY "2020-2021"
            ' from 14/05/2020 gives 0.75. No PAN or amount test applies.
            Case "94O" '1.4.12 new
                dblRate = 1
                If IsDate(strPaymentDate) Then
                    If CDate(strPaymentDate) >= "01/10/2024" Then
                        dblRate = 0.1
                        Exit Sub
                    Else
                        If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= "14/05/2020" Then
                                dblRate = 0.75
                            End If
                        End If
                        Exit Sub
                    End If

                End If
                Exit Sub

            ' 4IA and 4JA use 2, reduced to 1.5 in FY 2020-2021 from 14/05/2020. 4IB, 4IC and 4JB
            ' use 10, reduced to 7.5 under the same condition. None of these cases look at PAN or
            ' amount, since any threshold was handled in the reason "Y" block.
            Case "4IA" '1.6.1 New as on 30.09.19'
                dblRate = 2
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 1.5
                    End If
                End If
                Exit Sub
            Case "4IB" '1.6.2 New as on 30.09.19'
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            Case "4IC" '1.7.1 New as on 30.09.19'
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            Case "94J" '1.7.2 New as on 30.09.19'
                If strReason = "B" Then
                    dblRate = 2
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 1.5
                        End If
                    End If
                Else
                    dblRate = 10
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 7.5
                        End If
                    End If
                End If

                Exit Sub
            Case "4JA" '1.7.3 New as on 30.09.19'
                dblRate = 2
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 1.5
                    End If
                End If
                Exit Sub
            Case "4JB" '1.7.4 New as on 30.09.19'
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            ' 94L is a flat 10 with no date reduction, unlike the 2020-2021 rule that most
            ' sections around it apply.
            Case "94L" ' 1.11.1 New as on 30.09.19'
                dblRate = 10
                Exit Sub
            Case "94N"  '1.13'
                ' 94N gets a flat 2 for any amount that reaches here; under reason "Y" that means
                ' amounts above 10000000.
                dblRate = 2 'TCS
                Exit Sub
            ' Tiers use strict comparisons: above 10000000 gives 5, above 2000000 gives 2, and
            ' anything else gives 0. Example: 15000000 gives 5, 3000000 gives 2, and exactly
            ' 2000000 gives 0. "94NF" matches only if strSec is exactly that four-character
            ' string.
            Case "94NF", "4NF" '' New as on 30.09.19' '1.9'
                If dblAmtPay > 10000000 Then    '1cr
                    dblRate = 5
                Else
                    If dblAmtPay > 2000000 Then '20 lakh
                        dblRate = 2
                    Else
                        dblRate = 0
                    End If
                End If
                Exit Sub
            ' The top tier starts above 30000000 instead of 10000000. So 25000000 gives 2 here,
            ' while the same amount under 4NF gives 5.
            Case "4NC", "9FT" '1.9 New as on 30.09.19
                If dblAmtPay > 30000000 Then    '3cr
                    dblRate = 5
                Else
                    If dblAmtPay > 2000000 Then '20 lakh
                        dblRate = 2
                    Else
                        dblRate = 0
                    End If
                End If
                Exit Sub
            Case "94R"
                dblRate = 10.0
                Exit Sub
            Case "94S"
                dblRate = 1.0
                Exit Sub

#Region "Old sections"
            ' The DTAA test comes before the form test, so code "B" returns 0 on any form. On 27Q,
            ' 92D does not split by PAN character. Years before "2019-2020" have only two figures:
            ' above 10000000 gives 11.96, and anything else gives 10.4. Other forms get a flat 10.
            Case "92D" '5  ' 98
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then   '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then   '2cr
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then    '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 10
                Exit Sub
#End Region
            Case "A"  '42
                dblRate = 1
                Exit Sub
            ' These single-letter section codes share a base of 1, reduced to 0.75 for FY
            ' "2020-2021" payments from 14/05/2020.
            Case "E", "J", "K", "L", "M", "N", "MA", "MB", "MC", "MD", "ME", "MF", "MG", "MH", "MI", "MJ" ' "5", "9,10", "11,12,13", "14", "15B", "15C", "15D", "15E", "15G", "15H", "15I", "15J", "15K", "15L", "15M", "15N", "15O", "15P", "15Q"
                dblRate = 1
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 0.75
                    End If
                End If
                Exit Sub
            Case "B", "C", "D" '"16", "17", "18"
                ' The first four characters of strFY are read as a number. A year of 2025 or later
                ' gives 2, and anything earlier gives 2.5. Example: "2025-2026" yields 2025 and
                ' rate 2. A non-numeric or shorter strFY makes Convert.ToInt32 or Substring throw,
                ' so the handler leaves the result at 0. An empty strFY skips the parse and gets
                ' 2.5.
                If Not String.IsNullOrEmpty(strFY) AndAlso Convert.ToInt32(strFY.Substring(0, 4)) >= 2025 Then
                    dblRate = 2
                Else
                    dblRate = 2.5
                End If
                ' This reduction runs after the year test, so FY "2020-2021" payments from
                ' 14/05/2020 get 1.875, three quarters of 2.5.
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 1.875
                    End If
                End If
                Exit Sub
            Case "F", "G"
                dblRate = 2
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 1.5
                    End If
                End If
                Exit Sub
            Case "I" '"18(B)
                dblRate = 5
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 3.75
                    End If
                End If
                Exit Sub
            ' "O" and "Q" are a flat 5, "P" a flat 0.5, and none of them has a date rule. "R" is
            ' 0.1, with the 2020-2021 reduction to 0.075.
            Case "O", "Q"
                dblRate = 5
                Exit Sub
            Case "P"
                dblRate = 0.5
                Exit Sub
            Case "R"
                dblRate = 0.1
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 0.075
                    End If
                End If
                Exit Sub

            ' The DTAA "B" test sits outside the form test, so "B" returns 0 on any form. On 27Q,
            ' the figures match 94F. Outside 27Q the rate is a flat 20, with no 2020-2021
            ' reduction.
            Case "94E"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 21.84
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 21.216
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 23.296
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 28.496
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 26
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 20
                Exit Sub
                '9th November 2022
            Case "195"   '"9th November 2022" Strike out F.No.512/11/2022-Tech/305153/2022/F.No.512/11/2022-Tech Sections 206AA and 206AB of IncomeTax Act,1961 - Combined changes and FAQs hereon
                ' Section 195 has no form test. It picks a tier table by strNatureOfRemitance,
                ' trying the groups in order: "52"/"70", "31"/"68", "66", "67", "69", "49"/"21",
                ' "63"/"64" and "99". Each group exits from inside itself. A nature code in none
                ' of them, including an empty one, reaches the final DTAA test at the end of this
                ' case.
                If strNatureOfRemitance = "52" Or strNatureOfRemitance = "70" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        ' For this group, a valid payment date on or after 23/07/2024 selects the
                        ' higher figures; for example, 20.8 in place of 15.6 for a "C" PAN up to
                        ' 10000000. A missing or unparseable date falls to the earlier, lower
                        ' figures.
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 100000000 Then
                                dblRate = 21.84
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 21.216
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 100000000 Then
                                dblRate = 16.38
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 15.912
                                Exit Sub
                            Else
                                dblRate = 15.6
                                Exit Sub
                            End If
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then
                                dblRate = 23.296
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then   '1 cr
                                dblRate = 17.472
                                Exit Sub
                            Else
                                dblRate = 15.6
                                Exit Sub
                            End If
                        End If

                    End If
                    ' For other PANs from FY "2019-2020", a date on or after 23/07/2024 caps every
                    ' amount above 10000000 at 23.92. Before that date, FY "2023-2024" onward also
                    ' caps above 10000000 at 17.94, while earlier years keep 21.372 above 50000000
                    ' and 19.5 above 20000000. Example: amount 60000000 paid 01/06/2022 in FY
                    ' "2022-2023" gives 21.372; paid 01/06/2023 in FY "2023-2024" it gives 17.94.
                    If strFY >= "2019-2020" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 50000000 Then '5cr
                                dblRate = 23.92
                                Exit Sub
                            ElseIf dblAmtPay > 20000000 Then '2cr
                                dblRate = 23.92
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then '1cr
                                dblRate = 23.92
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then '50lakh
                                dblRate = 22.88
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 50000000 Then '5cr
                                If strFY >= "2023-2024" Then 'Ref March 2023
                                    dblRate = 17.94
                                    Exit Sub
                                Else
                                    dblRate = 21.372
                                    Exit Sub
                                End If
                            ElseIf dblAmtPay > 20000000 Then '2cr
                                If strFY >= "2023-2024" Then 'Ref March 2023
                                    dblRate = 17.94
                                    Exit Sub
                                Else
                                    dblRate = 19.5
                                    Exit Sub
                                End If
                            ElseIf dblAmtPay > 10000000 Then '1cr
                                dblRate = 17.94
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then '50lakh
                                dblRate = 17.16
                                Exit Sub
                            Else
                                dblRate = 15.6
                                Exit Sub
                            End If
                        End If

                    Else
                        ' Years before "2019-2020" ignore the payment date and use three tiers:
                        ' 17.94, 17.16 and 15.6.
                        If dblAmtPay > 10000000 Then
                            dblRate = 17.94
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 17.16
                            Exit Sub
                        Else
                            dblRate = 15.6
                            Exit Sub
                        End If

                    End If
                End If
                ' In this group the 23/07/2024 cut-off lowers the rate instead of raising it. A
                ' "C" PAN up to 10000000 gets 13.0 from that date and 20.8 before it. A missing
                ' date takes the earlier, higher figures.
                If strNatureOfRemitance = "31" Or strNatureOfRemitance = "68" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 100000000 Then
                                dblRate = 13.65
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 13.26
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 100000000 Then
                                dblRate = 21.84
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 21.216
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        End If

                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then
                                dblRate = 14.56
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 23.296
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        End If

                    End If
                    ' The branch for FY "2022-2023" onward always exits. So the FY "2019-2020"
                    ' block after it runs only for years from "2019-2020" up to just before
                    ' "2022-2023", and its Else covers earlier years. Example: FY "2021-2022" with
                    ' amount 60000000 gives 28.496.
                    If strFY >= "2022-2023" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 14.95
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 14.3
                                Exit Sub
                            Else
                                dblRate = 13
                                Exit Sub
                            End If

                        Else
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 23.92
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 22.88
                                Exit Sub
                            Else
                                dblRate = 20.8
                                Exit Sub
                            End If
                        End If

                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then   '5cr
                            dblRate = 28.496
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then   '2cr
                            dblRate = 26
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then    '1cr
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 23.92
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 22.88
                            Exit Sub
                        Else
                            dblRate = 20.8
                            Exit Sub
                        End If
                    End If
                End If

                ' Nature "66" has no PAN-category tests, so Substring is never reached here and a
                ' short PAN causes no error. From FY "2022-2023" the date cut-off switches between
                ' 13 / 14.3 / 14.95 and 10.4 / 11.44 / 11.96.
                If strNatureOfRemitance = "66" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If strFY >= "2022-2023" Then

                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 14.95
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 14.3
                                Exit Sub
                            Else
                                dblRate = 13
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 11.44
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If

                    Else
                        ' Years before "2019-2020" leave with dblRate still 0 from the reset. For
                        ' the years in between, every amount above 10000000 gets 11.96, because
                        ' the three upper branches share that figure.
                        If strFY < "2019-2020" Then Exit Sub

                        If dblAmtPay > 50000000 Then   '5cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then   '2cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then    '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If

                ' Nature "67" adds the "C" and "F", "T", "A" PAN tests to the "66" tables. From
                ' 23/07/2024 these give 13 / 13.26 / 13.65 and 13 / 14.56; before that date they
                ' give 10.4 / 10.608 / 10.92 and 10.4 / 11.648. As with "66", years before
                ' "2019-2020" return 0.
                If strNatureOfRemitance = "67" Then ' no amt limit
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 100000000 Then
                                dblRate = 13.65
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 13.26
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 100000000 Then
                                dblRate = 10.92
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 10.608
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If

                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then
                                dblRate = 14.56
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 11.648
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If

                    End If
                    If strFY >= "2022-2023" Then

                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 14.95
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 14.3
                                Exit Sub
                            Else
                                dblRate = 13
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 11.44
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If
                    Else
                        If strFY < "2019-2020" Then Exit Sub 'Ref March 2023

                        If dblAmtPay > 50000000 Then   '5cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then   '2cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then    '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If

                ' Nature "69" uses the same tables as "67", except that years before "2019-2020"
                ' get three tiers (11.96, 11.44 and 10.4) instead of 0.
                If strNatureOfRemitance = "69" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 100000000 Then
                                dblRate = 13.65
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 13.26
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 100000000 Then
                                dblRate = 10.92
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 10.608
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If

                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then
                                dblRate = 14.56
                                Exit Sub
                            Else
                                dblRate = 13.0
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 11.648
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If
                    End If

                    If strFY >= "2022-2023" Then
                        If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 14.95
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 14.3
                                Exit Sub
                            Else
                                dblRate = 13
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then  '1cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                                dblRate = 11.44
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If

                    Else
                        If strFY >= "2019-2020" Then
                            If dblAmtPay > 50000000 Then   '5cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 20000000 Then   '2cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 10000000 Then    '1cr
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then '50lakh
                                dblRate = 11.44
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 11.96
                                Exit Sub
                            ElseIf dblAmtPay > 5000000 Then
                                dblRate = 11.44
                                Exit Sub
                            Else
                                dblRate = 10.4
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' Natures "49" and "21" ignore the payment date and use the same figures as 2AA on
                ' form 27Q, from 10.4 up to 14.248.
                If strNatureOfRemitance = "49" Or strNatureOfRemitance = "21" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 10.92
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 10.608
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 11.648
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                ' Natures "63" and "64" are a flat 31.2 unless the DTAA code is "B". No PAN,
                ' amount or year test applies.
                If strNatureOfRemitance = "63" Or strNatureOfRemitance = "64" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    dblRate = 31.2
                    Exit Sub
                End If

                ' Nature "99" gives "C" PANs four times the 2AA company figures (41.6, 42.432 and
                ' 43.68). "F", "T", "A" PANs and all other PANs get the three-times figures used
                ' by 94B on form 27Q.
                If strNatureOfRemitance = "99" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 43.68
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 42.432
                            Exit Sub
                        Else
                            dblRate = 41.6
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 34.944
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 42.744
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 39
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                End If
                ' This is reached only when strNatureOfRemitance matches none of the groups above:
                ' DTAA code "B" gives 0, and anything else gets a flat 10.4.
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                Else
                    dblRate = 10.4
                    Exit Sub
                End If

            Case "96A" 'Mutual Fund
                dblRate = 0
                Exit Sub
            ' 96B has no form test. The DTAA code, PAN category, FY and the 23/07/2024 cut-off
            ' pick the figure. From FY "2022-2023" the date switches other PANs between 13 / 14.3
            ' / 14.95 and 10.4 / 11.44 / 11.96. Earlier years fall back to the 2AA-style year
            ' tiers, with no date test.
            Case "96B" 'Unit Holder
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If Mid(strPAN, 4, 1) = "C" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 13.65
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 13.26
                            Exit Sub
                        Else
                            dblRate = 13.0
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 10.92
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 10.608
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 10000000 Then
                            dblRate = 14.56
                            Exit Sub
                        Else
                            dblRate = 13.0
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.648
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                If strFY >= "2022-2023" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 10000000 Then  '1cr
                            dblRate = 14.95
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                            dblRate = 14.3
                            Exit Sub
                        Else
                            dblRate = 13
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                Else
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
            ' 96C repeats 96B figure for figure, so a change to one needs the same change in the
            ' other.
            Case "96C"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If Mid(strPAN, 4, 1) = "C" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 13.65
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 13.26
                            Exit Sub
                        Else
                            dblRate = 13.0
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 10.92
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 10.608
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 10000000 Then
                            dblRate = 14.56
                            Exit Sub
                        Else
                            dblRate = 13.0
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.648
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
                If strFY >= "2022-2023" Then
                    If IsDate(strPaymentDate) AndAlso CDate(strPaymentDate) >= "23/07/2024" Then
                        If dblAmtPay > 10000000 Then  '1cr
                            dblRate = 14.95
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then  '50 lac 2023-24
                            dblRate = 14.3
                            Exit Sub
                        Else
                            dblRate = 13
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                Else
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 14.248
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 13
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 11.96
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 11.44
                            Exit Sub
                        Else
                            dblRate = 10.4
                            Exit Sub
                        End If
                    End If
                End If
            ' From FY "2023-2024" every PAN category gets a flat 10 at any amount. The test is
            ' repeated inside the "C" and "F", "T", "A" branches because those exit before the
            ' general check is reached. Earlier years use the 2AA company, "F"/"T"/"A" and year
            ' tiers.
            Case "6DA"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If Mid(strPAN, 4, 1) = "C" Then
                    If strFY >= "2023-2024" Then
                        dblRate = 10
                        Exit Sub
                    End If
                    If dblAmtPay > 100000000 Then '10cr
                        dblRate = 10.92
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 10.608
                        Exit Sub
                    Else
                        dblRate = 10.4
                        Exit Sub
                    End If
                End If
                If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                    If strFY >= "2023-2024" Then
                        dblRate = 10
                        Exit Sub
                    End If
                    If dblAmtPay > 10000000 Then   '1 cr
                        dblRate = 11.648
                        Exit Sub
                    Else
                        dblRate = 10.4
                        Exit Sub
                    End If
                End If
                If strFY >= "2023-2024" Then
                    dblRate = 10
                    Exit Sub
                End If
                If strFY >= "2019-2020" Then
                    If dblAmtPay > 50000000 Then '5cr
                        dblRate = 14.248
                        Exit Sub
                    ElseIf dblAmtPay > 20000000 Then '2cr
                        dblRate = 13
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 11.96
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then '50lakh
                        dblRate = 11.44
                        Exit Sub
                    Else
                        dblRate = 10.4
                        Exit Sub
                    End If
                Else
                    If dblAmtPay > 10000000 Then
                        dblRate = 11.96
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then
                        dblRate = 11.44
                        Exit Sub
                    Else
                        dblRate = 10.4
                        Exit Sub
                    End If
                End If
            ' 96D has no form or date test; it uses the same figures as 94F on form 27Q, from 20.8
            ' up to 28.496.
            Case "96D"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If Mid(strPAN, 4, 1) = "C" Then
                    If dblAmtPay > 100000000 Then '10cr
                        dblRate = 21.84
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 21.216
                        Exit Sub
                    Else
                        dblRate = 20.8
                        Exit Sub
                    End If
                End If
                If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                    If dblAmtPay > 10000000 Then   '1 cr
                        dblRate = 23.296
                        Exit Sub
                    Else
                        dblRate = 20.8
                        Exit Sub
                    End If
                End If
                If strFY >= "2019-2020" Then
                    If dblAmtPay > 50000000 Then '5cr
                        dblRate = 28.496
                        Exit Sub
                    ElseIf dblAmtPay > 20000000 Then '2cr
                        dblRate = 26
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 23.92
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then '50lakh
                        dblRate = 22.88
                        Exit Sub
                    Else
                        dblRate = 20.8
                        Exit Sub
                    End If
                Else
                    If dblAmtPay > 10000000 Then
                        dblRate = 23.92
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then
                        dblRate = 22.88
                        Exit Sub
                    Else
                        dblRate = 20.8
                        Exit Sub
                    End If
                End If
            ' The DTAA test comes before the form test, so "B" gives 0 on any form. On 27Q the
            ' figures match nature "99" of section 195. Other forms get 10, reduced to 7.5 in FY
            ' 2020-2021 from 14/05/2020.
            Case "LBB"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 43.68
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 42.432
                            Exit Sub
                        Else
                            dblRate = 41.6
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 34.944
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 42.744
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 39
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 10
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 7.5
                    End If
                End If
                Exit Sub
            ' Here the DTAA test sits inside the 27Q branch, so outside 27Q a DTAA code of "B"
            ' does not give 0. Outside 27Q, an empty PAN gets a flat 30, and fourth character "P"
            ' or "H" gets 25, or 18.75 in FY 2020-2021 from 14/05/2020. Any other PAN gets 30, or
            ' 22.5 under the same condition.
            Case "LBC" ' Relaxation
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 43.68
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 42.432
                            Exit Sub
                        Else
                            dblRate = 41.6
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 34.944
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 42.744
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 39
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 35.88
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 34.32
                            Exit Sub
                        Else
                            dblRate = 31.2
                            Exit Sub
                        End If
                    End If
                End If
                ' The empty-PAN test must come before the Substring call; otherwise an empty PAN
                ' would throw and return 0 through the handler instead of 30.
                If strPAN = "" Then
                    dblRate = 30
                    Exit Sub
                End If
                If strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                    dblRate = 25
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 18.75
                        End If
                    End If
                    Exit Sub
                End If
                dblRate = 30
                If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                    If CDate(strPaymentDate) >= "14/05/2020" Then
                        dblRate = 22.5
                    End If
                End If
                Exit Sub
            ' On form 27Q every LC1 figure is half the matching 2AA figure (5.2 against 10.4,
            ' 7.124 against 14.248), and there is no year split. Other forms get a flat 5.
            Case "LC1"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 5.46
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.304
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 5.824
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If dblAmtPay > 50000000 Then '5cr
                        dblRate = 7.124
                        Exit Sub
                    ElseIf dblAmtPay > 20000000 Then '2cr
                        dblRate = 6.5
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 5.98
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then '50lakh
                        dblRate = 5.72
                        Exit Sub
                    Else
                        dblRate = 5.2
                        Exit Sub
                    End If
                End If
                dblRate = 5
                Exit Sub
            ' LC2 uses 0.4 times the 2AA figures on form 27Q (4.16 against 10.4, 5.6992 against
            ' 14.248) and a flat 4 elsewhere.
            Case "LC2"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 4.368
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 4.2432
                            Exit Sub
                        Else
                            dblRate = 4.16
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 4.6592
                            Exit Sub
                        Else
                            dblRate = 4.16
                            Exit Sub
                        End If
                    End If
                    If dblAmtPay > 50000000 Then '5cr
                        dblRate = 5.6992
                        Exit Sub
                    ElseIf dblAmtPay > 20000000 Then '2cr
                        dblRate = 5.2
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 4.784
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then '50lakh
                        dblRate = 4.576
                        Exit Sub
                    Else
                        dblRate = 4.16
                        Exit Sub
                    End If
                End If
                dblRate = 4
                Exit Sub
            ' LC3 uses 0.9 times the 2AA figures on form 27Q (9.36 against 10.4, 12.8232 against
            ' 14.248) and a flat 9 elsewhere.
            Case "LC3"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 9.828
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 9.5472
                            Exit Sub
                        Else
                            dblRate = 9.36
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 10.4832
                            Exit Sub
                        Else
                            dblRate = 9.36
                            Exit Sub
                        End If
                    End If
                    If dblAmtPay > 50000000 Then '5cr
                        dblRate = 12.8232
                        Exit Sub
                    ElseIf dblAmtPay > 20000000 Then '2cr
                        dblRate = 11.7
                        Exit Sub
                    ElseIf dblAmtPay > 10000000 Then '1cr
                        dblRate = 10.764
                        Exit Sub
                    ElseIf dblAmtPay > 5000000 Then '50lakh
                        dblRate = 10.296
                        Exit Sub
                    Else
                        dblRate = 9.36
                        Exit Sub
                    End If
                End If
                dblRate = 9
                Exit Sub
            ' 4LC, 4LB and 4LD share identical logic: the LC1 figures on form 27Q plus a year
            ' split, where years before "2019-2020" get 5.98 / 5.72 / 5.2, and a flat 5 on other
            ' forms.
            Case "4LC"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 5.46
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.304
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 5.824
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 7.124
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 6.5
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 5
                Exit Sub
            Case "4LB"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 5.46
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.304
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 5.824
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 7.124
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 6.5
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 5
                Exit Sub
            Case "4LD"
                If strDTAACode = "B" Then
                    dblRate = 0
                    Exit Sub
                End If
                If strForm = "27Q" Then
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 5.46
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.304
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 5.824
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 7.124
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 6.5
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                End If
                dblRate = 5
                Exit Sub
            ' The 27Q figures match 4LC, but the DTAA test sits inside the 27Q branch, so "B" on
            ' other forms does not zero the rate.
            Case "4BA", "BA1", "BA2"
                If strForm = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                        Exit Sub
                    End If
                    If Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 100000000 Then '10cr
                            dblRate = 5.46
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.304
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 10000000 Then   '1 cr
                            dblRate = 5.824
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                    If strFY >= "2019-2020" Then
                        If dblAmtPay > 50000000 Then '5cr
                            dblRate = 7.124
                            Exit Sub
                        ElseIf dblAmtPay > 20000000 Then '2cr
                            dblRate = 6.5
                            Exit Sub
                        ElseIf dblAmtPay > 10000000 Then '1cr
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then '50lakh
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            dblRate = 5.98
                            Exit Sub
                        ElseIf dblAmtPay > 5000000 Then
                            dblRate = 5.72
                            Exit Sub
                        Else
                            dblRate = 5.2
                            Exit Sub
                        End If
                    End If
                End If

                ' Outside form 27Q, BA1 gets 5, or 3.75 in FY 2020-2021 from 14/05/2020. 4BA and
                ' BA2 get 10, or 7.5 under the same condition. This branch has no Exit Sub and
                ' leaves through End Select.
                If strSec = "BA1" Then 'new section as per A.Y. 2024-25
                    dblRate = 5
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 3.75
                        End If
                    End If
                Else
                    dblRate = 10
                    If IsDate(strPaymentDate) And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= "14/05/2020" Then
                            dblRate = 7.5
                        End If
                    End If
                End If

        End Select
' L204 is both the normal end after the Select and the point the error handler resumes at, so both
' paths leave through the same Exit Sub.
L204:
        Exit Sub
L205:
        ' Err.Description holds the runtime error's message. The modal box halts the caller until
        ' it is dismissed, and Resume L204 then returns control to the exit without setting
        ' dblRate again.
        MsgBox("Error at GetTDSTCSRateFY1819  " & Err.Description)
        Resume L204
    End Sub

End Class
