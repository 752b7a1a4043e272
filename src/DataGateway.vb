' Static helpers send SQL text or a stored-procedure name to the shared SQL Server connection
' `TPDNF.cnTPTDS`, and return either a DataTable or a count of affected rows. Every query method
' first calls CheckDatabaseConnection, which creates or reopens that shared connection when
' needed. Errors go to an On Error handler that shows a message box, and the method then returns
' its default value: an empty DataTable, zero, or an empty string. Callers therefore cannot tell a
' failure apart from an empty result. Two instance methods build lists of year-range strings from
' a given year up to the current year.
Imports System.Data.SqlClient

Imports TaxProUpdate.Utility

Public Class DataGateway

    ''' <summary>
    ''' Returns the connection string stored in TPDNF; if reading it raises an error, the message is
    ''' shown and an empty string is returned.
    ''' </summary>
    Shared ReadOnly Property ConnectionStringMaster As String
        Get
            On Error GoTo L1
            Dim strReturn As String = ""
            strReturn = TPDNF.strRegConnectionString
L0:
            Return strReturn
L1:
            MsgBox(Err.Description, MsgBoxStyle.Information)
            Resume L0
        End Get
    End Property


    ''' <summary>
    ''' Creates and opens the connection when it is Nothing, and disposes and replaces it when its
    ''' state is Closed or Broken. Any other state is left alone. Both branches use the same
    ''' connection string. An error here only shows a message, so the caller carries on with
    ''' whatever connection exists and fails in its own handler.
    ''' </summary>
    Public Shared Sub CheckDatabaseConnection(Optional ByVal IsMySQL As Boolean = False)
        On Error GoTo L1
        If IsMySQL Then
            If TPDNF.cnTPTDSMySQL Is Nothing Then
                TPDNF.cnTPTDSMySQL = New MySql.Data.MySqlClient.MySqlConnection(TPDNF.strRegConnectionString)
                TPDNF.cnTPTDSMySQL.Open()
            Else
                If TPDNF.cnTPTDSMySQL.State = ConnectionState.Closed Or TPDNF.cnTPTDSMySQL.State = ConnectionState.Broken Then
                    TPDNF.cnTPTDSMySQL.Dispose()
                    TPDNF.cnTPTDSMySQL = New MySql.Data.MySqlClient.MySqlConnection(TPDNF.strRegConnectionString)
                    TPDNF.cnTPTDSMySQL.Open()
                End If
            End If
        Else
            If TPDNF.cnTPTDS Is Nothing Then
                TPDNF.cnTPTDS = New System.Data.SqlClient.SqlConnection(TPDNF.strRegConnectionString)
                TPDNF.cnTPTDS.Open()
            Else
                If TPDNF.cnTPTDS.State = ConnectionState.Closed Or TPDNF.cnTPTDS.State = ConnectionState.Broken Then
                    TPDNF.cnTPTDS.Dispose()
                    TPDNF.cnTPTDS = New System.Data.SqlClient.SqlConnection(TPDNF.strRegConnectionString)
                    TPDNF.cnTPTDS.Open()
                End If
            End If
        End If
L0:
        Exit Sub


