' Holds three frmMain members used around a processing run: a lookup that turns a fiscal year,
' quarter, deductor type, optional state code and return form into a due-date string; a demo-use
' counter update; and the Start Processing button handler. GetReturnDueDate works only on its
' arguments and reports errors in a message box. UpdateCounter uses the form field intDemoCounter.
' It increments the field, shows the attempts left against a limit of 10, and stores the new
' value, encrypted, in an XML file in the Windows system folder. The click handler disposes the
' dataset and table left from the previous run, clears the status box and passes control to
' ProcessReturnFileForDefaults.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns dates as dd/MM/yyyy strings. Q1 and Q2 take the year from the first four characters
    ''' of strFY, and Q3 and Q4 take it from the last four. So for "2017-2018", a 24Q return gives
    ''' "31/07/2017" for Q1 and "31/05/2018" for Q4. strFY must be in yyyy-yyyy form for this
    ''' slicing and for the string comparisons below.
    ''' </summary>
    Private Function GetReturnDueDate(strFY As String, strQuarter As String, strDeductorType As String, Optional strStateCode As String = "", Optional strReturnForm As String = "") As String
        On Error GoTo Err_Handler

        ' Preset to empty, so a quarter other than Q1 to Q4 (which matches no Case) returns an
        ' empty string, as does any error caught below.
        GetReturnDueDate = ""
        Select Case strQuarter
            Case "Q1"
                ' Deductor types "A" and "S" get their own branch; for Q1 it differs from the
                ' other branch only by the extra 2013-2014 date.
                If strDeductorType = "A" Or strDeductorType = "S" Then
                    ' Exact-year cases must stay above the strFY >= "2016-2017" test, because
                    ' every later year also passes that test. Moving "2023-2024" below it would
                    ' give 27EQ 15/07/2023 and other non-24Q forms 31/07/2023 instead of
                    ' 30/09/2023.
                    If strFY = "2020-2021" Then
                        GetReturnDueDate = "31/03/2021"
                    ElseIf strFY = "2013-2014" Then
                        GetReturnDueDate = "31/03/2014"
                    ElseIf strFY = "2023-2024" Then
                        If strReturnForm = "24Q" Then
                            GetReturnDueDate = "31/07/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "30/09/" & strFY.Substring(0, 4)
                        End If
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/07/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "31/07/" & strFY.Substring(0, 4)
                        End If
                    Else
                        ' An empty strFY, or one shorter than four characters, reaches here and
                        ' makes Substring throw. The handler then shows a message and the result
                        ' stays empty.
                        GetReturnDueDate = "15/07/" & strFY.Substring(0, 4)
                    End If
                Else
                    If strFY = "2020-2021" Then
                        GetReturnDueDate = "31/03/2021"
                    ElseIf strFY = "2023-2024" Then
                        If strReturnForm = "24Q" Then
                            GetReturnDueDate = "31/07/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "30/09/" & strFY.Substring(0, 4)
                        End If
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/07/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "31/07/" & strFY.Substring(0, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/07/" & strFY.Substring(0, 4)
                    End If
                End If
            Case "Q2"
                If strDeductorType = "A" Or strDeductorType = "S" Then
                    ' Checked first in both deductor branches, so 26Q for 2022-2023 gets
                    ' 30/11/2022 before any other year rule is tried.
                    If strReturnForm = "26Q" And strFY = "2022-2023" Then
                        GetReturnDueDate = "30/11/" & strFY.Substring(0, 4)
                    ElseIf strFY = "2020-2021" Then
                        GetReturnDueDate = "31/03/2021"
                    ElseIf strFY = "2013-2014" Or strFY = "2012-2013" Then
                        GetReturnDueDate = "31/03/2014"
                    ElseIf strFY = "2014-2015" And (strStateCode = "02" Or strStateCode = "14" Or strStateCode = "24" Or strStateCode = "36") Then
                        GetReturnDueDate = "07/11/" & strFY.Substring(0, 4)
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/10/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "31/10/" & strFY.Substring(0, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/10/" & strFY.Substring(0, 4)
                    End If
                Else
                    If strReturnForm = "26Q" And strFY = "2022-2023" Then
                        GetReturnDueDate = "30/11/" & strFY.Substring(0, 4)
                    ElseIf strFY = "2020-2021" Then
                        GetReturnDueDate = "31/03/2021"
                    ElseIf strFY = "2014-2015" And (strStateCode = "02" Or strStateCode = "14" Or strStateCode = "24" Or strStateCode = "36") Then
                        GetReturnDueDate = "31/10/" & strFY.Substring(0, 4)
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/10/" & strFY.Substring(0, 4)
                        Else
                            GetReturnDueDate = "31/10/" & strFY.Substring(0, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/10/" & strFY.Substring(0, 4)
                    End If
                End If
            Case "Q3"
                If strDeductorType = "A" Or strDeductorType = "S" Then
                    ' Both 2012-2013 and 2013-2014 map to the same fixed date, 31/03/2014.
                    If strFY = "2013-2014" Or strFY = "2012-2013" Then
                        GetReturnDueDate = "31/03/2014"
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/01/" & Strings.Right(strFY, 4)
                        Else
                            GetReturnDueDate = "31/01/" & Strings.Right(strFY, 4)
                        End If
                    Else
                        ' An empty strFY reaches here, since it fails the comparison above.
                        ' Strings.Right does not throw on short strings, so the result is "15/01/"
                        ' rather than an error.
                        GetReturnDueDate = "15/01/" & Strings.Right(strFY, 4)
                    End If
                Else
                    If strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/01/" & Strings.Right(strFY, 4)
                        Else
                            GetReturnDueDate = "31/01/" & Strings.Right(strFY, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/01/" & Strings.Right(strFY, 4)
                    End If
                End If
            Case "Q4"
                If strDeductorType = "A" Or strDeductorType = "S" Then
                    If strFY = "2012-2013" Then
                        GetReturnDueDate = "31/03/2014"
                    ElseIf strFY = "2020-2021" And strReturnForm <> "27EQ" Then
                        GetReturnDueDate = "15/07/" & Strings.Right(strFY, 4)
                    ElseIf strFY = "2019-2020" Then
                        ' 2019-2020 gives 15/07/2020 here but 31/07/2020 for other deductor types.
                        GetReturnDueDate = "15/07/" & Strings.Right(strFY, 4)
                    ElseIf strFY = "2018-2019" Then
                        ' For 2018-2019, state code "24" gives 30/06/2019 to every form except
                        ' 27EQ. Other codes give 30/06 only to 24Q and 31/05 to the remaining
                        ' non-27EQ forms.
                        If strStateCode = "24" Then
                            If strReturnForm = "27EQ" Then
                                GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                            Else
                                GetReturnDueDate = "30/06/" & Strings.Right(strFY, 4)
                            End If
                        Else
                            If strReturnForm = "27EQ" Then
                                GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                            Else
                                If strReturnForm = "24Q" Then
                                    GetReturnDueDate = "30/06/" & Strings.Right(strFY, 4)
                                Else
                                    GetReturnDueDate = "31/05/" & Strings.Right(strFY, 4)
                                End If
                            End If
                        End If
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                        Else
                            GetReturnDueDate = "31/05/" & Strings.Right(strFY, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                    End If
                Else
                    ' The same 2020-2021 rule as above: 27EQ falls through to the >= branch and
                    ' gets 15/05/2021.
                    If strFY = "2020-2021" And strReturnForm <> "27EQ" Then
                        GetReturnDueDate = "15/07/" & Strings.Right(strFY, 4)
                    ElseIf strFY = "2019-2020" Then
                        GetReturnDueDate = "31/07/" & Strings.Right(strFY, 4)
                    ElseIf strFY = "2018-2019" Then
                        If strStateCode = "24" Then
                            If strReturnForm = "27EQ" Then
                                GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                            Else
                                GetReturnDueDate = "30/06/" & Strings.Right(strFY, 4)
                            End If
                        Else
                            If strReturnForm = "27EQ" Then
                                GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                            Else
                                If strReturnForm = "24Q" Then
                                    GetReturnDueDate = "30/06/" & Strings.Right(strFY, 4)
                                Else
                                    GetReturnDueDate = "31/05/" & Strings.Right(strFY, 4)
                                End If
                            End If
                        End If
                    ElseIf strFY >= "2016-2017" Then
                        If strReturnForm = "27EQ" Then
                            GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                        Else
                            GetReturnDueDate = "31/05/" & Strings.Right(strFY, 4)
                        End If
                    Else
                        GetReturnDueDate = "15/05/" & Strings.Right(strFY, 4)
                    End If
                End If
        End Select
Exit_Here:
        Exit Function
Err_Handler:
        ' Shows the error and leaves by Exit_Here, so the caller gets whatever was assigned before
        ' the fault, normally the empty preset.
        MsgBox("Error at GetReturnDueDate : " & Err.Description)
        Resume Exit_Here
    End Function

    ''' <summary>
    ''' The counter is incremented before the file is read, so the in-memory count and the label
    ''' change even when the file cannot be read. Any error here is dropped without a message.
    ''' </summary>
    Private Sub UpdateCounter()
        On Error GoTo Err_Handler
        Dim strFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\ETTDNSYS.xml"
        Dim dtETTDNSYS As New DataTable
        'DataSet To hold records For save
        Dim dsETTDNSYS As New DataSet

        intDemoCounter += 1
        ' With intDemoCounter at 3 on entry, it becomes 4 and the label shows 6 attempts
        ' remaining.
        lblAttempt.Text = "Number of attempt remaining for File processing in demo version is : " & CStr(10 - intDemoCounter).ToString()

        ' ReadXml throws if the file is missing or unreadable, which jumps to the handler and
        ' skips the write.
        dsETTDNSYS.ReadXml(strFilePath)
        dtETTDNSYS = dsETTDNSYS.Tables.Item("ETTDNSYS")

        ' If the file has no ETTDNSYS table, dtETTDNSYS is Nothing and this line raises an error,
        ' so nothing is written. With zero rows, the file is rewritten with its contents
        ' unchanged.
        If dtETTDNSYS.Rows.Count > 0 Then
            'Updating ETTDNSYS DataTable
            dtETTDNSYS.Rows.Item(0)("Counter") = EncryptString(intDemoCounter.ToString())

        End If
        ' Only the ETTDNSYS table is written back, and only the first row's Counter value is ever
        ' changed before the write.
        dsETTDNSYS.Tables("ETTDNSYS").WriteXml(strFilePath)

        dtETTDNSYS.Dispose()
        dsETTDNSYS.Dispose()

Exit_Here:
        Exit Sub
Err_Handler:
        Resume Exit_Here
    End Sub

    ''' <summary>
    ''' Both disposals are guarded against Nothing, so a click made before any earlier run has set
    ''' the fields does not fail. The fields still refer to the disposed objects after disposal.
    ''' </summary>
    Private Sub btnStartProcessing_Click(sender As Object, e As EventArgs) Handles btnStartProcessing.Click
        'Earlier used dataset is disposed here
        If dsPANMaster IsNot Nothing Then
            dsPANMaster.Dispose()
        End If

        ' Cleared before processing starts, so text from the previous run is not left in the
        ' status box.
        txtStatus.Text = ""
        'Earlier used datatable is disposed here
        If dtPANMaster IsNot Nothing Then
            dtPANMaster.Dispose()
        End If

        ' ProcessReturnFileForDefaults is called only after the earlier run's dataset and table
        ' are released and the status box is cleared.
        ProcessReturnFileForDefaults()
    End Sub
End Class
