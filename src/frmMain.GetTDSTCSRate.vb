Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Web.Script.Serialization
Imports RestSharp
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets dblRate to a percentage for one payment. The rate comes from one of two tables. The
    ''' threshold table under reason "Y" compares the amount with a per-section limit. The table
    ''' after cont1 applies the section rate to any amount and uses the amount only to pick a band.
    ''' A section not listed in the path taken leaves 0.
    ''' </summary>
    Private Sub GetTDSTCSRate(strFY As String, strSec As String, strPAN As String, strReason As String, strCertNo As String, dblAmtPay As Double, ByRef dblRate As Double, Optional strNatureOfRemitance As String = "", Optional strTDSFormName As String = "", Optional strDTAACode As String = "", Optional strPaymentDate As String = "")
        ' Any runtime error jumps to ERR1, such as Substring on a PAN shorter than four characters
        ' or CDate on text that is not a date. A message box is shown and the sub returns with
        ' dblRate holding whatever it was last set to.
        On Error GoTo ERR1
        ' Because dblRate is ByRef, any value the caller passed in is discarded here. This 0 is
        ' what remains when an error reaches ERR1 before a rate is chosen, when the year test at
        ' cont1 exits early, and when a section has no case in the table it reaches.
        dblRate = 0
        ' Reason "A" gives 0 only with a certificate number. Reason "A" with an empty certificate
        ' skips both blocks below and is rated from the table at cont1, the same as an empty
        ' reason.
        If strReason = "A" And strCertNo <> "" Then
            ' This repeats the reset above, so the result is 0 whatever the caller passed in.
            dblRate = 0
            Exit Sub
        End If

        ' Reason "Y" uses the threshold table: each section compares the amount with its own limit
        ' and exits. The comparisons are strict, so an amount equal to the limit gets 0. For 193,
        ' 5000 gives 0 and 5000.01 gives 10.
        If strReason = "Y" Then

            ' It is declared with no type and no initializer, so it is an Object. Only the 94A
            ' case gives it a value.
            Dim intAmtLimit
            ' Section codes are matched as whole strings. A code with surrounding spaces or a
            ' different spelling drops to Case Else and gets 0.
            Select Case strSec
                Case "2AA"
                    ' A payment date that IsDate rejects, including an empty one, is rated under
                    ' the limits of the Else branches below. Every date test guarded by IsDate in
                    ' this sub falls back the same way.
                    If IsDate(strPaymentDate) Then
                        ' The literal is converted with the current culture's date order, so the
                        ' date it stands for follows the machine's regional settings. This holds
                        ' for every CDate("01/06/2016") in this sub.
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            ' On or after the date the limit is 50000, so 50000 gives 0 and
                            ' 50000.5 gives 10.
                            If dblAmtPay > 50000 Then
                                dblRate = 10
                                Exit Sub
                            Else
                                dblRate = 0
                                Exit Sub
                            End If
                        Else
                            ' Before the date the limit is 30000. Here 40000 gives 10, while the
                            ' same 40000 paid on or after the date gives 0.
                            If dblAmtPay > 30000 Then
                                dblRate = 10
                                Exit Sub
                            Else
                                dblRate = 0
                                Exit Sub
                            End If
                        End If
                    Else
                        ' This uses the same limit and rates as the pre-date branch above, so an
                        ' undated 40000 gives 10.
                        If dblAmtPay > 30000 Then
                            dblRate = 10
                            Exit Sub
                        Else
                            dblRate = 0
                            Exit Sub
                        End If
                    End If

                Case "193"
                    If dblAmtPay > 5000 Then
                        dblRate = 10
                    Else
                        dblRate = 0
                    End If
                    ' Leaving here means the flat 10 that the second table gives 193 is never
                    ' applied under reason Y. 194 below leaves the same way.
                    Exit Sub
                Case "194"
                    ' The limit for 194 is 2500, so 2500 gives 0 and 2500.01 gives 10.
                    If dblAmtPay > 2500 Then
                        dblRate = 10
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "94A"

                    ' strDeductorType is not a parameter; its current value on the form is read
                    ' here. The listed codes raise the limit to 10000, and all other codes use
                    ' 5000.
                    Select Case strDeductorType
                        ' A deductor code outside this list, including an empty one, takes the
                        ' Case Else limit.
                        Case "M", "A", "S", "D", "E", "G", "H", "L", "N"
                            intAmtLimit = 10000
                        Case Else
                            intAmtLimit = 5000
                    End Select

                    ' Example: 8000 gives 0 for deductor code M and 10 for any code outside the
                    ' list. 12000 gives 10 for both.
                    If dblAmtPay > intAmtLimit Then
                        dblRate = 10
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "94B"
                    ' For form 27Q the rate depends on the amount band and the PAN's fourth
                    ' character. The first test covers 10000 < amount <= 10000000. Inside the
                    ' Else, the 100000000 test must stay ahead of the 10000000 test or the top
                    ' band could never be reached. Example with a C in the fourth place: 50000000
                    ' gives 31.518, 200000000 gives 32.445, and 8000 gives 0.
                    If strTDSFormName = "27Q" Then
                        ' Both sides of And are evaluated. On form 27Q, 20000 falls in this band
                        ' and gives 30.9 without any PAN or year test.
                        If dblAmtPay > 10000 And dblAmtPay <= 10000000 Then
                            dblRate = 30.9
                        Else
                            ' This Else is reached by amounts of 10000 or less and by amounts
                            ' above 10000000. This test and the next one split the high amounts,
                            ' and the last Else catches the small ones.
                            If dblAmtPay > 100000000 Then
                                ' Mid is 1-based and Substring is 0-based, so Mid(strPAN, 4, 1)
                                ' and strPAN.Substring(3, 1) read the same character. Mid returns
                                ' an empty string for a short PAN, while Substring raises and
                                ' lands in ERR1.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 32.445
                                ElseIf strFY >= "2016-2017" Then
                                    ' Or evaluates all three Substring calls. An empty PAN passes
                                    ' the Mid test above without error and then raises here. With
                                    ' a year from 2016-2017 on, it ends in ERR1 with dblRate still
                                    ' 0, while the same PAN with 2015-2016 gets 34.608.
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 35.535
                                    End If
                                ElseIf strFY >= "2015-2016" Then
                                    ' The 2016-2017 test comes first, so this branch takes only
                                    ' years that sort at or above 2015-2016 and below 2016-2017.
                                    ' It applies 34.608 to every PAN without a C.
                                    dblRate = 34.608
                                Else
                                    ' Years are compared as text, character by character. This
                                    ' matches year order only while strFY has the same YYYY-YYYY
                                    ' shape as the literals. Every year that sorts below 2015-2016
                                    ' lands here.
                                    dblRate = 33.99
                                End If
                            ElseIf dblAmtPay > 10000000 Then
                                ' This band is 10000000 < amount <= 100000000. Only the C rate
                                ' differs from the top band: 31.518 here against 32.445 above.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 31.518
                                ElseIf strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 35.535
                                    End If
                                ElseIf strFY >= "2015-2016" Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 33.99
                                End If
                            Else
                                ' On 27Q, amounts of 10000 or less, including 0 and negatives, get
                                ' 0.
                                dblRate = 0
                            End If
                        End If
                        ' Every 27Q amount leaves here, so the flat rule below applies only to
                        ' other forms.
                        Exit Sub
                    End If

                    ' Forms other than 27Q get a flat 30 above 10000 and 0 at or below it.
                    If dblAmtPay > 10000 Then
                        ' Example: 15000 on form 26Q gives 30, while on 27Q it gives 30.9.
                        dblRate = 30
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                ' 4BB checks its 5000 limit first and applies the dated 10000 rule only to amounts
                ' past it.
                Case "4BB"
                    ' For every form, amounts of 5000 or less skip everything in this block and
                    ' get 0 from the Else.
                    If dblAmtPay > 5000 Then
                        ' Without a valid date the 10000 rule is skipped, so an undated 7000 goes
                        ' on to the form rates.
                        If IsDate(strPaymentDate) Then
                            ' From the date onward, an amount above 5000 but below 10000 still
                            ' gets 0, so dated payments have an effective limit of 10000. 7000
                            ' paid after the date gives 0, and before it gives 30 (30.9 on 27Q).
                            ' Exactly 10000 is not below 10000, so it is taxed.
                            If CDate(strPaymentDate) >= CDate("01/06/2016") And dblAmtPay < 10000 Then
                                dblRate = 0
                                Exit Sub
                            End If
                        End If

                        ' Here the first band is amount <= 10000000, because the 5000 limit was
                        ' already applied above.
                        If strTDSFormName = "27Q" Then
                            ' Any amount that passed the checks above and is at most 10000000 gets
                            ' 30.9, for example 12000.
                            If dblAmtPay <= 10000000 Then
                                dblRate = 30.9
                            ElseIf dblAmtPay > 100000000 Then
                                ' Example with a C in the fourth place: 200000000 gives 32.445 and
                                ' 20000000 gives 31.518.
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 32.445
                                ElseIf strFY >= "2016-2017" Then
                                    ' The Mid test has already taken the C case, so this split
                                    ' covers the other fourth characters. F, T or A get 34.608 and
                                    ' any other character gets 35.535.
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 35.535
                                    End If
                                ElseIf strFY >= "2015-2016" Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 33.99
                                End If
                            ElseIf dblAmtPay > 10000000 Then
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 31.518
                                ElseIf strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 35.535
                                    End If
                                ElseIf strFY >= "2015-2016" Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 33.99
                                End If
                            End If
                            ' Every 27Q amount above 5000 leaves here, because the three tests
                            ' above together cover all of them.
                            Exit Sub
                        End If

                        ' Reached only for forms other than 27Q.
                        dblRate = 30
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "94C"
                    ' The limit is strict, so 30000 gives 0 without reading the PAN. A short PAN
                    ' therefore raises only on amounts above 30000.
                    If dblAmtPay > 30000 Then
                        ' The PAN needs at least four characters here. An empty or shorter PAN
                        ' raises in Substring and returns 0 through ERR1.
                        If (strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H") Then
                            ' Example: 40000 with P in the fourth place gives 1. With C there it
                            ' gives 2.
                            dblRate = 1
                        Else
                            dblRate = 2
                        End If
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "94D"
                    ' Besides the rate, 94D also changes its limit at the date: 15000 on or after
                    ' it, and 20000 before it or with no valid date.
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            If dblAmtPay > 15000 Then
                                ' The empty-PAN test comes first so Substring is never called on
                                ' an empty string. A PAN of one to three characters still raises.
                                If strPAN = "" Then
                                    dblRate = 5
                                ElseIf strPAN.Substring(3, 1) = "C" Then
                                    ' Example: 16000 on or after the date gives 10 for a PAN with
                                    ' C in the fourth place and 5 otherwise. The same 16000 before
                                    ' the date is under the 20000 limit and gives 0.
                                    dblRate = 10
                                Else
                                    dblRate = 5
                                End If
                            Else
                                dblRate = 0
                            End If
                        Else
                            ' Before the date the PAN is not read at all, so 25000 gives 10 for
                            ' every PAN, including an empty one.
                            If dblAmtPay > 20000 Then
                                dblRate = 10
                            Else
                                dblRate = 0
                            End If
                        End If
                    Else
                        If dblAmtPay > 20000 Then
                            dblRate = 10
                        Else
                            dblRate = 0
                        End If
                    End If
                    Exit Sub
                Case "4DA"
                    ' The limit is the same with or without a date; only the rate above it
                    ' changes. Example: 150000 gives 1 on or after the date and 2 before it or
                    ' with no valid date, and 100000 gives 0.
                    If dblAmtPay > 100000 Then
                        If IsDate(strPaymentDate) Then
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 1
                            Else
                                dblRate = 2
                            End If
                        Else
                            dblRate = 2
                        End If
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "4EE"
                    ' Example: 3000 gives 10 on or after the date and 20 before it or undated.
                    ' 2500 gives 0 either way.
                    If dblAmtPay > 2500 Then
                        If IsDate(strPaymentDate) Then
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 10
                            Else
                                dblRate = 20
                            End If
                        Else
                            dblRate = 20
                        End If
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "94G"
                    ' Both the limit and the rate change at the date. 10000 gives 0 on or after it
                    ' but 10 before it, and 20000 gives 5 after and 10 before.
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            If dblAmtPay > 15000 Then
                                dblRate = 5
                            Else
                                dblRate = 0
                            End If
                        Else
                            If dblAmtPay > 1000 Then
                                dblRate = 10
                            Else
                                dblRate = 0
                            End If
                        End If
                    Else
                        ' An empty or unreadable date uses the earlier 1000 limit and the rate of
                        ' 10.
                        If dblAmtPay > 1000 Then
                            dblRate = 10
                        Else
                            dblRate = 0
                        End If
                    End If
                    Exit Sub
                Case "94H"
                    ' 94H follows the 94G pattern but with a 5000 limit before the date. 8000
                    ' gives 10 before the date or undated, and 0 on or after it.
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            If dblAmtPay > 15000 Then
                                dblRate = 5
                            Else
                                dblRate = 0
                            End If
                        Else
                            If dblAmtPay > 5000 Then
                                dblRate = 10
                            Else
                                dblRate = 0
                            End If
                        End If
                    Else
                        If dblAmtPay > 5000 Then
                            dblRate = 10
                        Else
                            dblRate = 0
                        End If
                    End If
                    Exit Sub
                Case "4IA"
                    ' The limit is 180000 with a rate of 2, so 180000 gives 0 and 200000 gives 2.
                    If dblAmtPay > 180000 Then
                        dblRate = 2
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                Case "4IB"
                    ' This uses the same limit as 4IA but a rate of 10.
                    If dblAmtPay > 180000 Then
                        dblRate = 10
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                ' 4IC has no Exit Sub here. Control leaves the Select and the If block and
                ' continues at cont1, where the second table also sets 10, so the result is 10 for
                ' any financial year.
                Case "4IC"
                    ' No amount test is applied, so even 0 ends with 10.
                    dblRate = 10
                Case "94J"
                    ' The limit is 30000, so 30000 gives 0 and 35000 gives 10.
                    If dblAmtPay > 30000 Then
                        If strReason = "B" Then
                            dblRate = 2
                        Else
                            dblRate = 10
                        End If
                    Else
                        dblRate = 0
                    End If
                    Exit Sub
                ' Sections without an entry in this table get 0 whatever the amount, even where
                ' the table after cont1 has a rate for them, such as 94E or 195.
                Case Else
                    dblRate = 0
                    Exit Sub
            End Select

        ElseIf strReason <> "A" And strReason <> "" Then
            ' Reason "C" is the only other reason that can reach the full-rate table, and only
            ' when strForm is "27Q". Every other non-empty reason except "A" returns 0.
            If strForm = "27Q" And strReason = "C" Then
                ' strForm is not a parameter, so the jump depends on that value, while the table
                ' at cont1 chooses its form-specific rates by strTDSFormName. The two can differ.
                GoTo cont1
            End If
            ' Example: reason B gives 0 here, and reason C gives 0 unless strForm is 27Q.
            dblRate = 0
            Exit Sub
        End If

' Reached for an empty reason, for reason "A" without a certificate, for 4IC under reason "Y", and
' for reason "C" when strForm is "27Q". dblRate is 0 on arrival except on the 4IC path.
cont1:
        ' Years before 2013-2014 return with dblRate unchanged, using the same text comparison of
        ' strFY.
        If strFY < "2013-2014" Then
            ' Example: 2012-2013 sorts below 2013-2014 and returns 0. 2013-2014 itself continues
            ' into the table.
            Exit Sub
        End If

        ' This table has no lower amount limits. A small amount still gets the section's rate, and
        ' the amount only selects a band for the higher rates.
        Select Case strSec
            ' From 2013-2014 on, 193, 194 and 94A get a flat 10 for any amount. Under an empty
            ' reason 100 gives 10, where reason Y would give 0.
            Case "193"
                dblRate = 10
                Exit Sub
            Case "194"
                dblRate = 10
                Exit Sub
            Case "94A"
                dblRate = 10
                Exit Sub
            Case "2AA"

                ' Only form 27Q uses the banded rates; 26Q and other forms get the plain 10.
                If strTDSFormName = "27Q" Then
                    ' Example on 27Q: 20000000 gives 11.845, while exactly 10000000 is not above
                    ' the limit and gives 10.3.
                    If dblAmtPay > 10000000 Then
                        dblRate = 11.845
                    Else
                        dblRate = 10.3
                    End If
                Else
                    dblRate = 10
                End If

                Exit Sub
            ' Above 10000 both tables give 94B the same 27Q rates. They differ only at 10000 or
            ' less and for other forms, where this table gives 30 for any amount.
            Case "94B"
                If strTDSFormName = "27Q" Then
                    ' Unlike the threshold table, amounts of 10000 or less fall to the final Else
                    ' and get 30.9 rather than 0.
                    If dblAmtPay > 10000 And dblAmtPay <= 10000000 Then
                        dblRate = 30.9
                    Else
                        ' These are the same top-band rates as 94B in the threshold table.
                        ' 200000000 with a C PAN gives 32.445, and with F in the fourth place and
                        ' a year from 2016-2017 it gives 34.608.
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 32.445
                            ElseIf strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 35.535
                                End If
                            ElseIf strFY >= "2015-2016" Then
                                dblRate = 34.608
                            Else
                                dblRate = 33.99
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            ' The middle band, above 10000000 up to 100000000, differs from the
                            ' top band only in the C rate, 31.518.
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 31.518
                            ElseIf strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 35.535
                                End If
                            ElseIf strFY >= "2015-2016" Then
                                dblRate = 34.608
                            Else
                                dblRate = 33.99
                            End If
                        Else
                            dblRate = 30.9
                        End If

                    End If

                Else
                    ' Forms other than 27Q get 30 for any amount, including 0.
                    dblRate = 30
                End If

                Exit Sub
            ' Compared with the threshold table, 4BB here drops both the 5000 limit and the dated
            ' 10000 rule.
            Case "4BB"
                ' An amount of exactly 10000000 falls in the first band; the higher bands need
                ' strictly more.
                If strTDSFormName = "27Q" Then
                    ' There is no lower limit, so 100 gives 30.9 on 27Q and 30 on other forms.
                    If dblAmtPay <= 10000000 Then
                        dblRate = 30.9
                    ElseIf dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 32.445
                        ElseIf strFY >= "2016-2017" Then
                            If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                dblRate = 34.608
                            Else
                                dblRate = 35.535
                            End If
                        ElseIf strFY >= "2015-2016" Then
                            dblRate = 34.608
                        Else
                            dblRate = 33.99
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 31.518
                        ElseIf strFY >= "2016-2017" Then
                            If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                dblRate = 34.608
                            Else
                                dblRate = 35.535
                            End If
                        ElseIf strFY >= "2015-2016" Then
                            dblRate = 34.608
                        Else
                            dblRate = 33.99
                        End If
                    End If
                Else
                    dblRate = 30
                End If

                Exit Sub
            Case "94C"
                ' Needs a PAN of at least four characters. An empty PAN raises and returns 0
                ' through ERR1.
                If (strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H") Then
                    ' P or H in the fourth place gives 1 and any other character gives 2. There is
                    ' no 30000 limit here, so 100 with a C PAN gives 2.
                    dblRate = 1
                Else
                    dblRate = 2
                End If
                Exit Sub
            Case "94D"
                ' Here the financial year, not the payment date, decides between the two rate
                ' schemes, unlike 94D in the threshold table.
                If strFY >= "2016-2017" Then
                    ' This test covers only the empty case. A PAN of one to three characters still
                    ' raises in Substring and returns 0 through ERR1.
                    If strPAN = "" Then
                        dblRate = 5
                    ElseIf strPAN.Substring(3, 1) = "C" Then
                        ' Example for 2016-2017: C in the fourth place gives 10, and any other
                        ' character gives 5.
                        dblRate = 10
                    Else
                        dblRate = 5
                    End If
                Else
                    ' Years before 2016-2017 get 10 for any PAN and any payment date.
                    dblRate = 10
                End If
                Exit Sub
            Case "4DA"
                ' There is no amount limit, so even 500 gets 1 or 2 depending on the date.
                If IsDate(strPaymentDate) Then
                    If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                        dblRate = 1
                    Else
                        dblRate = 2
                    End If
                Else
                    dblRate = 2
                End If
                Exit Sub
            Case "4EE"
                ' For 27Q the payment date picks the scheme, and the year matters only for amounts
                ' above 10000000 paid before the date or without a valid date.
                If strTDSFormName = "27Q" Then
                    ' The dated branch is checked first. An empty or invalid date uses the
                    ' pre-date rates below.
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            ' On or after the date no C test is made, so a C PAN above 10000000
                            ' gets 11.845. Amounts up to 10000000 get 10.3 for every PAN, and the
                            ' PAN is read only above 10000000, so a short PAN raises only there.
                            If dblAmtPay > 10000000 Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.845
                                End If
                            Else
                                dblRate = 10.3
                            End If
                        Else
                            ' Before the date only the year matters above 10000000: 23.072 from
                            ' 2015-2016 on and 22.66 before. Amounts at or below 10000000 get
                            ' 20.6.
                            If dblAmtPay > 10000000 Then
                                If strFY >= "2015-2016" Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 22.66
                                End If
                            Else
                                dblRate = 20.6
                            End If
                        End If
                    Else
                        If dblAmtPay > 10000000 Then
                            If strFY >= "2015-2016" Then
                                dblRate = 23.072
                            Else
                                dblRate = 22.66
                            End If
                        Else
                            dblRate = 20.6
                        End If
                    End If
                Else
                    ' Non-27Q forms use a flat rate chosen by the payment date alone; an invalid
                    ' date gives 20.
                    If IsDate(strPaymentDate) Then
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            ' Example: 100 paid on or after the date gives 10, and before it 20.
                            dblRate = 10
                        Else
                            dblRate = 20
                        End If
                    Else
                        dblRate = 20
                    End If
                End If
                Exit Sub
            Case "94F"
                If strTDSFormName = "27Q" Then
                    ' No PAN or year test is made. On 27Q, 20000000 gives 22.66 and 5000000 gives
                    ' 20.6, and other forms always get 20.
                    If dblAmtPay > 10000000 Then
                        dblRate = 22.66
                    Else
                        dblRate = 20.6
                    End If
                Else
                    dblRate = 20
                End If
                Exit Sub
            Case "94G"
                ' With a valid payment date, the date chooses between the lower and higher rates.
                ' Without one, only the higher rates are used. Example: 27Q, 50000000 and a PAN
                ' with C in the fourth place give 5.253 on or after the date and 10.506 before it.
                If IsDate(strPaymentDate) Then
                    ' Every CDate in this branch sits inside the IsDate test, unlike the CDate
                    ' calls in LBC below.
                    If strTDSFormName = "27Q" Then
                        If dblAmtPay > 100000000 Then
                            ' A C PAN is not tested against the year. Above 100000000 it gives
                            ' 5.4075 on or after the date and 10.815 before it.
                            If Mid(strPAN, 4, 1) = "C" Then
                                If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                    dblRate = 5.4075
                                Else
                                    dblRate = 10.815
                                End If
                            Else
                                ' The date test sits inside the year test, so years before
                                ' 2015-2016 get 11.33 whatever the date.
                                If strFY >= "2015-2016" Then
                                    If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                        ' Here the F, T, A split applies from 2015-2016, not only
                                        ' from 2016-2017. Example for year 2016-2017 on or after
                                        ' the date: F in the fourth place gives 5.768 and P gives
                                        ' 5.9225. Before the date both give 11.536.
                                        If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                            dblRate = 5.768
                                        Else
                                            dblRate = 5.9225
                                        End If
                                    Else
                                        dblRate = 11.536
                                    End If
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            ' The middle band repeats the top band except for the C rates, 5.253
                            ' and 10.506.
                            If Mid(strPAN, 4, 1) = "C" Then
                                If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                    dblRate = 5.253
                                Else
                                    dblRate = 10.506
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                        If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                            dblRate = 5.768
                                        Else
                                            dblRate = 5.9225
                                        End If
                                    Else
                                        dblRate = 11.536
                                    End If
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        Else
                            ' 27Q amounts up to 10000000 ignore the PAN and year.
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 5.15
                            Else
                                dblRate = 10.3
                            End If
                        End If
                    Else
                        ' Forms other than 27Q get 5 or 10 whatever the amount.
                        If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                            dblRate = 5
                        Else
                            dblRate = 10
                        End If
                    End If
                Else

                    ' Without a date there is no F, T or A split and none of the lower rates. A
                    ' non-C PAN gets 11.536 from 2015-2016 on and 11.33 before, in both high
                    ' bands.
                    If strTDSFormName = "27Q" Then
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                ' Example: 200000000 with a C PAN and no valid date gives 10.815,
                                ' the same as a dated payment made before the date.
                                dblRate = 10.815
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 10.506
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        Else
                            dblRate = 10.3
                        End If
                    Else
                        dblRate = 10
                    End If
                End If
                Exit Sub
            Case "94H"
                ' There is no amount limit, so 100 gives 5 on or after the date and 10 before it
                ' or without a valid date.
                If IsDate(strPaymentDate) Then
                    If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                        dblRate = 5
                    Else
                        dblRate = 10
                    End If
                Else
                    dblRate = 10
                End If
                Exit Sub
            Case "4IA"
                ' From here to 92D each section gets a flat rate for any amount. 4IA, 4IB and 94J
                ' have limits only in the threshold table, and 94L and 92D have no case there, so
                ' reason Y gives them 0.
                dblRate = 2
                Exit Sub
            Case "4IB"
                dblRate = 10
                Exit Sub
            Case "4IC"
                ' With no Exit Sub, control leaves the Select and reaches EXIT1, which ends the
                ' sub with the same 10.
                dblRate = 10
            Case "94J"
                dblRate = 10
                Exit Sub
            Case "94L"
                dblRate = 10
                Exit Sub
            Case "92D"
                dblRate = 10
                Exit Sub
            ' Single-letter codes carry a flat rate with no amount or PAN condition.
            Case "A"
                ' These letters are matched against strSec, so they are unrelated to the reason
                ' letters tested at the top of the sub.
                dblRate = 1
                Exit Sub
            Case "B"
                ' B, C and D share 2.5.
                dblRate = 2.5
                Exit Sub
            Case "C"
                dblRate = 2.5
                Exit Sub
            Case "D"
                dblRate = 2.5
                Exit Sub
            Case "E"
                dblRate = 1
                Exit Sub
            Case "F"
                dblRate = 2
                Exit Sub
            Case "G"
                dblRate = 2
                Exit Sub
            Case "H"
                dblRate = 2
                Exit Sub
            Case "I"
                dblRate = 5
                Exit Sub
            Case "J"
                ' J through N, like A and E, give 1.
                dblRate = 1
                Exit Sub
            Case "K"
                dblRate = 1
                Exit Sub
            Case "L"
                dblRate = 1
                Exit Sub
            Case "M"
                dblRate = 1
                Exit Sub
            Case "N"
                dblRate = 1
                Exit Sub
            Case "94E"
                ' A DTAA code of "B" gives 0 before any band or PAN test. The same rule opens 195
                ' and each of the sections below that test strDTAACode.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    ' The top band is tested first. With a C PAN, 200000000 gives 21.63 and
                    ' 50000000 gives 21.012.
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 21.63
                        Else
                            ' A non-C PAN gets the same rates in both bands. From 2016-2017, F, T
                            ' or A give 23.072 and other characters 23.69. 2015-2016 gives 23.072,
                            ' and earlier years give 22.66.
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 23.69
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 22.66
                                End If
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 21.012
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 23.69
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 22.66
                                End If
                            End If
                        End If
                    Else
                        ' Up to 10000000 every PAN and year gets 20.6, so the PAN is never read in
                        ' this band.
                        dblRate = 20.6
                    End If
                End If
                Exit Sub
            Case "195"
                ' rate by nature of remittance
                If strNatureOfRemitance = "52" Then
                    ' The DTAA test is repeated in each nature branch, so a B code gives 0 for
                    ' every nature code, including unlisted ones.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' Nature 52 uses lower figures than 31. It gives 15.45 up to 10000000, and
                        ' with a C PAN 15.759 in the middle band and 16.2225 in the top band.
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 16.2225
                            Else
                                If strFY >= "2016-2017" Then
                                    ' Non-C PANs get the same rates in both bands. F, T or A get
                                    ' 17.304 from 2016-2017, and every PAN gets 17.304 in
                                    ' 2015-2016. Other characters get 17.7675 from 2016-2017, and
                                    ' years before 2015-2016 get 16.995.
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 17.304
                                    Else
                                        dblRate = 17.7675
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 17.304
                                    Else
                                        dblRate = 16.995
                                    End If
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 15.759
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 17.304
                                    Else
                                        dblRate = 17.7675
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 17.304
                                    Else
                                        dblRate = 16.995
                                    End If
                                End If
                            End If
                        Else
                            dblRate = 15.45
                        End If
                    End If
                ElseIf strNatureOfRemitance = "31" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' Nature 31 repeats the figures of 94E band for band.
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 21.63
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 23.072
                                    Else
                                        dblRate = 23.69
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 23.072
                                    Else
                                        dblRate = 22.66
                                    End If
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 21.012
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 23.072
                                    Else
                                        dblRate = 23.69
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 23.072
                                    Else
                                        dblRate = 22.66
                                    End If
                                End If
                            End If
                        Else
                            dblRate = 20.6
                        End If
                    End If
                ElseIf strNatureOfRemitance = "49" Or strNatureOfRemitance = "21" Then
                    ' Codes 49 and 21 share one branch.
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' Here the C PAN rates also depend on the year: 10.815 from 2015-2016 on
                        ' and 27.0375 before.
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                If strFY >= "2015-2016" Then
                                    dblRate = 10.815
                                Else
                                    dblRate = 27.0375
                                End If
                            Else
                                ' Example: 200000000 with a non-C PAN gives 28.325 in 2014-2015.
                                ' From 2016-2017 it gives 11.536 for F, T or A and 11.845
                                ' otherwise.
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 11.536
                                    Else
                                        dblRate = 11.845
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 11.536
                                    Else
                                        dblRate = 28.325
                                    End If
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            ' The middle band differs from the top band only in the C rates,
                            ' 10.506 and 26.265.
                            If Mid(strPAN, 4, 1) = "C" Then
                                If strFY >= "2015-2016" Then
                                    dblRate = 10.506
                                Else
                                    dblRate = 26.265
                                End If
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 11.536
                                    Else
                                        dblRate = 11.845
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 11.536
                                    Else
                                        dblRate = 28.325
                                    End If
                                End If
                            End If
                        Else
                            ' Below the 10000000 band, years from 2015-2016 get 10.3 and earlier
                            ' years get 25.75 for every PAN.
                            If strFY >= "2015-2016" Then
                                dblRate = 10.3
                            Else
                                If Mid(strPAN, 4, 1) = "C" Then
                                    dblRate = 25.75
                                Else
                                    dblRate = 25.75
                                End If
                            End If
                        End If
                    End If
                ElseIf strNatureOfRemitance = "63" Or strNatureOfRemitance = "64" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' Codes 63 and 64 take a flat 30.9 with no band, year or PAN test.
                        dblRate = 30.9
                    End If
                ElseIf strNatureOfRemitance = "99" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        ' In the top band a non-C PAN has no F, T or A split: every year from
                        ' 2015-2016 on gets 34.608. Example with P in the fourth place and year
                        ' 2016-2017: 200000000 gives 34.608, but 50000000 in the middle band gives
                        ' 35.535.
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 43.26
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 33.99
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 42.024
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 35.535
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 34.608
                                    Else
                                        dblRate = 33.99
                                    End If
                                End If
                            End If
                        Else
                            ' Up to 10000000 only the PAN matters. C gives 41.2 and any other
                            ' character gives 30.9, for every year.
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 41.2
                            Else
                                dblRate = 30.9
                            End If
                        End If
                    End If
                Else
                    ' Any other nature code, including an empty one, gets 10.3 unless the DTAA
                    ' code is "B".
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        dblRate = 10.3
                    End If
                End If
                ' All nature branches end here, so 195 never falls into the cases below.
                Exit Sub

            Case "96A"

                ' 96A always gives 0, whatever the amount, PAN or DTAA code.
                dblRate = 0
                Exit Sub
            Case "96B"
                ' 96B and LBB below have identical tables.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    ' Example: 50000000 with a C PAN gives 10.506. With F in the fourth place and
                    ' year 2016-2017 it gives 11.536. Up to 10000000 every PAN gets 10.3.
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 10.815
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.845
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 10.506
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.845
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        End If
                    Else
                        dblRate = 10.3
                    End If
                End If
                Exit Sub
            Case "LBB"
                ' These are the same checks and figures as 96B above.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 10.815
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.845
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 10.506
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.845
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 11.536
                                Else
                                    dblRate = 11.33
                                End If
                            End If
                        End If
                    Else
                        dblRate = 10.3
                    End If
                End If
                Exit Sub
            Case "LBC"
                ' These CDate calls are not guarded by IsDate. An empty or invalid payment date
                ' raises, shows the ERR1 message and returns 0. Before the date, every 27Q band
                ' gives 0.
                If strTDSFormName = "27Q" Then
                    ' In each 27Q band, Mid sends a C PAN down its own path first. A non-C PAN
                    ' then needs its date read before its F, T or A test.
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            ' Example: a C PAN with 200000000 paid on or after the date gives
                            ' 43.26. Paid before it, the result is 0.
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 43.26
                            Else
                                dblRate = 0
                            End If
                        Else
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 35.535
                                End If
                            Else
                                dblRate = 0
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 42.024
                            Else
                                dblRate = 0
                            End If
                        Else
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 34.608
                                Else
                                    dblRate = 35.535
                                End If
                            Else
                                dblRate = 0
                            End If
                        End If
                    Else
                        ' Up to 10000000, a payment on or after the date gives 41.2 for a C PAN
                        ' and 30.9 for any other.
                        If Mid(strPAN, 4, 1) = "C" Then
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 41.2
                            Else
                                dblRate = 0
                            End If
                        Else
                            If CDate(strPaymentDate) >= CDate("01/06/2016") Then
                                dblRate = 30.9
                            Else
                                dblRate = 0
                            End If
                        End If
                    End If
                Else
                    ' For forms other than 27Q, an empty PAN gets 30 and is tested first so
                    ' Substring is not called on it.
                    If strPAN = "" Then
                        dblRate = 30
                    Else
                        ' P or H in the fourth place gives 25 and any other character gives 30.
                        ' The amount and date are not read for these forms.
                        If (strPAN.Substring(3, 1) = "P" Or strPAN.Substring(3, 1) = "H") Then
                            dblRate = 25
                        Else
                            dblRate = 30
                        End If
                    End If
                End If
                Exit Sub
            Case "96C"
                ' 96C takes a flat 10.3 for any amount unless the DTAA code is B.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    dblRate = 10.3
                End If
                Exit Sub
            Case "96D"
                ' 96D, like nature 31 of 195, repeats the 94E figures.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 21.63
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 23.69
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 22.66
                                End If
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 21.012
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 23.69
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 23.072
                                Else
                                    dblRate = 22.66
                                End If
                            End If
                        End If
                    Else
                        dblRate = 20.6
                    End If
                End If
                Exit Sub
            ' The three sections share one table: "B" gives 0, otherwise the same bands and PAN
            ' tests as 4BA on 27Q.
            Case "4LB", "4LC", "4LD"
                ' Example: 50000000 with a C PAN gives 5.253. The same amount with P in the fourth
                ' place and year 2014-2015 gives 5.665. Up to 10000000 every PAN gets 5.15.
                If strDTAACode = "B" Then
                    dblRate = 0
                Else
                    If dblAmtPay > 100000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 5.4075
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 5.768
                                Else
                                    dblRate = 5.9225
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 5.768
                                Else
                                    dblRate = 5.665
                                End If
                            End If
                        End If
                    ElseIf dblAmtPay > 10000000 Then
                        If Mid(strPAN, 4, 1) = "C" Then
                            dblRate = 5.253
                        Else
                            If strFY >= "2016-2017" Then
                                If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                    dblRate = 5.768
                                Else
                                    dblRate = 5.9225
                                End If
                            Else
                                If strFY >= "2015-2016" Then
                                    dblRate = 5.768
                                Else
                                    dblRate = 5.665
                                End If
                            End If
                        End If
                    Else
                        dblRate = 5.15
                    End If
                End If
                Exit Sub
            Case "4BA"
                ' 26Q gets 10, and forms other than 26Q and 27Q get 5.15; neither checks the DTAA
                ' code.
                If strTDSFormName = "26Q" Then
                    ' Example: 26Q gives 10 for any amount, while 27Q with DTAA code B gives 0.
                    dblRate = 10
                ElseIf strTDSFormName = "27Q" Then
                    If strDTAACode = "B" Then
                        dblRate = 0
                    Else
                        If dblAmtPay > 100000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 5.4075
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 5.768
                                    Else
                                        dblRate = 5.9225
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 5.768
                                    Else
                                        dblRate = 5.665
                                    End If
                                End If
                            End If
                        ElseIf dblAmtPay > 10000000 Then
                            If Mid(strPAN, 4, 1) = "C" Then
                                dblRate = 5.253
                            Else
                                If strFY >= "2016-2017" Then
                                    If (strPAN.Substring(3, 1) = "F" Or strPAN.Substring(3, 1) = "T" Or strPAN.Substring(3, 1) = "A") Then
                                        dblRate = 5.768
                                    Else
                                        dblRate = 5.9225
                                    End If
                                Else
                                    If strFY >= "2015-2016" Then
                                        dblRate = 5.768
                                    Else
                                        dblRate = 5.665
                                    End If

                                End If
                            End If
                        Else
                            ' Up to 10000000, 27Q and the other non-26Q forms therefore agree at
                            ' 5.15.
                            dblRate = 5.15
                        End If
                    End If
                Else
                    dblRate = 5.15
                End If
        End Select
' The error handler resumes here, so execution never falls through from the normal path into ERR1.
EXIT1:
        ' Control arrives here from 4IC and 4BA in the second table, which set a rate without Exit
        ' Sub. It also arrives from a section with no case in that table, and from ERR1 through
        ' Resume.
        Exit Sub
' The handler is reached only by a raised error, since On Error GoTo at the top covers every line
' above.
ERR1:
        ' The caller receives no error indication; dblRate keeps the value it had when the error
        ' occurred.
        MsgBox("Error at GetTDSTCSRate  " & Err.Description)
        ' Resume, unlike GoTo, ends the error-handling state and clears Err before control returns
        ' through EXIT1.
        Resume EXIT1
    End Sub

End Class