L1:
        MsgBox("CheckDatabaseConnection : " & Err.Description, MsgBoxStyle.Information)
        Resume L0
    End Sub

    ''' <summary>
    ''' Returns the first table filled by the adapter only when it has at least one row. An empty
    ''' result, or an error, gives a new DataTable with no columns, so callers cannot read the
    ''' schema of an empty result.
    ''' </summary>
    Public Shared Function GetDataFromDatasetMaster(ByVal queryName As String) As DataTable
        Dim dtToReturn As New DataTable
        On Error GoTo L1

        CheckDatabaseConnection()

        ' The connection is already open at this point, so Fill leaves it open afterwards instead
        ' of closing it.
        Dim daData As New SqlDataAdapter(queryName, TPDNF.cnTPTDS)
        Dim DsData As New DataSet()
        daData.SelectCommand.CommandType = CommandType.Text
        daData.Fill(DsData)

        If (Not (DsData) Is Nothing) Then
            If (DsData.Tables.Count > 0) Then
                If (DsData.Tables(0).Rows.Count > 0) Then
                    dtToReturn = DsData.Tables(0)
                End If
            End If
        End If
L0:
        Return dtToReturn
L1:
        MsgBox("Error : DataGateway - GetDataFromDatasetMaster :- " & vbCrLf & Err.Description)
        Resume L0
    End Function

    ''' <summary>
    ''' Works the same way as GetDataFromDatasetMaster, but treats queryName as a stored-procedure
    ''' name called with no parameters.
    ''' </summary>
    Public Shared Function GetDataFromDatasetMasterUsingSP(ByVal queryName As String) As DataTable
        Dim dtToReturn As New DataTable
        On Error GoTo L1


        CheckDatabaseConnection()
        Dim daData As New SqlDataAdapter(queryName, TPDNF.cnTPTDS)
        Dim DsData As New DataSet()
        daData.SelectCommand.CommandType = CommandType.StoredProcedure
        daData.Fill(DsData)
        If (Not (DsData) Is Nothing) Then
            If (DsData.Tables.Count > 0) Then
                If (DsData.Tables(0).Rows.Count > 0) Then
                    dtToReturn = DsData.Tables(0)
                End If
            End If
        End If
L0:
        Return dtToReturn
L1:
        MsgBox("Error at DataGeteway : GetDataFromDatasetMasterUsingSP -> " & Err.Description, MsgBoxStyle.Information)
        Resume L0
    End Function

    ''' <summary>
    ''' recordsAffected stays 0 when an error is raised. ExecuteNonQuery returns -1 for statements
    ''' other than INSERT, UPDATE or DELETE.
    ''' </summary>
    Public Shared Function ExecuteQueryMaster(ByVal queryName As String) As Integer
        On Error GoTo L1

        Dim recordsAffected As Integer
        CheckDatabaseConnection()
        Dim cmdData As New SqlCommand(queryName, TPDNF.cnTPTDS)
        cmdData.CommandType = CommandType.Text
        cmdData.CommandText = queryName
        recordsAffected = cmdData.ExecuteNonQuery()
L0:
        Return recordsAffected
L1:
        MsgBox("Error : DataGateway - ExecuteQueryMaster :- " & vbCrLf & Err.Description)
        Resume L0
    End Function



    Public Shared Function GetDataFromReaderMaster(ByVal queryName As String) As DataTable
        Dim dtData As New DataTable
        Dim DrData As SqlDataReader

        On Error GoTo L1
        CheckDatabaseConnection()
        Dim cmdData As New SqlCommand(queryName, TPDNF.cnTPTDS)
        cmdData.CommandType = CommandType.Text
        ' With CloseConnection, closing the reader below also closes the shared cnTPTDS. The next
        ' CheckDatabaseConnection then finds it Closed, disposes it and opens a new one.
        DrData = cmdData.ExecuteReader(CommandBehavior.CloseConnection)
        ' When there are no rows, dtData is returned with no columns.
        If (DrData.HasRows = True) Then
            dtData.Load(DrData)
        End If
        DrData.Close()
L0:
        Return dtData
L1:
        MsgBox("Error : DataGateway - GetDataFromReaderMaster :- " & vbCrLf & Err.Description)
        Resume L0
    End Function

    Public Shared Function ExecuteTableQueryMaster(ByVal objDt As DataTable) As Integer
        Dim recordsAffected As Integer
        On Error GoTo L1
        CheckDatabaseConnection()
        Dim cmdBuilder As New SqlCommandBuilder
        Dim ds As New DataSet
        Dim sda As SqlDataAdapter
        sda = New SqlDataAdapter("TableData", TPDNF.cnTPTDS)
        If (ds.HasChanges = True) Then
            Dim objCmdbuider As New SqlCommandBuilder(sda)
            sda.Update(ds)
        End If

L0:
        Return recordsAffected
L1:
        MsgBox("Error : DataGateway - ExecuteTableQueryMaster :- " & vbCrLf & Err.Description)
        Resume L0
    End Function


    ''' <summary>
    ''' Works the same way as GetDataFromDatasetMaster, including returning a column-less table when
    ''' there are no rows.
    ''' </summary>
    Public Shared Function GetDataFromDatasetTDS(ByVal queryName As String) As DataTable
        Dim dtToReturn As New DataTable
        On Error GoTo L1

        CheckDatabaseConnection()

        Dim daData As New SqlDataAdapter(queryName, TPDNF.cnTPTDS)
        Dim DsData As New DataSet()
        daData.SelectCommand.CommandType = CommandType.Text
        daData.Fill(DsData)
        If (Not (DsData) Is Nothing) Then
            If (DsData.Tables.Count > 0) Then
                If (DsData.Tables(0).Rows.Count > 0) Then
                    dtToReturn = DsData.Tables(0)
                End If
            End If
        End If
L0:
        Return dtToReturn
L1:
        MsgBox("Error : DataGateway - GetDataFromDatasetTDS :- " & vbCrLf & Err.Description)
        Resume L0
    End Function

    ''' <summary>
    ''' The handler has no Resume and falls through to End Function, so after an error the function
    ''' returns 0, the default for Integer.
    ''' </summary>
    Public Shared Function ExecuteQueryTDS(ByVal queryName As String) As Integer
        On Error GoTo L0

        CheckDatabaseConnection()
        Dim cmdData As New SqlCommand(queryName, TPDNF.cnTPTDS)
        cmdData.CommandType = CommandType.Text
        Return cmdData.ExecuteNonQuery()
L0:
        MsgBox("Error : DataGateway - ExecuteQueryTDS :- " & vbCrLf & Err.Description)

    End Function

    Public Shared Function GetDataFromReaderTDS(ByVal queryName As String) As DataTable
        Dim dtData As New DataTable


        Dim drData As SqlDataReader = Nothing
        On Error GoTo L1
        CheckDatabaseConnection()
        Dim cmdData As New SqlCommand(queryName, TPDNF.cnTPTDS)

        cmdData.CommandType = CommandType.Text
        ' Default behaviour keeps the shared connection open after the reader closes, unlike
        ' GetDataFromReaderMaster.
        drData = cmdData.ExecuteReader(CommandBehavior.Default)
        If drData.HasRows Then
            dtData.Load(drData)
        End If
        drData.Close()

L0:
        Return dtData
L1:
        MsgBox("Error : DataGateway - GetDataFromReaderTDS :- " & vbCrLf & Err.Description)
        Resume L0
    End Function


    ''' <summary>
    ''' Builds ascending "year - year+1" strings from givenYear - 12 through the current year. For
    ''' example, with givenYear 2020 and a current year of 2024, the loop runs from 2008 to 2024 and
    ''' gives 17 entries, from "2008 - 2009" to "2024 - 2025". If givenYear - 12 is later than the
    ''' current year, the list is empty.
    ''' </summary>
    Public Function GetFinYear(ByVal givenYear As Integer) As List(Of String)
        Dim FyList As New List(Of String)
        On Error GoTo L1
        Dim FirstFinYear As Integer = givenYear - 12

        For i As Integer = FirstFinYear To DateTime.Now.Year
            FyList.Add(i.ToString + " - " + (i + 1).ToString)
            givenYear = givenYear + 1
        Next
L0:
        Return FyList
L1:
        MsgBox("Error : DataGateway - GetFinYear :- " & vbCrLf & Err.Description)
        Resume L0
    End Function

    ''' <summary>
    ''' Runs one year further than GetFinYear, then reverses the list so the newest range comes
    ''' first. For example, with givenYear 2020 and a current year of 2024, i runs from 2008 to 2025
    ''' and gives 18 entries, from "2025 - 2026" down to "2008 - 2009".
    ''' </summary>
    Public Function GetAssYear(ByVal givenYear As Integer) As List(Of String)
        Dim AssList As New List(Of String)
        On Error GoTo L1
        Dim FirstAssYear As Integer = givenYear - 12
        For i As Integer = FirstAssYear To DateTime.Now.Year + 1
            AssList.Add(i.ToString + " - " + (i + 1).ToString)
            givenYear = givenYear + 1
        Next
        ' The in-place Reverse puts the latest range at index 0.
        AssList.Reverse()
L0:
        Return AssList
L1:
        MsgBox("Error : DataGateway - GetAssYear :- " & vbCrLf & Err.Description)
        Resume L0
    End Function

End Class
