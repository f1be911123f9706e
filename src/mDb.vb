Imports System.Data
Imports System.Data.OleDb

Module mDb

    ''' <summary>
    ''' One shared connection, command and adapter serve every method below, and each call
    ''' overwrites cmDb.CommandText, so calls must not overlap.
    ''' </summary>
    Public cnDb As OleDbConnection = New OleDbConnection
    Public cmDb As OleDbCommand = New OleDbCommand
    Public daDb As OleDbDataAdapter = New OleDbDataAdapter
    Public dtDb As DataTable = New DataTable

    ''' <summary>
    ''' Holds the result of the latest Select run through Db_Data_Execute or
    ''' Db_Data_ExecuteIsAvailable, and Db_GetCount and the Db_GetData functions read it afterwards.
    ''' </summary>
    Public dtQuery As DataTable = New DataTable

    ''' <summary>
    ''' Must run before the methods that never set cmDb.Connection themselves, which is all of them
    ''' except Db_Data_Open.
    ''' </summary>
    Public Sub Db_Data_Init()
        Db_Data_OpenConnection()
        cmDb.Connection = cnDb
    End Sub

    Public Sub Db_Data_Open(ByVal sSql As String)

        ' Clearing drops the previous rows, since Fill appends to whatever the table already
        ' holds.
        Db_Data_Clear()
        cmDb.Connection = cnDb
        cmDb.CommandText = sSql
        daDb.SelectCommand = cmDb
        daDb.SelectCommand.ExecuteNonQuery()
        daDb.Fill(dtDb)

    End Sub

    Public Sub Db_Data_Clear()
        dtDb.Clear()
    End Sub

    Public Sub Db_Data_Execute(ByVal sSqlType As String, ByVal sSql As String)

        ' Any sSqlType other than the four listed does nothing.
        If sSqlType = "Insert" Then
            cmDb.CommandText = sSql
            daDb.InsertCommand = cmDb
            daDb.InsertCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Update" Then
            cmDb.CommandText = sSql
            daDb.UpdateCommand = cmDb
            daDb.UpdateCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Delete" Then
            cmDb.CommandText = sSql
            daDb.DeleteCommand = cmDb
            daDb.DeleteCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Select" Then
            dtQuery.Clear()
            cmDb.CommandText = sSql
            daDb.SelectCommand = cmDb
            daDb.SelectCommand.ExecuteNonQuery()
            daDb.Fill(dtQuery)
        End If

    End Sub

    Public Sub Db_Data_Execute2(ByVal sSqlType As String, ByVal sSql As String, ByRef dtTable As DataTable)

        If sSqlType = "Insert" Then
            cmDb.CommandText = sSql
            daDb.InsertCommand = cmDb
            daDb.InsertCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Update" Then
            cmDb.CommandText = sSql
            daDb.UpdateCommand = cmDb
            daDb.UpdateCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Delete" Then
            cmDb.CommandText = sSql
            daDb.DeleteCommand = cmDb
            daDb.DeleteCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Select" Then
            ' The caller's table is emptied first, so it ends up holding only this query's rows.
            dtTable.Clear()
            cmDb.CommandText = sSql
            daDb.SelectCommand = cmDb
            daDb.SelectCommand.ExecuteNonQuery()
            daDb.Fill(dtTable)
        End If

    End Sub

    Public Sub Db_Select(ByVal sSql As String, ByRef dtTable As DataTable)

        dtTable.Clear()
        cmDb.CommandText = sSql
        daDb.SelectCommand = cmDb
        daDb.SelectCommand.ExecuteNonQuery()
        daDb.Fill(dtTable)

    End Sub

    Public Function Db_GetDataString(ByVal iIndex As Long, ByVal sSql As String, ByVal sField As String) As String

        Dim dtTemp As DataTable
        dtTemp = New DataTable

        Call Db_Data_Execute2("Select", sSql, dtTemp)
        ' Returns Nothing when the query finds no rows or the field is DBNull, and because the
        ' check only proves that a row exists, iIndex must still be below the row count.
        If dtTemp.Rows.Count > 0 AndAlso Not IsDBNull(dtTemp.Rows(iIndex)(sField)) Then
            Db_GetDataString = dtTemp.Rows(iIndex)(sField)
        End If

    End Function

    Public Function Db_GetDataString2(ByVal iIndex As Long, ByVal sSql As String, ByVal sField As String) As String

        ' Runs the query into the shared dtQuery, so dtQuery and Db_GetCount reflect this result
        ' afterwards.
        If Db_Data_ExecuteIsAvailable("Select", sSql) AndAlso Not IsDBNull(dtQuery.Rows(iIndex)(sField)) Then
            Db_GetDataString2 = dtQuery.Rows(iIndex)(sField)
        End If

    End Function

    Public Function Db_GetDataLong(ByVal iIndex As Long, ByVal sSql As String, ByVal sField As String) As Long

        ' An empty result and a DBNull field both give -1, so a stored -1 looks like no value,
        ' while a field holding 42 in row iIndex returns 42.
        If Db_Data_ExecuteIsAvailable("Select", sSql) Then

            If Not IsDBNull(dtQuery.Rows(iIndex)(sField)) Then
                Db_GetDataLong = dtQuery.Rows(iIndex)(sField)
            Else
                Db_GetDataLong = -1
            End If

        Else
            Db_GetDataLong = -1
        End If

    End Function

    ''' <summary>
    ''' Same as the overload above with the row fixed at 0.
    ''' </summary>
    Public Function Db_GetDataLong(ByVal sSql As String, ByVal sField As String) As Long

        If Db_Data_ExecuteIsAvailable("Select", sSql) Then

            If Not IsDBNull(dtQuery.Rows(0)(sField)) Then
                Db_GetDataLong = dtQuery.Rows(0)(sField)
            Else
                Db_GetDataLong = -1
            End If

        Else
            Db_GetDataLong = -1
        End If

    End Function

    Public Function Db_IsAvailable(ByVal sSql As String) As Boolean

        Db_IsAvailable = False
        ' Leaves the rows in dtQuery, so a following Db_GetCount returns how many rows this query
        ' matched.
        Call Db_Data_Execute("Select", sSql)
        If dtQuery.Rows.Count > 0 Then
            Db_IsAvailable = True
        End If

    End Function

    ''' <summary>
    ''' Only meaningful after a Select has filled dtQuery, because it just counts that table's rows.
    ''' </summary>
    Public Function Db_GetCount() As Long
        Db_GetCount = dtQuery.Rows.Count
    End Function

    Public Function Db_Data_ExecuteIsAvailable(ByVal sSqlType As String, ByVal sSql As String) As Boolean

        ' Here an insert is requested with "Add" rather than "Insert", and for the three
        ' non-Select types the function returns the default False.
        If sSqlType = "Add" Then
            cmDb.CommandText = sSql
            daDb.InsertCommand = cmDb
            daDb.InsertCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Update" Then
            cmDb.CommandText = sSql
            daDb.UpdateCommand = cmDb
            daDb.UpdateCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Delete" Then
            cmDb.CommandText = sSql
            daDb.DeleteCommand = cmDb
            daDb.DeleteCommand.ExecuteNonQuery()
        ElseIf sSqlType = "Select" Then

            Db_Data_ExecuteIsAvailable = False
            dtQuery.Clear()
            cmDb.CommandText = sSql
            daDb.SelectCommand = cmDb
            daDb.SelectCommand.ExecuteNonQuery()
            daDb.Fill(dtQuery)

            ' A Select matching 3 rows gives True, while 0 rows leaves the False set above.
            If dtQuery.Rows.Count > 0 Then
                Db_Data_ExecuteIsAvailable = True
            End If

        End If

    End Function

    Public Sub Db_Data_OpenConnection()

        Dim sDirectory As String

        ' A gsDbMode other than "Local" or "Release" leaves sDirectory unset, so the data source
        ' becomes just "\ContactPro.dat".
        If gsDbMode = "Local" Then
            sDirectory = System.IO.Directory.GetCurrentDirectory()
        ElseIf gsDbMode = "Release" Then
            sDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        End If

        ' Only a closed connection gets a new connection string and is opened, so calling this
        ' again while it is open changes nothing.
        If cnDb.State = ConnectionState.Closed Then
            cnDb.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sDirectory & "\ContactPro.dat"
            cnDb.Open()
        End If

    End Sub

    Public Sub Db_Data_Close()

    End Sub

End Module
