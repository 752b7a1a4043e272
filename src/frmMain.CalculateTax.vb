' Computes individual income tax under two slab schedules and the surcharge on that tax, taking
' thresholds and rates from the financial year in strFY, a string such as "2019-2020" that is
' compared as text. CalculateTax applies a three-band schedule whose zero-tax threshold depends on
' a category code. CalculateTaxUnderSec115BAC applies a five- or six-band schedule that ignores
' the category. CalcIndividualSC takes a tax figure already computed, so the tax must be worked
' out before it is called. It applies a surcharge percentage chosen by year and income, then
' limits it with a cap built from the income above the threshold crossed.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports System.Web.Services.Protocols
Imports Newtonsoft.Json
Imports System.Convert
Imports RestSharp
Imports InputForce

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Returns the surcharge on dblTaxAfterRebate for income dblReturnedIncome. It picks thresholds
    ''' and percentage strings for strFY and starts from the first-band percentage. Depending on the
    ''' second year of strFY, it may switch to a higher band's percentage and keep the smaller of
    ''' that and a cap. strCategory matters only for years ending 2014 to 2016.
    ''' IsOptedForTaxUnder115BAC matters only for years ending 2024 onward.
    ''' </summary>
    Function CalcIndividualSC(strCategory As String, dblTaxAfterRebate As Double, dblReturnedIncome As Double, Optional IsOptedForTaxUnder115BAC As Boolean = False) As Double
        ' A runtime error shows a message box and leaves through exitFunction without reaching
        ' Return, so the caller receives 0.
        On Error GoTo errHandler
        ' These are the income thresholds for the first and second surcharge bands. A year not
        ' matched by the Select below leaves both at 0.
        Dim dbl5L As Long
        Dim dbl1Cr As Long
        ' Percentages are held as strings and converted with Val, so a band that a year does not
        ' set reads as 0 percent.
        Dim dblFivePer As String = ""
        Dim dblTenPer As String = ""
        Dim dblFifteenPer37 As String = ""
        Dim dblSecondLimitAmt As String = ""
        Dim dblSCVal As Double
        ' strFY is compared as text, which orders years correctly only while every value keeps the
        ' same "YYYY-YYYY" shape.
        Select Case strFY

            ' Every year from "2012-2013" upward lands here, and the inner If tests the newest
            ' schedule first. Earlier years need the exact matches further down.
            Case Is >= "2012-2013"
                ' From "2019-2020" on, four percentages are set: 10 and 15 percent for the two
                ' thresholds, plus the 25 and 37 percent used by the 20,000,000 and 50,000,000
                ' branches below.
                If strFY >= "2019-2020" Then
                    dbl5L = 5000000
                    dblFivePer = "10"
                    dbl1Cr = 10000000
                    dblTenPer = "15"
                    dblSecondLimitAmt = "25"
                    dblFifteenPer37 = "37"
                ElseIf strFY >= "2017-2018" Then
                    dbl5L = 5000000
                    dblFivePer = "10"
                    dbl1Cr = 10000000
                    dblTenPer = "15"
                ElseIf strFY >= "2016-2017" Then
                    dbl5L = 10000000
                    dblFivePer = "15"
                    dbl1Cr = 100000000
                    dblTenPer = "15"
                ElseIf strFY >= "2015-2016" Then
                    dbl5L = 10000000
                    dblFivePer = "12"
                    dbl1Cr = 100000000
                    dblTenPer = "15"
                ElseIf strFY >= "2013-2014" Then
                    dbl5L = 10000000
                    dblFivePer = "10"
                    dbl1Cr = 10000000
                    dblTenPer = "5"
                Else
                    dbl5L = 1000000
                    dblFivePer = "0"
                    dbl1Cr = 10000000
                    dblTenPer = "5"
                    dblSecondLimitAmt = "5"
                    dblFifteenPer37 = "5"
                End If

            ' Years before "2012-2013" must match exactly. Any other value leaves the thresholds
            ' at 0 and every percentage empty.
            Case "2011-2012"
                dbl5L = 1000000
                dblFivePer = "0"
                dbl1Cr = 10000000
                dblTenPer = "5"
            Case "2010-2011"
                dbl5L = 1000000
                dblFivePer = "0"
                dbl1Cr = 10000000
                dblTenPer = "7.5"
            Case "2009-2010"
                dbl5L = 1000000
                dblFivePer = "0"
                dbl1Cr = 10000000
                dblTenPer = "10"
            Case "2008-2009"
                dbl5L = 1000000
                dblFivePer = "10"
                dbl1Cr = 10000000
                dblTenPer = "10"
        End Select

        ' Only income strictly above the first threshold draws a surcharge. The first-band
        ' percentage set here is the default that the year branches below may replace or cap.
        If dblReturnedIncome > dbl5L Then
            dblSCVal = dblTaxAfterRebate * (Val(dblFivePer) / 100)
            ' This takes the second year of the range, so "2019-2020" gives "2020". The
            ' comparisons that follow are on this four-character text.
            Dim strYear As String = Strings.Right(strFY, 4)
            If strYear >= "2024" Then
                ' When the opt-in flag is set, income above 20,000,000 stays at the 25 percent
                ' band even above 50,000,000, because this test runs before the 50,000,000 check.
                If dblReturnedIncome > 2 * 10 ^ 7 And IsOptedForTaxUnder115BAC Then
                    dblSCVal = dblTaxAfterRebate * Val(dblSecondLimitAmt) / 100
                    ' The cap limits the surcharge to 900,000 (15 percent of 6,000,000) plus the
                    ' income above 20,000,000, less the tax above 6,000,000. Example: income
                    ' 20,100,000 and tax 6,030,000 give 1,507,500 at 25 percent, against a cap of
                    ' 900,000 + 100,000 − 30,000 = 970,000, so 970,000 is returned.
                    Dim remainder As Double = (dblReturnedIncome - (2 * 10 ^ 7)) - (dblTaxAfterRebate - (6 * 10 ^ 6))
                    Dim secondSC As Double = 9 * 10 ^ 5 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                ElseIf dblReturnedIncome > 50000000 Then 'More than 5 crores
                    dblSCVal = dblTaxAfterRebate * Val(dblFifteenPer37) / 100
                    ' This is the same cap shape at 50,000,000, where 3,750,000 is 25 percent of
                    ' 15,000,000. Example: income 50,100,000 and tax 15,030,000 give 5,561,100 at
                    ' 37 percent, against a cap of 3,750,000 + 100,000 − 30,000 = 3,820,000.
                    Dim remainder As Double = (dblReturnedIncome - 50000000) - (dblTaxAfterRebate - (15 * 10 ^ 6)) 'this is for surcharge at 5 cr
                    Dim secondSC As Double = 3.75 * 10 ^ 6 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                ElseIf dblReturnedIncome > 2 * 10 ^ 7 Then 'more than 2 crore to 5 cr
                    dblSCVal = dblTaxAfterRebate * Val(dblSecondLimitAmt) / 100
                    ' This matches the opted-in branch above and covers income above 20,000,000 up
                    ' to 50,000,000.
                    Dim remainder As Double = (dblReturnedIncome - (2 * 10 ^ 7)) - (dblTaxAfterRebate - (6 * 10 ^ 6))
                    Dim secondSC As Double = 9 * 10 ^ 5 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                ElseIf dblReturnedIncome > dbl1Cr Then 'more than 1 crore to 2 crore
                    dblSCVal = dblTaxAfterRebate * (Val(dblTenPer) / 100)
                    ' The cap here is 10 percent of 30 percent of dbl1Cr, plus the income above
                    ' dbl1Cr, less the tax above 30 percent of dbl1Cr. Example with dbl1Cr at
                    ' 10,000,000: income 10,100,000 and tax 3,030,000 give 454,500 at 15 percent,
                    ' against a cap of 300,000 + 100,000 − 30,000 = 370,000.
                    Dim remainder As Double = (dblReturnedIncome - dbl1Cr) - (dblTaxAfterRebate - (dbl1Cr * 0.3))
                    Dim secondSC = dbl1Cr * 0.3 * 0.1 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                Else 'below 1 crore
                    dblSCVal = dblTaxAfterRebate * (Val(dblFivePer) / 100)
                    ' Below the second threshold the surcharge is capped at 70 percent of the
                    ' income above dbl5L. Example: income 5,010,000 and tax 1,300,000 give 130,000
                    ' at 10 percent, but the cap is 7,000, so 7,000 is returned.
                    Dim remainder As Double = (dblReturnedIncome - dbl5L) - ((dblReturnedIncome - dbl5L) * 0.3)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2020" Then
                If dblReturnedIncome > 5 * 10 ^ 7 Then
                    dblSCVal = dblTaxAfterRebate * Val(dblFifteenPer37) / 100
                    Dim remainder As Double = (dblReturnedIncome - 50000000) - (dblTaxAfterRebate - (15 * 10 ^ 6)) 'this is for surcharge at 5 cr
                    Dim secondSC As Double = 3.75 * 10 ^ 6 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                ElseIf dblReturnedIncome > 2 * 10 ^ 7 Then
                    dblSCVal = dblTaxAfterRebate * Val(dblSecondLimitAmt) / 100
                    Dim remainder As Double = (dblReturnedIncome - (2 * 10 ^ 7)) - (dblTaxAfterRebate - (6 * 10 ^ 6))
                    Dim secondSC As Double = 9 * 10 ^ 5 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                ElseIf dblReturnedIncome > dbl1Cr Then
                    dblSCVal = dblTaxAfterRebate * (Val(dblTenPer) / 100)
                    Dim remainder As Double = (dblReturnedIncome - dbl1Cr) - (dblTaxAfterRebate - (dbl1Cr * 0.3))
                    Dim secondSC As Double = dbl1Cr * 0.3 * 0.1 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                Else
                    dblSCVal = dblTaxAfterRebate * (Val(dblFivePer) / 100)
                    Dim remainder As Double = (dblReturnedIncome - dbl5L) - ((dblReturnedIncome - dbl5L) * 0.3)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2018" Then
                If dblReturnedIncome > dbl1Cr Then
                    dblSCVal = dblTaxAfterRebate * (Val(dblTenPer) / 100)
                    Dim remainder As Double = (dblReturnedIncome - dbl1Cr) - (dblTaxAfterRebate - (dbl1Cr * 0.3))
                    Dim secondSC As Double = dbl1Cr * 0.3 * 0.1 + remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                Else
                    dblSCVal = dblTaxAfterRebate * (Val(dblFivePer) / 100)
                    Dim remainder As Double = (dblReturnedIncome - dbl5L) - ((dblReturnedIncome - dbl5L) * 0.3)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If

            ElseIf strYear >= "2017" Then
                If dblReturnedIncome >= 10000001 Then
                    Dim remainder As Double = (dblReturnedIncome - 10000000) * (70 / 100)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2016" Then
                ' Years ending 2016, 2015 and 2014 apply the cap only inside a range. It starts at
                ' 10,000,001 and ends at a fixed bound for S, for O, or for any other code. Above
                ' that bound the plain percentage stands.
                Dim dblChkRange As Double
                If strCategory = "S" Then
                    dblChkRange = 10509639
                ElseIf strCategory = "O" Then
                    dblChkRange = 10506017
                Else
                    dblChkRange = 10510546
                End If
                If dblReturnedIncome >= 10000001 And dblReturnedIncome <= dblChkRange Then
                    Dim remainder As Double = (dblReturnedIncome - 10000000) * (70 / 100)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2015" Then
                Dim dblChkRange As Double
                If strCategory = "S" Then
                    dblChkRange = 10421638
                ElseIf strCategory = "O" Then
                    dblChkRange = 10417910
                Else
                    dblChkRange = 10421638
                End If
                If dblReturnedIncome >= 10000001 And dblReturnedIncome <= dblChkRange Then
                    Dim remainder As Double = (dblReturnedIncome - 10000000) * (70 / 100)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2014" Then
                Dim dblChkRange As Double
                If strCategory = "S" Then
                    dblChkRange = 10421638
                ElseIf strCategory = "O" Then
                    dblChkRange = 10417910
                Else
                    dblChkRange = 10422384
                End If
                If dblReturnedIncome >= 10000001 And dblReturnedIncome <= dblChkRange Then
                    Dim remainder As Double = (dblReturnedIncome - 10000000) * (70 / 100)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            ElseIf strYear >= "2010-2011" Then
                dblSCVal = 0
            ElseIf strYear >= "2006-2007" Then
                If dblReturnedIncome >= 1000000 + 1 And dblReturnedIncome <= 1037310 Then
                    Dim remainder As Double = (dblReturnedIncome - 1000000) * (70 / 100)
                    Dim secondSC As Double = remainder
                    If secondSC < dblSCVal Then dblSCVal = secondSC
                End If
            End If
        Else
            ' Income at or below the first threshold, including zero or negative income, carries
            ' no surcharge.
            dblSCVal = 0
        End If

        Return dblSCVal

exitFunction:
        Exit Function
errHandler:
        MsgBox("Error at CalcIndividualSC " & " " & Err.Description)
        Resume exitFunction
    End Function


    ''' <summary>
    ''' Returns tax on dblTaxableIncome under three bands. Nothing is charged up to db_2nd_limtAmt,
    ''' then dbRate_3rd_lmt applies up to db_3rd_limitAmt, then dbRate_2nd_Limit up to
    ''' db_highest_limitAmt, then dbRate_highest_Limit beyond. The rate names do not follow band
    ''' order, so pair each rate with its band through the formulas at the end.
    ''' </summary>
    Private Function CalculateTax(strCategory As String, dblTaxableIncome As Double, strPAN As String) As Double
        ' Errors are skipped and execution continues with the next statement, so dbCalTax keeps
        ' whatever was assigned before a failure.
        On Error Resume Next
        Dim db_2nd_limtAmt As Long
        Dim db_3rd_limitAmt As Long
        Dim db_highest_limitAmt As Long

        Dim dbRate_2nd_Limit As Double
        Dim dbRate_3rd_lmt As Double
        Dim dbRate_highest_Limit As Double
        Select Case strFY
            ' Category W keeps the 250,000 default and S raises it to 300,000. O raises it to
            ' 500,000, which equals db_3rd_limitAmt and leaves the 5 percent band empty. Any other
            ' code keeps the defaults.
            Case Is >= "2017-2018"
                db_highest_limitAmt = 1000000 'more than 10 lakh
                dbRate_highest_Limit = 0.3
                db_3rd_limitAmt = 500000
                dbRate_2nd_Limit = 0.2
                db_2nd_limtAmt = 250000
                dbRate_3rd_lmt = 0.05
                Select Case strCategory
                    Case "W"
                        db_2nd_limtAmt = 250000  '2,50,000
                    Case "S"
                        db_2nd_limtAmt = 300000  '3,00,000
                        db_3rd_limitAmt = 500000 '5,00,000
                    Case "O"
                        db_2nd_limtAmt = 500000  '5,00,000
                        db_3rd_limitAmt = 500000  '5,00,000
                End Select
            ' Through "2016-2017" the lowest taxed band is 10 percent. The three cases up to
            ' "2014-2015" are otherwise identical.
            Case Is >= "2016-2017"
                db_highest_limitAmt = 1000000 'more than 10 lakh
                dbRate_highest_Limit = 0.3
                db_3rd_limitAmt = 500000
                dbRate_2nd_Limit = 0.2
                db_2nd_limtAmt = 250000
                dbRate_3rd_lmt = 0.1
                Select Case strCategory
                    Case "W"
                        db_2nd_limtAmt = 250000  '2,50,000
                    Case "S"
                        db_2nd_limtAmt = 300000  '3,00,000
                        db_3rd_limitAmt = 500000 '5,00,000
                    Case "O"
                        db_2nd_limtAmt = 500000  '5,00,000
                        db_3rd_limitAmt = 500000  ' 5,00,000
                End Select
            Case Is >= "2015-2016"
                db_highest_limitAmt = 1000000 'more than 10 lakh
                dbRate_highest_Limit = 0.3
                db_3rd_limitAmt = 500000
                dbRate_2nd_Limit = 0.2
                db_2nd_limtAmt = 250000
                dbRate_3rd_lmt = 0.1
                Select Case strCategory
                    Case "W"
                        db_2nd_limtAmt = 250000  '2,50,000
                    Case "S"
                        db_2nd_limtAmt = 300000  '3,00,000
                        db_3rd_limitAmt = 500000 '5,00,000
                    Case "O"
                        db_2nd_limtAmt = 500000  '5,00,000
                        db_3rd_limitAmt = 500000  ' 5,00,000
                End Select
            Case Is >= "2014-2015"
                db_highest_limitAmt = 1000000 'more than 10 lakh
                dbRate_highest_Limit = 0.3
                db_3rd_limitAmt = 500000
                dbRate_2nd_Limit = 0.2
                db_2nd_limtAmt = 250000
                dbRate_3rd_lmt = 0.1
                Select Case strCategory
                    Case "W"
                        db_2nd_limtAmt = 250000  '2,50,000
                    Case "S"
                        db_2nd_limtAmt = 300000  '3,00,000
                        db_3rd_limitAmt = 500000 '5,00,000
                    Case "O"
                        db_2nd_limtAmt = 500000  '5,00,000
                        db_3rd_limitAmt = 500000  ' 5,00,000
                End Select
            ' For "2012-2013" and "2013-2014" the zero-tax threshold is 200,000, or 250,000 for S.
            ' Years before "2012-2013" leave every limit and rate at 0, so the result is 0.
            Case Is >= "2012-2013"
                db_highest_limitAmt = 1000000 'more than 10 lakh
                dbRate_highest_Limit = 0.3
                db_3rd_limitAmt = 500000
                dbRate_2nd_Limit = 0.2
                db_2nd_limtAmt = 200000
                dbRate_3rd_lmt = 0.1
                Select Case strCategory
                    Case "W"
                        db_2nd_limtAmt = 200000 ' 2,00,000
                    Case "S"
                        db_2nd_limtAmt = 250000  '2,50,000
                        db_3rd_limitAmt = 500000  '5,00,000
                    Case "O"
                        db_2nd_limtAmt = 500000  '5,00,000
                        db_3rd_limitAmt = 500000   '5,00,000
                End Select
        End Select
        Dim dbCalTax As Double
        ' Each case charges the part above the crossed limit at that band's rate and adds the full
        ' width of every lower band. Example for "2017-2018", category W, income 1,200,000:
        ' 200,000 × 0.3 + 500,000 × 0.2 + 250,000 × 0.05 = 172,500. Income at or below the
        ' zero-tax threshold matches no case and returns 0.
        Select Case dblTaxableIncome
            Case Is > db_highest_limitAmt
                dbCalTax = ((dblTaxableIncome - db_highest_limitAmt) * dbRate_highest_Limit) + ((db_highest_limitAmt - db_3rd_limitAmt) * dbRate_2nd_Limit) + ((db_3rd_limitAmt - db_2nd_limtAmt) * dbRate_3rd_lmt)
            Case Is > db_3rd_limitAmt
                dbCalTax = ((dblTaxableIncome - db_3rd_limitAmt) * dbRate_2nd_Limit) + ((db_3rd_limitAmt - db_2nd_limtAmt) * dbRate_3rd_lmt)
            Case Is > db_2nd_limtAmt
                dbCalTax = ((dblTaxableIncome - db_2nd_limtAmt) * dbRate_3rd_lmt)
        End Select
        CalculateTax = dbCalTax
    End Function




    ''' <summary>
    ''' Returns tax under the slab schedule selected by strFY, whatever strCategory is. It charges
    ''' the income above the highest crossed limit at that band's rate and adds the full width of
    ''' each lower band. Income at or below the first limit matches no branch and returns the
    ''' function's default of 0.
    ''' </summary>
    Private Function CalculateTaxUnderSec115BAC(strCategory As String, dblTaxableIncome As Double, strPAN As String) As Double
        Dim db_1st_limitAmt As Long
        Dim db_2nd_limitAmt As Long
        Dim db_3rd_limitAmt As Long
        Dim db_4rth_limitAmt As Long
        Dim db_5th_limitAmt As Long
        Dim db_6th_limitAmt As Long
        Dim db_1st_limitRate As Double
        Dim db_2nd_limitRate As Double
        Dim db_3rd_limitRate As Double
        Dim db_4rth_limitRate As Double
        Dim db_5th_limitRate As Double
        Dim db_6th_limitRate As Double
        Dim db_considered_limitAmt As Double

        ' Errors are skipped, so a failure inside a branch leaves the return value as last
        ' assigned.
        On Error Resume Next
        ' From "2025-2026" there are six limits in steps of 400,000. Example: income 1,300,000
        ' gives 100,000 × 0.15 + 400,000 × 0.1 + 400,000 × 0.05 = 75,000.
        If strFY >= "2025-2026" Then
            db_1st_limitAmt = 400000
            db_1st_limitRate = 0.05
            db_2nd_limitAmt = 800000
            db_2nd_limitRate = 0.1
            db_3rd_limitAmt = 1200000
            db_3rd_limitRate = 0.15
            db_4rth_limitAmt = 1600000
            db_4rth_limitRate = 0.2
            db_5th_limitAmt = 2000000
            db_5th_limitRate = 0.25
            db_6th_limitAmt = 2400000
            db_6th_limitRate = 0.3

            db_considered_limitAmt = dblTaxableIncome
            If db_considered_limitAmt > db_6th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_6th_limitAmt) * db_6th_limitRate + (db_6th_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_5th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_4rth_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_3rd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_2nd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_1st_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            End If
        ElseIf strFY >= "2024-2025" Then
            db_1st_limitAmt = 300000
            db_1st_limitRate = 0.05
            db_2nd_limitAmt = 700000
            db_2nd_limitRate = 0.1
            db_3rd_limitAmt = 1000000
            db_3rd_limitRate = 0.15
            db_4rth_limitAmt = 1200000
            db_4rth_limitRate = 0.2
            db_5th_limitAmt = 1500000
            db_5th_limitRate = 0.3
            db_considered_limitAmt = dblTaxableIncome
            If db_considered_limitAmt > db_5th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_4rth_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_3rd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_2nd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_1st_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            End If
        ElseIf strFY >= "2023-2024" Then
            db_1st_limitAmt = 300000
            db_1st_limitRate = 0.05
            db_2nd_limitAmt = 600000
            db_2nd_limitRate = 0.1
            db_3rd_limitAmt = 900000
            db_3rd_limitRate = 0.15
            db_4rth_limitAmt = 1200000
            db_4rth_limitRate = 0.2
            db_5th_limitAmt = 1500000
            db_5th_limitRate = 0.3
            db_considered_limitAmt = dblTaxableIncome
            If db_considered_limitAmt > db_5th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_4rth_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_3rd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_2nd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_1st_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            End If
        Else
            db_1st_limitAmt = 250000
            db_1st_limitRate = 0.05
            db_2nd_limitAmt = 500000
            db_2nd_limitRate = 0.1
            db_3rd_limitAmt = 750000
            db_3rd_limitRate = 0.15
            db_4rth_limitAmt = 1000000
            db_4rth_limitRate = 0.2
            db_5th_limitAmt = 1250000
            db_5th_limitRate = 0.25
            db_6th_limitAmt = 1500000
            db_6th_limitRate = 0.3
            db_considered_limitAmt = dblTaxableIncome
            If db_considered_limitAmt > db_6th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_6th_limitAmt) * db_6th_limitRate + (db_6th_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_5th_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_5th_limitAmt) * db_5th_limitRate + (db_5th_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_4rth_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_4rth_limitAmt) * db_4rth_limitRate + (db_4rth_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_3rd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_3rd_limitAmt) * db_3rd_limitRate + (db_3rd_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_2nd_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_2nd_limitAmt) * db_2nd_limitRate + (db_2nd_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            ElseIf db_considered_limitAmt > db_1st_limitAmt Then
                CalculateTaxUnderSec115BAC = ((db_considered_limitAmt - db_1st_limitAmt) * db_1st_limitRate)
            End If
        End If
    End Function

End Class
