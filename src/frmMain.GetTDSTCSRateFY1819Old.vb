Imports System.Data.OleDb
Imports PELVINORLicense
Imports WebDriver
Imports OpenQA.Selenium.Chrome
Imports System.Net.Mail
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Support.UI
Imports System.Data.Sql
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports RestSharp
Imports RestSharp.Authenticators
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets dblRate to a percentage for one payment, so 10 means 10%. The method never raises.
    ''' strReason decides the route. The exempt codes return 0. "Y" applies per-section amount
    ''' thresholds. "A" without a certificate, an empty reason, or "C" on form 27Q applies the
    ''' normal rates with no threshold. Every other reason returns 0.
    ''' </summary>
    Private Sub GetTDSTCSRateFY1819Old(ByVal strFY As String, _
                                    ByVal strSec As String, ByVal strPAN As String, ByVal strReason As String, ByVal strCertNo As String, ByVal dblAmtPay As Double, ByRef dblRate As Double, Optional ByVal strNatureOfRemitance As String = "", Optional ByVal strForm As String = "", Optional ByVal strDTAACode As String = "", Optional ByVal strPaymentDate As String = "")

        ' Installing the handler before the reset means the reset and every branch below it are
        ' covered. An error raised deep inside a nested Case, such as a Substring call on a short
        ' PAN or a CDate conversion, abandons the rest of that Case at once and jumps to Err_Line.
        ' No later assignment in the same Case runs after a failure.
        On Error GoTo Err_Line
        ' The reset comes first so that every early Exit Sub, every section that matches no Case
        ' and every error path returns 0 instead of the value the caller passed in ByRef.
        dblRate = 0


        ' Reason "A" returns 0 only when a certificate number is present. Without one it falls
        ' through to the normal-rate branch, where an empty reason also goes.
        If strReason = "A" And strCertNo <> "" Then
            ' On this path only strReason and strCertNo are read. Section, amount, form, treaty
            ' code and date are never consulted. An "A" payment of any size under any section
            ' returns 0 as soon as strCertNo holds any non-empty text, even a single space.
            dblRate = 0
            Exit Sub
        End If
        ' These reason codes always give 0, whatever the section, amount or form.
        If (strReason = "P" Or strReason = "Q" Or strReason = "Z" Or strReason = "N" Or strReason = "O" Or strReason = "M" Or strReason = "G" Or strReason = "H") Then
            ' These tests run before the "Y" branch, so a payment with one of these eight codes
            ' never reaches a threshold or a banded rate. VB's Or evaluates every comparison
            ' rather than stopping at the first match. Each operand is a plain string test, so the
            ' outcome is the same as with OrElse.
            dblRate = 0
            Exit Sub
        End If

        ' Reason "I" returns 0 here only on form 27Q. On any other form it matches no later branch
        ' and reaches the final Else, which also returns 0.
        If (strReason = "I" And strForm = "27Q") Then
            ' strForm defaults to an empty string when the caller omits it, so a call that passes
            ' no form never meets this test. Such an "I" payment goes on to the final Else and
            ' still gets 0.
            dblRate = 0
            Exit Sub
        End If

        ' "S" returns 0 here only for section 94Q. For any other section it reaches the final Else
        ' and still returns 0.
        If (strReason = "S" And strSec = "94Q") Then
            ' strSec is matched as a whole string, so only the literal "94Q" qualifies here. A
            ' section passed with extra spaces or another spelling falls to the final Else, which
            ' gives the same 0.
            dblRate = 0
            Exit Sub
        End If

        ' Each section in this branch has an amount limit. An amount at or below the limit gives
        ' 0, and a larger amount gets the section's rate. Only the single amount passed in is
        ' compared. A section with no Case here leaves dblRate at 0.
        If (strReason = "Y") Then
            ' Every Case below has the same shape: a strict greater-than test against the
            ' section's limit, then a base rate, then the optional reduction. A "Y" payment under
            ' a section handled only by the normal branch, such as "195", "96C" or "LBB", matches
            ' nothing here and returns the 0 from the reset, whatever its amount.
            Select Case strSec
                Case "2AA"
                    ' The limit is strict. A 2AA payment of exactly 50000 gets 0, and 50000.01
                    ' gets 10, or 7.5 when the reduction applies.
                    If dblAmtPay > 50000 Then
                        ' Under "Y", 2AA has no form or treaty test, so a 27Q payment above the
                        ' limit gets the same 10 as any other form. Only the normal branch gives
                        ' 2AA banded 27Q rates.
                        dblRate = 10
                        ' The reduced rate is exactly three quarters of the normal one, so 10
                        ' becomes 7.5. It applies only when strFY is exactly "2020-2021" and
                        ' strPaymentDate parses to the cutoff or later. An empty or unparseable
                        ' date keeps the full rate. The same step repeats throughout: 2 to 1.5, 5
                        ' to 3.75, 1 to 0.75, 2.5 to 1.875, 0.1 to 0.075, 20 to 15, 25 to 18.75,
                        ' 30 to 22.5.
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            ' CDate reads this literal with the current culture, so it means 14
                            ' May 2020 only when the date order is day first. strPaymentDate is
                            ' parsed under the same setting.
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        ' Zero and negative amounts also land in this Else, because they are never
                        ' greater than the limit. The same holds in every section of this branch.
                        dblRate = 0
                    End If

                Case "193"
                    ' 193 shares its 5000 limit, its 10 rate and its reduction to 7.5 with the 94K
                    ' case further down. A payment of exactly 5000 gets 0, and 5001 gets 10.
                    If dblAmtPay > 5000 Then
                        dblRate = 10
                        ' The nested If, not the And, is what keeps CDate away from unparseable
                        ' text. VB's And evaluates both sides, but IsDate returns False for empty
                        ' or unparseable text, so the inner CDate comparison is never reached. A
                        ' year other than "2020-2021" also skips the reduction, so a later year
                        ' with a late payment date keeps the full rate.
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "194"
                    ' 2500 is the lowest limit in this branch and is shared with 4EE. Exactly 2500
                    ' gets 0, and 2501 gets 10.
                    If dblAmtPay > 2500 Then
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "94Q"
                    ' 94Q needs more than 5000000, and its 0.1 rate has no 2020-2021 reduction.
                    If dblAmtPay > 5000000 Then
                        dblRate = 0.1
                    Else
                        dblRate = 0
                    End If
                Case "94A"

                    ' coStandard is a Double local that starts at 0. The Select below always
                    ' assigns it, because its Case Else covers every deductor type not listed, so
                    ' the later comparison never runs against an unset limit.
                    Dim coStandard, dbMinLitLimit, dbMinNonLitLimit As Double
                    ' strDeductorType is not a parameter, so it must already hold the deductor's
                    ' type when this runs. Any value outside this list, including empty, gives the
                    ' 5000 limit.
                    Select Case strDeductorType
                        ' Example: deductor type "M" with strFY "2019-2020" gets the 40000 limit,
                        ' so 40001 is taxed at 10. The same type with strFY "2018-2019" gets
                        ' 10000. A type outside this list, say "K", uses 5000 in every year.
                        Case "M", "A", "S", "D", "E", "G", "H", "L", "N"
                            ' strFY is compared as text. This orders years correctly only while
                            ' every value has the "YYYY-YYYY" form. An empty strFY sorts below
                            ' every year and takes the older branch.
                            If strFY >= "2019-2020" Then
                                ' An "M" deductor paying 20000 gets 10 in "2018-2019", since 20000
                                ' exceeds 10000. The same payment in "2019-2020" gets 0, since it
                                ' does not exceed 40000.
                                coStandard = 40000
                            Else
                                coStandard = 10000
                            End If
                        Case Else
                            ' This 5000 limit does not depend on strFY, unlike the limits for the
                            ' listed types above.
                            coStandard = 5000
                    End Select

                    ''INOPERATIVE is added 
                    If strReason = "R" Then
                        coStandard = 50000
                    End If

                    ' The threshold is strict. A payment of exactly 40000 against a 40000 limit
                    ' gets 0, and only larger amounts are taxed.
                    If dblAmtPay > coStandard Then
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If

                ' Both section codes share this body. The form is tested first. Off 27Q only the
                ' amount matters, while on 27Q the treaty code, the amount and the PAN together
                ' decide the rate.
                Case "94B", "4BB"

                    If strForm = "27Q" Then
                        ' Treaty code "B" is checked before the amount and the PAN. On 27Q it
                        ' therefore gives 0 even for very large payments and never reaches a PAN
                        ' lookup that could fail.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf dblAmtPay <= 10000 Then
                            ' 10000 or less, including zero and negative values, is under the
                            ' threshold: every payee gets 0.
                            dblRate = 0
                        Else
                            ' Worked example for a company: 31.2 × 105 / 100 = 32.76 above
                            ' 100000000. The next band uses 102.5, giving 31.98.
                            If dblAmtPay > 100000000 Then
                                ' For a short or empty PAN, Mid returns an empty string, so this
                                ' test simply fails. The Substring calls on the next branch then
                                ' raise an error for the same input, which sends control to
                                ' Err_Line with the rate still 0. The fourth PAN character is the
                                ' holder type: C company, P individual, H HUF, F firm, T trust, A
                                ' association of persons.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    ' The rate is computed in Double arithmetic, so the stored
                                    ' value may differ from the decimal 32.76 in its last binary
                                    ' digits. Code that compares the result with an exact literal
                                    ' must allow for that. A company payment of exactly 100000000
                                    ' fails this test and drops to the next band.
                                    dblRate = 31.2 * 105 / 100

                                ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                    ' Firms, trusts and associations of persons get 31.2 × 112 /
                                    ' 100 = 34.944 for any amount above 10000000.
                                    dblRate = 31.2 * 112 / 100

                                Else
                                    ' Other payee types above 100000000 get 31.2 × 115 / 100 =
                                    ' 35.88 here, whatever strFY is. This band reads no year.
                                    dblRate = 31.2 * 115 / 100

                                End If
                            ElseIf dblAmtPay > 10000000 Then
                                ' This band covers amounts above 10000000 up to and including
                                ' 100000000. The PAN is read again in each band, so a short PAN
                                ' fails the same way whichever band the amount falls in.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 31.2 * 102.5 / 100

                                ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                    ' Firms, trusts and associations of persons get the same
                                    ' 34.944 in this band as in the band above. For them the rate
                                    ' does not change anywhere above 10000000.
                                    dblRate = 31.2 * 112 / 100
                                Else
                                    ' From 2019-2020, other payee types get a multiplier that
                                    ' rises with the amount: 115 up to 20000000, 125 up to
                                    ' 50000000, and 137 above that. For example, 60000000 gives
                                    ' 31.2 × 137 / 100 = 42.744.
                                    If strFY >= "2019-2020" Then
                                        If dblAmtPay > 50000000 Then
                                            dblRate = 31.2 * 137 / 100
                                        ElseIf dblAmtPay > 20000000 Then
                                            ' Example: 30000000 with strFY "2019-2020" is above
                                            ' 20000000 but not above 50000000, so this gives 31.2
                                            ' × 125 / 100 = 39.
                                            dblRate = 31.2 * 125 / 100
                                        Else
                                            ' Amounts above 10000000 up to 20000000 get 31.2 × 115
                                            ' / 100 = 35.88.
                                            dblRate = 31.2 * 115 / 100
                                        End If
                                    Else
                                        ' Before "2019-2020" in string order, every amount in this
                                        ' band gets 35.88. So 60000000 with strFY "2018-2019" gets
                                        ' 35.88, not 42.744.
                                        dblRate = 31.2 * 115 / 100
                                    End If

                                End If
                            Else
                                ' This band holds amounts above 10000 up to 10000000, which
                                ' pay 31.2. From 2019-2020, payees other than companies, firms,
                                ' trusts and associations of persons pay 31.2 × 110 / 100 above
                                ' 5000000.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 31.2
                                ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                    dblRate = 31.2
                                Else
                                    If strFY >= "2019-2020" Then
                                        If dblAmtPay > 5000000 Then
                                            ' 31.2 × 110 / 100 = 34.32. A payment of exactly
                                            ' 5000000 fails this strict test and stays at 31.2.
                                            dblRate = 31.2 * 110 / 100
                                        Else
                                            dblRate = 31.2
                                        End If
                                    Else
                                        dblRate = 31.2
                                    End If

                                End If
                            End If

                        End If
                    Else
                        ' Outside form 27Q, a flat 30 applies above 10000 with no date-based
                        ' reduction.
                        If dblAmtPay > 10000 Then
                            ' Exactly 10000 also gets 0 off 27Q, since both paths use the same
                            ' strict limit. No PAN is read off 27Q, so a short or empty PAN causes
                            ' no error here.
                            dblRate = 30
                        Else
                            dblRate = 0
                        End If
                    End If
                Case "94C"

                    ' The amount is tested first, so the PAN is read only for payments above
                    ' 100000. A payment of 100000 or less returns 0 even when strPAN is empty or
                    ' too short for Substring.
                    If dblAmtPay > 100000 Then
                        ' A PAN whose fourth character is P or H gets the lower rate. A PAN
                        ' shorter than four characters raises an error here before any rate is
                        ' set.
                        If strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                            dblRate = 1
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 0.75
                                End If
                            End If
                        Else
                            ' Any fourth character other than P or H, including C, F, T and A,
                            ' gets 2, or 1.5 when the reduction applies.
                            dblRate = 2
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 1.5
                                End If
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "94D"
                    ' 94D here and the 94G and 94H cases below all use the 15000 limit. Exactly
                    ' 15000 gets 0, and 15001 is taxed.
                    If dblAmtPay > 15000 Then
                        ' An empty PAN is tested before Substring is called, so it gets the lower
                        ' rate instead of an error. A company PAN gets 10 with no date reduction.
                        If strPAN = "" Then
                            ' Only a truly empty PAN takes this path. A PAN made of spaces is not
                            ' empty, so it goes on to the Substring test below.
                            dblRate = 5
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 3.75
                                End If
                            End If
                        Else
                            ' Substring(3, 1) reads the same fourth character that Mid(strPAN, 4,
                            ' 1) reads elsewhere, because Substring counts from 0 and Mid counts
                            ' from 1. A PAN of one to three characters passes the empty test above
                            ' and then raises here.
                            If strPAN.Substring(3, 1) = "C" Then
                                dblRate = 10
                            Else
                                dblRate = 5
                                If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                    If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                        dblRate = 3.75
                                    End If
                                End If
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "4DA"
                    ' Exactly 100000 gets 0. The year and date steps below run only for larger
                    ' amounts.
                    If dblAmtPay > 100000 Then
                        ' The order of these steps matters. The 01/09/2019 step raises the rate to
                        ' 5, and the 14/05/2020 step must run after it to lower that to 3.75 in
                        ' 2020-2021. A payment dated from 01/09/2019 to 13/05/2020 keeps 5. A
                        ' missing date keeps 1.
                        If strFY >= "2018-2019" Then
                            ' The first date test has no year condition. In any year from
                            ' "2018-2019" on, a date at or after its cutoff gives 5. With strFY
                            ' "2019-2020" and such a date the result stays 5, because only the
                            ' second test checks the year.
                            dblRate = 1
                            If IsDate(strPaymentDate) = True Then
                                If CDate(strPaymentDate) >= CDate("01/09/2019") Then
                                    dblRate = 5
                                End If
                            End If
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 3.75
                                End If
                            End If
                        Else
                            ' Years that sort before "2018-2019" get a flat 1 with no date test at
                            ' all.
                            dblRate = 1
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "4EE"

                    ' Under "Y", 4EE has no form or treaty test, so it gives 10 or 7.5 above 2500
                    ' on every form. The normal branch, by contrast, gives 27Q payments banded
                    ' rates.
                    If dblAmtPay > 2500 Then
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If

                Case "94G"
                    ' This 94G case ignores strForm and strDTAACode. Only the amount and the
                    ' reduction decide the rate, unlike the 94G case in the normal branch.
                    If dblAmtPay > 15000 Then
                        dblRate = 5

                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 3.75
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "94H"

                    If dblAmtPay > 15000 Then
                        dblRate = 5
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 3.75
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If

                Case "4IA"
                    ' The limit depends on the year: 240000 from 2019-2020, and 180000 up to
                    ' 2018-2019. A 2019-2020 payment of 200000 gets 0, because the second test
                    ' also requires strFY up to "2018-2019".
                    If strFY >= "2019-2020" And dblAmtPay > 240000 Then
                        ' For strFY "2019-2020" and exactly 240000, this test fails. The Else then
                        ' fails its own year test, so the result is 0, not 2.
                        dblRate = 2
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 1.5
                            End If
                        End If

                    Else
                        ' Any strFY that sorts at or below "2018-2019", such as "2017-2018", uses
                        ' the 180000 limit. The rate on this path is never reduced, because the
                        ' year cannot equal "2020-2021".
                        If dblAmtPay > 180000 And strFY <= "2018-2019" Then
                            dblRate = 2
                        Else
                            dblRate = 0
                        End If
                    End If
                Case "4IB"
                    ' This uses the same year split as 4IA: 240000 from 2019-2020 and 180000
                    ' before. Only the newer limit can get the date reduction.
                    If strFY >= "2019-2020" Then
                        ' For strFY "2019-2020" and later, exactly 240000 gets 0 and 240001 gets
                        ' 10.
                        If dblAmtPay > 240000 Then
                            dblRate = 10
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 7.5
                                End If
                            End If
                        Else
                            dblRate = 0
                        End If
                    Else
                        ' On this older path, exactly 180000 gets 0 and 180001 gets 10.
                        If dblAmtPay > 180000 Then
                            dblRate = 10
                        Else
                            dblRate = 0
                        End If
                    End If
                Case "94J"
                    ' 94J, 4JA and 4JB share the 30000 limit. Exactly 30000 gets 0, and 30001 is
                    ' taxed.
                    If dblAmtPay > 30000 Then
                        If strReason = "B" Then
                            dblRate = 2
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 1.5
                                End If
                            End If
                        Else
                            ' This is the rate pair a "Y" payment under 94J receives above 30000:
                            ' 10, or 7.5 after the reduction.
                            dblRate = 10
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 7.5
                                End If
                            End If
                        End If

                    Else
                        dblRate = 0
                    End If
                Case "4JA"
                    If dblAmtPay > 30000 Then
                        ' 4JA matches the 2-rate path of 94J, with the same reduction to 1.5.
                        dblRate = 2
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 1.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "4JB"
                    If dblAmtPay > 30000 Then
                        ' 4JB matches the 10-rate path of 94J, with the same reduction to 7.5.
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "94K"
                    If dblAmtPay > 5000 Then
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    Else
                        dblRate = 0
                    End If
                Case "94N"
                    ' Under "Y", 94N needs more than 10000000, so exactly 10000000 gets 0.
                    If dblAmtPay > 10000000 Then
                        ' The 2 rate here has no date reduction in any year.
                        dblRate = 2
                    Else
                        dblRate = 0
                    End If
                ' The lower bound is inclusive, so exactly 2000000 gets 2. Exactly 10000000 also
                ' stays at 2, and only larger amounts get 5.
                Case "4NF"
                    If dblAmtPay > 10000000 Then
                        dblRate = 5
                    ElseIf dblAmtPay >= 2000000 Then
                        dblRate = 2
                    Else
                        dblRate = 0
                    End If
            End Select
        ElseIf strReason = "A" Or strReason = "" Or (strForm = "27Q" And strReason = "C") Then
            ' Most Cases below apply their rate with no amount limit, so even a payment of 0 gets
            ' a rate. The amount matters only inside the 27Q bands and a few section-specific
            ' splits. A section with no Case here leaves the 0 from the reset.
            Select Case strSec

                Case "193"
                    ' 193 gets the same 10 or 7.5 as under "Y", but without the 5000 limit.
                    dblRate = 10
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If
                ' 194 and 94A share one body here, so the deductor-type limits that 94A uses under
                ' "Y" play no part. Every 94A payment on this path gets 10 or 7.5.
                Case "194", "94A"
                    dblRate = 10
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If
                Case "94Q"
                    ' 94Q gets 0.1 on any form and for any amount, with no treaty test and no
                    ' reduction.
                    dblRate = 0.1

                Case "2AA"

                    ' The 27Q bands in this branch share one pattern. Treaty code "B" gives 0
                    ' first. Companies get × 105 / 100 above 100000000 and × 102 / 100 above
                    ' 10000000. Firms, trusts and associations of persons get × 112 / 100 above
                    ' 10000000. Other payees get × 110 above 5000000, × 115 above 10000000, × 125
                    ' above 20000000 and × 137 above 50000000 from 2019-2020; before that only the
                    ' first two bands apply. The bounds are strict, so exactly 10000000 stays in
                    ' the lower band.
                    If strForm = "27Q" Then

                        ' The treaty code is tested before the PAN. A 27Q payment with code "B"
                        ' therefore returns 0 even when strPAN is empty or short, without reaching
                        ' Substring.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then

                            ' 1 * 10 ^ 8 evaluates to 100000000 as a Double. Company example: 10.4
                            ' × 105 / 100 = 10.92, and 10.4 × 102 / 100 = 10.608.
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 10.4 * 105 / 100
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 10.4 * 102 / 100
                            Else
                                ' 10.4 is 10 raised by 4%. Likewise 31.2 is 30, 20.8 is 20, 15.6
                                ' is 15, 5.2 is 5 and 41.6 is 40, each raised by 4%.
                                dblRate = 10.4
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            ' Firms, trusts and associations of persons get 10.4 × 112 / 100 =
                            ' 11.648 above 10000000. Exactly 10000000 stays at 10.4.
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 10.4 * 112 / 100
                            Else
                                dblRate = 10.4
                            End If
                        Else
                            ' Every fourth character other than C, F, T and A arrives here.
                            ' Example: 6000000 with strFY "2019-2020" passes only the 5000000 test
                            ' and so takes the × 110 / 100 band.
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 10.4 * 137 / 100
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 10.4 * 125 / 100
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 10.4 * 115 / 100
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 10.4 * 110 / 100
                                Else
                                    dblRate = 10.4
                                End If
                            Else
                                ' Before "2019-2020", a 30000000 payment stops at the 115
                                ' multiplier, because the 125 and 137 bands exist only in the
                                ' newer years.
                                If dblAmtPay > 10000000 Then
                                    dblRate = 10.4 * 115 / 100
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 10.4 * 110 / 100
                                Else
                                    dblRate = 10.4
                                End If
                            End If
                        End If
                    Else
                        ' Outside form 27Q, 2AA is a flat 10 for any amount and any date.
                        dblRate = 10
                    End If

                ' This body mirrors 2AA on a 31.2 base. On 27Q the amount picks the band. Off 27Q
                ' the flat rate is 30, not 2AA's 10.
                Case "94B", "4BB"
                    If strForm = "27Q" Then

                        If strDTAACode = "B" Then

                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 31.2 * 105 / 100

                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                ' Companies above 10000000 up to 100000000 get 31.2 × 102 / 100 =
                                ' 31.824 here. The threshold branch uses 102.5 for the same band
                                ' and gets 31.98.
                                dblRate = 31.2 * 102 / 100

                            Else
                                dblRate = 31.2

                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 31.2 * 112 / 100

                            Else
                                dblRate = 31.2

                            End If

                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 31.2 * 137 / 100
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 31.2 * 125 / 100
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 31.2 * 115 / 100
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 31.2 * 110 / 100
                                Else
                                    dblRate = 31.2

                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 31.2 * 115 / 100
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 31.2 * 110 / 100
                                Else
                                    dblRate = 31.2

                                End If
                            End If

                        End If

                    Else
                        ' Off 27Q, 30 applies to any amount, including 0. No PAN is read and no
                        ' reduction applies.
                        dblRate = 30
                    End If

                Case "94C"

                    If strReason = "T" Then
                        dblRate = 0
                    Else
                        ' This uses the same PAN rule as the threshold branch, but with no minimum
                        ' amount. An empty or short PAN raises an error here.
                        If strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                            dblRate = 1
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 0.75
                                End If
                            End If
                        Else
                            ' On this path a company PAN also gets 2 or 1.5 for 94C, because only
                            ' P and H get the lower rate.
                            dblRate = 2
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 1.5
                                End If
                            End If
                        End If
                    End If
                Case "94D"

                    ' This repeats the 94D rule from the threshold branch without its 15000 limit.
                    ' Any amount, including 0, gets 5, 3.75 or 10.
                    If strPAN = "" Then
                        dblRate = 5
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 3.75
                            End If
                        End If

                    Else
                        ' A non-empty PAN shorter than four characters raises here and reaches
                        ' Err_Line with dblRate still 0.
                        If strPAN.Substring(3, 1) = "C" Then
                            dblRate = 10
                        Else
                            dblRate = 5
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 3.75
                                End If
                            End If
                        End If
                    End If
                Case "4DA"
                    ' There is no 100000 limit here as there is under "Y". Every 4DA amount,
                    ' including 0, gets 1, 5 or 3.75 by year and date, and the steps run in the
                    ' same order.
                    If strFY >= "2018-2019" Then
                        dblRate = 1

                        If IsDate(strPaymentDate) = True Then
                            If CDate(strPaymentDate) >= CDate("01/09/2019") Then
                                dblRate = 5
                            End If
                        End If
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 3.75
                            End If
                        End If
                    Else
                        dblRate = 1

                    End If

                Case "4EE"

                    ' On 27Q, treaty "B" is tested first and the PAN second. Off 27Q the PAN is
                    ' never read.
                    If strForm = "27Q" Then

                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then

                            ' Companies, firms, trusts and associations of persons get 0 in every
                            ' band. Only other payee types are taxed here.
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 0
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 0
                            Else
                                dblRate = 0
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 0
                            Else
                                dblRate = 0
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    ' These hard-coded values follow the 10.4 base: × 137 / 100 =
                                    ' 14.248, × 125 = 13, × 115 = 11.96, and × 110 = 11.44.
                                    dblRate = 14.248
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 13
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 11.96
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 11.44
                                Else
                                    ' For other payee types, amounts up to 5000000 keep the 10.4
                                    ' base in every year.
                                    dblRate = 10.4
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 11.96
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 11.44
                                Else
                                    dblRate = 10.4
                                End If
                            End If
                        End If

                    Else
                        ' Off 27Q, 4EE gets the same 10 or 7.5 as 193, with no PAN or treaty test.
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    End If

                Case "94F"
                    ' On 27Q, 94F reads the treaty code and then the PAN. Off 27Q it reads
                    ' neither.
                    If strForm = "27Q" Then

                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                ' The same bands apply on a 20.8 base: × 105 = 21.84, × 102 =
                                ' 21.216, and × 112 = 23.296 for firms and trusts.
                                dblRate = 21.84
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 21.216
                            Else
                                ' A company payment of exactly 10000000 stays at 20.8, since both
                                ' band tests are strict.
                                dblRate = 20.8
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 23.296
                            Else
                                dblRate = 20.8
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    ' 20.8 × 137 / 100 = 28.496, × 125 = 26, × 115 = 23.92, and ×
                                    ' 110 = 22.88.
                                    dblRate = 28.496
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 26
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 23.92
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 22.88
                                Else
                                    dblRate = 20.8

                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    ' Before "2019-2020", 23.92 is the highest rate for other
                                    ' payee types in this section.
                                    dblRate = 23.92

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 22.88

                                Else
                                    dblRate = 20.8

                                End If
                            End If
                        End If

                    Else
                        ' This off-27Q path is the only one in 94F that has the reduction. None of
                        ' its 27Q rates is reduced.
                        dblRate = 20
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 15
                            End If
                        End If

                    End If
                Case "94G"
                    ' Unlike the 94G case under "Y", this one reads the form and, on 27Q, the
                    ' treaty code and the PAN. It also has no amount limit.
                    If strForm = "27Q" Then
                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                ' On the 5.2 base: × 105 = 5.46, × 102 = 5.304, × 112 = 5.824, ×
                                ' 137 = 7.124, × 125 = 6.5, × 115 = 5.98, and × 110 = 5.72.
                                dblRate = 5.46
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 5.304
                            Else
                                dblRate = 5.2
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 5.824
                            Else
                                dblRate = 5.2
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 7.124
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 6.5
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 5.98
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 5.72
                                Else
                                    dblRate = 5.2
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 5.98

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 5.72

                                Else
                                    dblRate = 5.2

                                End If

                            End If

                        End If
                    Else

                        ' Off 27Q the rate is 5 for any amount, reduced to 3.75 in the reduced
                        ' year.
                        dblRate = 5
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 3.75
                            End If
                        End If

                    End If

                Case "94H"
                    ' Here 94H has no form, treaty or PAN test and no amount limit. Every payment
                    ' gets 5 or 3.75, unlike under "Y", where a 15000 limit applies.
                    dblRate = 5

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 3.75
                        End If
                    End If

                Case "94K"
                    ' 94K gets 10 or 7.5 for any amount here, without the 5000 limit it has under
                    ' "Y".
                    dblRate = 10

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If

                Case "94O"
                    ' 94O has a Case only in this branch. Under "Y" it matches nothing and returns
                    ' 0.
                    dblRate = 1

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 0.75
                        End If
                    End If

                Case "4IA"
                    ' Any 4IA amount gets 2 here, or 1.5 after the reduction, with no
                    ' year-dependent limit.
                    dblRate = 2

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 1.5
                        End If
                    End If


                Case "4IB"
                    ' 4IB gets 10 or 7.5 here in every year, without the 180000 or 240000 limits
                    ' used under "Y".
                    dblRate = 10

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If


                Case "4IC"
                    ' 4IC has a Case only in this branch, so under "Y" it returns 0.
                    dblRate = 10

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If
                Case "94J"
                    ' 94J here has no 30000 limit. Its rate pair is the same as in the threshold
                    ' branch.
                    If strReason = "B" Then
                        dblRate = 2
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 1.5
                            End If
                        End If
                    Else
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    End If
                Case "4JA"
                    ' 4JA and the 4JB case below repeat their "Y" rates, but without the 30000
                    ' limit.
                    dblRate = 2

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 1.5
                        End If
                    End If

                Case "4JB"
                    dblRate = 10

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 7.5
                        End If
                    End If
                Case "94L"
                    ' 94L has no form, treaty, PAN or amount test here, and it has no Case under
                    ' "Y".
                    dblRate = 10

                Case "94N"
                    ' Any 94N amount gets 2 here, while under "Y" only amounts above 10000000 do.
                    dblRate = 2
                ' Every amount up to 10000000, including zero, gets 2. Only larger amounts get 5.
                Case "94NF", "4NF"
                    If dblAmtPay > 10000000 Then
                        dblRate = 5
                    Else
                        dblRate = 2
                    End If

                Case "92D"

                    ' The treaty code is tested before the form, so "B" gives 0 on every form.
                    ' Before 2019-2020, 27Q has a single step: 11.96 above 10000000.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        If strForm = "27Q" Then

                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    ' On 27Q this section does not read the PAN, so every payee
                                    ' follows these bands. Example: 30000000 with strFY
                                    ' "2019-2020" gets 13, and the same payment with "2018-2019"
                                    ' gets 11.96.
                                    dblRate = 14.248
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 13
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 11.96
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 11.44
                                Else
                                    dblRate = 10.4
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 11.96
                                Else
                                    dblRate = 10.4
                                End If
                            End If

                        Else
                            ' Off 27Q the rate is a flat 10 with no reduction.
                            dblRate = 10
                        End If
                    End If

                ' This code has no date-based reduction. The same holds for "O", "Q", "P", "94L",
                ' "94N", "94NF" and "94Q" in this branch.
                Case "A"
                    dblRate = 1

                Case "E", "J", "K", "L", "M", "N"

                    ' These six codes share the rate 1 and its reduction to 0.75. Neither the
                    ' amount nor the form is read.
                    dblRate = 1
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 0.75
                        End If
                    End If



                Case "B", "C", "D"

                    ' B, C and D share one rate and its reduction, for any amount and on any form.
                    dblRate = 2.5
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 1.875
                        End If
                    End If

                Case "F", "G"
                    ' F and G share 2, reduced to 1.5, with no amount or form test.
                    dblRate = 2

                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 1.5
                        End If
                    End If


                Case "I"
                    dblRate = 5
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 3.75
                        End If
                    End If

                Case "O", "Q"
                    dblRate = 5


                Case "P"
                    ' P gets 0.5 for any amount, form and date.
                    dblRate = 0.5


                Case "R"
                    dblRate = 0.1
                    If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                        If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                            dblRate = 0.075
                        End If
                    End If

                Case "94E"

                    ' Treaty "B" is handled first, so for 94E it gives 0 on every form, including
                    ' outside 27Q.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    ElseIf strForm = "27Q" Then
                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                ' The 27Q literals here are the values 94F uses on the 20.8 base,
                                ' written out separately in each section.
                                dblRate = 21.84
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 21.216

                            Else
                                dblRate = 20.8
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 23.296

                            Else
                                dblRate = 20.8
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 28.496
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 26
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 23.92
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 22.88
                                Else
                                    dblRate = 20.8
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 23.92

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 22.88
                                Else
                                    dblRate = 20.8
                                End If

                            End If
                        End If




                    Else
                        ' Off 27Q, 94E gets a flat 20 with no reduction, whereas 94F off 27Q drops
                        ' to 15 after the cutoff.
                        dblRate = 20
                    End If
                Case "195"
                    ' The remittance code picks the base rate. "52" uses 15.6. "31" uses 20.8.
                    ' "49" and "21" use 10.4. "63" and "64" use a flat 31.2 with no bands. "99"
                    ' uses 31.2 with its own company bands. Any other code, including empty, gives
                    ' 10.4. strForm is not checked in this section.
                    If strNatureOfRemitance = "52" Then
                        ' Within every remittance code, treaty "B" is tested first, so a "B"
                        ' payment returns 0 without the PAN or the amount being read.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            If Mid(strPAN, 4, 1) = "C" Then
                                If dblAmtPay > 1 * 10 ^ 8 Then
                                    ' On the 15.6 base: × 105 / 100 = 16.38, × 102 = 15.912, × 112
                                    ' = 17.472, and × 137 = 21.372.
                                    dblRate = 15.6 * 105 / 100
                                ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 15.6 * 102 / 100

                                Else
                                    dblRate = 15.6
                                End If
                            ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                If dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 15.6 * 112 / 100

                                Else
                                    dblRate = 15.6
                                End If
                            Else
                                If strFY >= "2019-2020" Then
                                    If dblAmtPay > 50000000 Then
                                        dblRate = 15.6 * 137 / 100
                                    ElseIf dblAmtPay > 20000000 Then
                                        ' 15.6 × 125 / 100 = 19.5, for amounts above 20000000 up
                                        ' to 50000000 from "2019-2020" on.
                                        dblRate = 15.6 * 125 / 100
                                    ElseIf dblAmtPay > 10000000 Then
                                        ' 15.6 × 115 / 100 = 17.94. Before "2019-2020", this is
                                        ' the top rate for other payees under code "52".
                                        dblRate = 15.6 * 115 / 100
                                    ElseIf dblAmtPay > 5000000 Then
                                        ' 15.6 × 110 / 100 = 17.16, for amounts above 5000000 up
                                        ' to 10000000.
                                        dblRate = 15.6 * 110 / 100
                                    Else
                                        dblRate = 15.6
                                    End If
                                Else
                                    If dblAmtPay > 10000000 Then
                                        dblRate = 15.6 * 115 / 100

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 15.6 * 110 / 100
                                    Else
                                        dblRate = 15.6
                                    End If
                                End If
                            End If
                        End If

                    ElseIf strNatureOfRemitance = "31" Then
                        ' Code "31" follows the same sequence of tests on the 20.8 base: treaty,
                        ' then company, then firm, trust or association, then the year bands.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            If Mid(strPAN, 4, 1) = "C" Then
                                If dblAmtPay > 1 * 10 ^ 8 Then
                                    ' These values on the 20.8 base match, up to Double rounding,
                                    ' the literals that 94F and 94E use. Code "31" therefore gives
                                    ' the same rates as those sections on 27Q for the same payee
                                    ' and amount.
                                    dblRate = 20.8 * 105 / 100
                                ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 20.8 * 102 / 100

                                Else
                                    dblRate = 20.8
                                End If
                            ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                If dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 20.8 * 112 / 100

                                Else
                                    dblRate = 20.8
                                End If
                            Else
                                If strFY >= "2019-2020" Then
                                    If dblAmtPay > 50000000 Then
                                        dblRate = 20.8 * 137 / 100
                                    ElseIf dblAmtPay > 20000000 Then
                                        dblRate = 20.8 * 125 / 100
                                    ElseIf dblAmtPay > 10000000 Then
                                        dblRate = 20.8 * 115 / 100
                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 20.8 * 110 / 100
                                    Else
                                        dblRate = 20.8
                                    End If
                                Else
                                    If dblAmtPay > 10000000 Then
                                        dblRate = 20.8 * 115 / 100

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 20.8 * 110 / 100

                                    Else
                                        dblRate = 20.8

                                    End If

                                End If
                            End If
                        End If


                    ElseIf strNatureOfRemitance = "49" Or strNatureOfRemitance = "21" Then
                        ' Codes "49" and "21" share one body. Companies and firms get computed
                        ' rates, while other payees get literal values on the same 10.4 base.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            If Mid(strPAN, 4, 1) = "C" Then
                                If dblAmtPay > 1 * 10 ^ 8 Then
                                    dblRate = 10.4 * 105 / 100
                                ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 10.4 * 102 / 100

                                Else
                                    dblRate = 10.4
                                End If
                            ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                If dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 10.4 * 112 / 100

                                Else
                                    dblRate = 10.4
                                End If
                            Else
                                If strFY >= "2019-2020" Then
                                    If dblAmtPay > 50000000 Then
                                        dblRate = 14.248
                                    ElseIf dblAmtPay > 20000000 Then
                                        dblRate = 13
                                    ElseIf dblAmtPay > 10000000 Then
                                        dblRate = 11.96
                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 11.44
                                    Else
                                        dblRate = 10.4

                                    End If
                                Else
                                    If dblAmtPay > 10000000 Then
                                        dblRate = 11.96

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 11.44

                                    Else
                                        dblRate = 10.4
                                    End If
                                End If
                            End If
                        End If


                    ElseIf strNatureOfRemitance = "63" Or strNatureOfRemitance = "64" Then
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            ' Codes "63" and "64" get 31.2 for every payee type and amount, with
                            ' no band and no reduction.
                            dblRate = 31.2
                        End If
                    ElseIf strNatureOfRemitance = "99" Then
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            ' Companies start from 41.6 here, while the higher bands are written
                            ' on the 31.2 base. 31.2 × 136 / 100 = 42.432 and 31.2 × 140 / 100 =
                            ' 43.68, which equal 41.6 × 102 / 100 and 41.6 × 105 / 100.
                            If Mid(strPAN, 4, 1) = "C" Then

                                If dblAmtPay > 1 * 10 ^ 8 Then
                                    dblRate = 31.2 * 140 / 100
                                ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 31.2 * 136 / 100

                                Else
                                    ' The 41.6 base applies only to companies. Firms, trusts,
                                    ' associations of persons and other payees under code "99"
                                    ' start from 31.2.
                                    dblRate = 41.6

                                End If
                            ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                If dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 31.2 * 112 / 100

                                Else
                                    dblRate = 31.2

                                End If
                            Else

                                If strFY >= "2019-2020" Then
                                    If dblAmtPay > 50000000 Then
                                        ' Other payees under code "99" follow the same 31.2 bands
                                        ' as 94B and 4BB on 27Q.
                                        dblRate = 31.2 * 137 / 100
                                    ElseIf dblAmtPay > 20000000 Then
                                        dblRate = 31.2 * 125 / 100
                                    ElseIf dblAmtPay > 10000000 Then

                                        dblRate = 31.2 * 115 / 100


                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 31.2 * 110 / 100
                                    Else
                                        dblRate = 31.2
                                    End If
                                Else
                                    If dblAmtPay > 10000000 Then
                                        dblRate = 31.2 * 115 / 100

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 31.2 * 110 / 100
                                    Else
                                        dblRate = 31.2

                                    End If

                                End If

                            End If
                        End If

                    Else
                        ' Even for an unlisted remittance code, treaty code "B" still gives 0.
                        If strDTAACode = "B" Then
                            dblRate = 0
                        Else
                            ' An unlisted code reads neither the PAN nor the amount, so a short or
                            ' empty PAN causes no error on this path.
                            dblRate = 10.4
                        End If

                    End If

                Case "96A"
                    ' 96A gives 0 for every input in this branch. Under "Y" it has no Case, which
                    ' also gives 0.
                    dblRate = 0
                Case "96B"
                    ' 96B has no form test. Its 10.4 bands apply on any form, and the treaty code
                    ' is read on every form.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        If Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 10.4 * 105 / 100
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 10.4 * 102 / 100

                            Else
                                dblRate = 10.4
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 10.4 * 112 / 100

                            Else
                                dblRate = 10.4
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 10.4 * 137 / 100
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 10.4 * 125 / 100
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 10.4 * 115 / 100
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 10.4 * 110 / 100
                                Else
                                    dblRate = 10.4
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 10.4 * 115 / 100

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 10.4 * 110 / 100
                                Else
                                    dblRate = 10.4
                                End If
                            End If
                        End If

                    End If

                Case "LBB"


                    ' Treaty code "B" is tested before the form, so it gives 0 outside 27Q as
                    ' well. 34.944 is 31.2 × 112 / 100.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    ElseIf strForm = "27Q" Then
                        ' Here the PAN is read only on 27Q. Off 27Q the rate depends only on the
                        ' year and the date.
                        If Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                ' 41.6 × 105 / 100 = 43.68 and 41.6 × 102 / 100 = 42.432. The LBC
                                ' section below hard-codes the same results.
                                dblRate = 41.6 * 105 / 100
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 41.6 * 102 / 100

                            Else
                                dblRate = 41.6
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                ' Up to Double rounding, 34.944 equals the firm rate that 94B and
                                ' 4BB compute above 10000000 on 27Q.
                                dblRate = 34.944

                            Else
                                dblRate = 31.2
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    ' Other payees share the 31.2 bands that 94B and 4BB compute
                                    ' on 27Q, written here as the literals 42.744, 39, 35.88 and
                                    ' 34.32.
                                    dblRate = 42.744
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 39
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 35.88
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 34.32
                                Else
                                    dblRate = 31.2
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 35.88

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 34.32
                                Else
                                    dblRate = 31.2
                                End If
                            End If
                        End If

                    Else
                        ' Off 27Q, LBB gives 10, or 7.5 after the reduction. LBC off 27Q starts
                        ' from 30 or 25.
                        dblRate = 10
                        If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                            If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                dblRate = 7.5
                            End If
                        End If
                    End If

                Case "LBC"
                    ' LBC tests the form before the treaty code, so off 27Q a treaty code "B" does
                    ' not give 0, unlike LBB above.
                    If strForm = "27Q" Then

                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 43.68
                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 42.432

                            Else
                                dblRate = 41.6
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 34.944

                            Else
                                dblRate = 31.2
                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 42.744
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 39
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 35.88
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 34.32
                                Else
                                    dblRate = 31.2
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 35.88
                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 34.32
                                Else
                                    dblRate = 31.2
                                End If
                            End If
                        End If

                    Else
                        ' An empty PAN is tested before Substring is called. It keeps 30 with no
                        ' date reduction, whereas a non-individual PAN drops to 22.5.
                        If strPAN = "" Then
                            dblRate = 30
                        ElseIf strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H" Then
                            ' A fourth character of P or H gives 25 off 27Q. This section is the
                            ' only place that rate appears.
                            dblRate = 25
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 18.75
                                End If
                            End If
                        Else
                            ' Any fourth character other than P or H, including C, gets 30 or 22.5
                            ' here.
                            dblRate = 30
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 22.5
                                End If
                            End If
                        End If

                    End If
                ' These sections ignore strForm and apply the banded pattern on a 10.4 base for
                ' every form.
                Case "96C", "6DA"
                    If strDTAACode = "B" Then
                        dblRate = 0
                    ElseIf Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 1 * 10 ^ 8 Then
                            ' Companies get the same values that 2AA gives them on 27Q, but here
                            ' on any form, since strForm is not read.
                            dblRate = 10.4 * 105 / 100
                        ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                            dblRate = 10.4 * 102 / 100

                        Else
                            dblRate = 10.4
                        End If
                    ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 1 * 10 ^ 7 Then
                            dblRate = 10.4 * 112 / 100

                        Else
                            dblRate = 10.4
                        End If
                    Else
                        If strFY >= "2019-2020" Then
                            If dblAmtPay > 50000000 Then
                                dblRate = 10.4 * 137 / 100
                            ElseIf dblAmtPay > 20000000 Then
                                dblRate = 10.4 * 125 / 100
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 10.4 * 115 / 100
                            ElseIf dblAmtPay > 5000000 Then
                                dblRate = 10.4 * 110 / 100
                            Else
                                dblRate = 10.4
                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 10.4 * 115 / 100

                            ElseIf dblAmtPay > 5000000 Then
                                dblRate = 10.4 * 110 / 100
                            Else
                                dblRate = 10.4
                            End If
                        End If
                    End If

                ' This section ignores strForm and applies the bands on a 20.8 base for every
                ' form.
                Case "96D"
                    If strDTAACode = "B" Then
                        dblRate = 0
                    ElseIf Mid(strPAN, 4, 1) = "C" Then
                        If dblAmtPay > 1 * 10 ^ 8 Then
                            ' Up to Double rounding, these 20.8-base values match the 94F literals
                            ' on 27Q. Here they apply on every form.
                            dblRate = 20.8 * 105 / 100

                        ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                            dblRate = 20.8 * 102 / 100
                        Else
                            dblRate = 20.8

                        End If
                    ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                        If dblAmtPay > 1 * 10 ^ 7 Then
                            dblRate = 20.8 * 112 / 100

                        Else
                            dblRate = 20.8

                        End If

                    Else
                        If strFY >= "2019-2020" Then
                            If dblAmtPay > 50000000 Then
                                dblRate = 20.8 * 137 / 100
                            ElseIf dblAmtPay > 20000000 Then
                                dblRate = 20.8 * 125 / 100
                            ElseIf dblAmtPay > 10000000 Then
                                dblRate = 20.8 * 115 / 100
                            ElseIf dblAmtPay > 5000000 Then
                                dblRate = 20.8 * 110 / 100
                            Else
                                dblRate = 20.8

                            End If
                        Else
                            If dblAmtPay > 10000000 Then
                                dblRate = 20.8 * 115 / 100
                            ElseIf dblAmtPay > 5000000 Then
                                dblRate = 20.8 * 110 / 100
                            Else
                                dblRate = 20.8

                            End If
                        End If
                    End If

                Case "4LB", "4LC", "4LD"
                    ' Treaty "B" is tested before the form, so it gives 0 for these three codes
                    ' even off 27Q.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' Outside form 27Q the rate is a flat 5, with no amount band and no date
                        ' reduction.
                        If strForm = "27Q" Then
                            ' On 27Q these codes use the 5.2 bands shared with 94G and the 4BA
                            ' group. A short PAN raises here, as in the other 27Q bodies.
                            If Mid(strPAN, 4, 1) = "C" Then
                                If dblAmtPay > 1 * 10 ^ 8 Then
                                    dblRate = 5.46

                                ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 5.304

                                Else
                                    dblRate = 5.2

                                End If
                            ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                                If dblAmtPay > 1 * 10 ^ 7 Then
                                    dblRate = 5.824

                                Else
                                    dblRate = 5.2


                                End If
                            Else
                                If strFY >= "2019-2020" Then
                                    If dblAmtPay > 50000000 Then
                                        dblRate = 7.124
                                    ElseIf dblAmtPay > 20000000 Then
                                        dblRate = 6.5
                                    ElseIf dblAmtPay > 10000000 Then
                                        dblRate = 5.98

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 5.72
                                    Else
                                        dblRate = 5.2
                                    End If
                                Else
                                    If dblAmtPay > 10000000 Then
                                        dblRate = 5.98

                                    ElseIf dblAmtPay > 5000000 Then
                                        dblRate = 5.72
                                    Else
                                        dblRate = 5.2

                                    End If
                                End If

                            End If
                        Else
                            dblRate = 5

                        End If
                    End If

                ' BA1 and BA2 share the 27Q bands with 4BA and differ only off 27Q.
                Case "4BA", "BA1", "BA2"

                    ' Here the form is tested before the treaty code, so off 27Q a treaty code "B"
                    ' does not give 0, unlike 4LB, 4LC and 4LD above.
                    If strForm = "27Q" Then
                        If strDTAACode = "B" Then
                            dblRate = 0
                        ElseIf Mid(strPAN, 4, 1) = "C" Then
                            If dblAmtPay > 1 * 10 ^ 8 Then
                                dblRate = 5.46

                            ElseIf dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 5.304

                            Else
                                dblRate = 5.2
                            End If
                        ElseIf strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A" Then
                            If dblAmtPay > 1 * 10 ^ 7 Then
                                dblRate = 5.824

                            Else
                                dblRate = 5.2


                            End If
                        Else
                            If strFY >= "2019-2020" Then
                                If dblAmtPay > 50000000 Then
                                    dblRate = 7.124
                                ElseIf dblAmtPay > 20000000 Then
                                    dblRate = 6.5
                                ElseIf dblAmtPay > 10000000 Then
                                    dblRate = 5.98

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 5.72
                                Else
                                    dblRate = 5.2
                                End If
                            Else
                                If dblAmtPay > 10000000 Then
                                    dblRate = 5.98

                                ElseIf dblAmtPay > 5000000 Then
                                    dblRate = 5.72

                                Else
                                    dblRate = 5.2

                                End If
                            End If

                        End If
                    Else
                        ' Outside form 27Q, BA1 gets 5 and 4BA and BA2 get 10. Both carry the
                        ' 2020-2021 reduction.
                        If strSec = "BA1" Then
                            dblRate = 5
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 3.75
                                End If
                            End If
                        Else
                            dblRate = 10
                            If IsDate(strPaymentDate) = True And strFY = "2020-2021" Then
                                If CDate(strPaymentDate) >= CDate("14/05/2020") Then
                                    dblRate = 7.5
                                End If
                            End If
                        End If
                    End If
            End Select
        Else
            ' Every reason not handled above ends here with 0. This includes "C" off form 27Q, "I"
            ' off 27Q, and "S" outside section 94Q.
            dblRate = 0
            ' Exit Sub leaves directly, without passing Exit_Line. Both routes return the same 0
            ' to the caller.
            Exit Sub
        End If
' Normal completion reaches this label and exits, so the error handler below runs only after an
' error.
Exit_Line:
        Exit Sub

' Every runtime error lands here, including Substring on a PAN that is Nothing or shorter than
' four characters. The message box is modal, and Resume Exit_Line returns normally, so the caller
' never sees an error. dblRate keeps whatever it held when the error occurred; for a failed PAN
' lookup that is still the 0 set at the start.
Err_Line:
        ' The message shows a fixed prefix and Err.Description, but not the section, PAN or
        ' amount, so it does not identify which payment failed. The prefix omits the Old suffix of
        ' this method's name.
        MsgBox("Error at GetTDSTCSRateFY1819  " & Err.Description)
        ' Resume clears the error state before control goes to Exit_Line, so the Err object no
        ' longer holds this error once the method returns.
        Resume Exit_Line
    End Sub

End Class
