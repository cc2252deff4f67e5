' Reads rows of the tbSchedules table into typed ADO.NET containers: a clsDstbSchedules dataset, a
' clsDttbSchedules table, or a single clsDrtbSchedules row. Every method selects the same nine
' columns and differs only in how the WHERE and ORDER BY clauses are formed and in who supplies
' the connection. The dataset methods open and close their own connection from
' g_strConnectionString, while the row and table methods run on a connection the caller passes in
' and keeps. Filters come either from a schedule Guid or from SqlParameter objects whose names
' double as column names. Every failure except a thread abort is rethrown as an
' ApplicationException that carries the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Valtatia.ResourceManagementSystem.clsDbtbBase
Imports Infragistics.Win.UltraWinEditors

#Region "Schedules Data Binding Class"
Partial Friend NotInheritable Class clsDbtbSchedules
    ''' <summary>
    ''' Returns schedules filtered by any number of parameters and sorted by strOrderBy, on a
    ''' connection it opens itself. String-valued parameters are matched with LIKE and all others
    ''' with equality, so one call can mix text patterns and exact keys.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbSchedules

        Try
            ' Holds one predicate per parameter; they are joined with AND, so a row is returned
            ' only when every condition holds.
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            ' Each parameter name must be "@" followed by a real column of tbSchedules, because
            ' the column in the predicate is taken straight from it. For example, @RigName with
            ' value "North%" gives "[RigName] LIKE @RigName", and @IsActive with value True gives
            ' "[IsActive] = @IsActive".
            For Each sp As SqlParameter In aspParams
                ' This check sits inside the Try, so its ApplicationException is caught below and
                ' wrapped again with the table error prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice rests on the runtime type of Value: a Guid, Boolean or date takes
                ' equality. A DBNull value also takes equality, which under default ANSI null
                ' handling matches no rows.
                If TypeOf sp.Value Is String Then
                    ' Trim with "@" strips that character from both ends, turning "@RigName" into
                    ' "RigName" for the bracketed column. Wildcards come only from the value
                    ' itself: "North%" matches names starting with North, while "North" with no
                    ' wildcard matches like equality.
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            ' With no parameters the WHERE clause is left out and the whole table is read.
            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            ' strOrderBy is appended verbatim, so it must already be a valid T-SQL sort list such
            ' as "[RigName] ASC, [CreatedDate] DESC". An empty string leaves a bare ORDER BY and
            ' the query fails.
            strSQLCmd &= " ORDER BY " & strOrderBy

            ' The connection is created and opened per call and released by the Using block, so no
            ' connection outlives this method.
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    ' AddRange attaches the caller's own parameter objects. ADO.NET lets a
                    ' SqlParameter belong to only one command's collection, so pass new parameter
                    ' instances on each call rather than ones already given to another command.
                    dataAdapterCmd.Parameters.AddRange(aspParams)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        ' Create and fill the dataset
                        Dim dstSchedules As New clsDstbSchedules
                        ' Fill puts the rows into the table named tbSchedules inside the dataset,
                        ' creating it if absent. A query with no matches still returns the
                        ' dataset, just with no rows.
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        ' Assigning to the function name sets the return value. The Using blocks
                        ' then dispose the adapter, command and connection, which the filled
                        ' dataset no longer needs because it holds its rows in memory.
                        GetDataSetLikeSort = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it isn't buried inside the wrapper below;
            ' the runtime would raise it again at the end of the handler in any case.
            Throw
        Catch ex As Exception
            ' Wraps any connection, SQL or validation error and keeps the original as
            ' InnerException, so callers see both the table context and the underlying cause.
            Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows whose ScheduleID equals the given Guid into a new dataset on its own
    ''' connection. An unknown ID yields an empty dataset, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal guidScheduleID As System.Guid) As clsDstbSchedules

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE " & _
                                                        "[ScheduleID] = @ScheduleID"

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    ' AddWithValue infers the SQL type from the Guid, so it is sent as
                    ' uniqueidentifier to match the ScheduleID comparison.
                    dataAdapterCmd.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        ' Create and fill the dataset
                        Dim dstSchedules As New clsDstbSchedules
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        GetDataSet = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Does the same ID lookup as GetDataSet(Guid) with strOrderBy appended after the WHERE clause.
    ''' The sort only changes the result when more than one row shares the ID, and strOrderBy
    ''' follows the same rules as in GetDataSetLikeSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidScheduleID As System.Guid) As clsDstbSchedules

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE " & _
                                                        "[ScheduleID] = @ScheduleID ORDER BY " & strOrderBy

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    dataAdapterCmd.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        ' Create and fill the dataset
                        Dim dstSchedules As New clsDstbSchedules
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        GetDataSetSort = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Issues the same query as GetDataSet(Guid) and returns the same dataset type; only the prefix
    ''' of the error message differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal guidScheduleID As System.Guid) As clsDstbSchedules

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE " & _
                                                        "[ScheduleID] = @ScheduleID"

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    dataAdapterCmd.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        Dim dstSchedules As New clsDstbSchedules
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        GetRecord = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds an equality-only filter from the parameters, strings included, so a value such as
    ''' "North%" is compared literally rather than as a pattern. No ORDER BY is added, so row order
    ''' is whatever the server returns.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDstbSchedules

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' With @RigID and @IsActive the statement ends "WHERE [RigID] = @RigID AND
                ' [IsActive] = @IsActive".
                lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' An empty ParamArray adds no WHERE clause and returns every row of the table.
            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    dataAdapterCmd.Parameters.AddRange(aspParams)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        ' Create and fill the dataset
                        Dim dstSchedules As New clsDstbSchedules
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        GetRecord = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same LIKE-or-equality split as GetDataSetLikeSort but adds no sorting. Given only
    ''' non-string parameters it builds the same query as GetRecord(ParamArray).
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbSchedules

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using dataAdapterCmd As New SqlCommand(strSQLCmd, Connection)
                    dataAdapterCmd.Parameters.AddRange(aspParams)
                    Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                        ' Create and fill the dataset
                        Dim dstSchedules As New clsDstbSchedules
                        dataAdapter.Fill(dstSchedules, "tbSchedules")
                        GetRecordLike = dstSchedules
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
                Connection.Close()
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table on the caller's connection and returns only its first row, or Nothing
    ''' when the table is empty. With no ORDER BY, which row comes first is up to the server.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrtbSchedules
        Dim drtb As clsDrtbSchedules = Nothing

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            ' There is no Open or Close here. SqlDataAdapter.Fill opens a closed connection itself
            ' and closes it again afterwards, and leaves an already open connection open, so the
            ' caller's connection state is unchanged.
            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    ' The table is disposed at End Using while the returned row still points to
                    ' it. Disposing a DataTable does not clear its rows, so the row's values stay
                    ' readable.
                    Using dttb As New clsDttbSchedules
                        dataAdapter.Fill(dttb)
                        If dttb.Rows.Count > 0 Then
                            ' Only the first row is kept; any further rows the query returned are
                            ' discarded with the table.
                            drtb = CType(dttb.Rows(0), clsDrtbSchedules)
                        End If
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        ' Nothing signals that no row matched, so callers must test for it before reading any
        ' column.
        Return drtb
    End Function

    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrtbSchedules
        Dim drtb As clsDrtbSchedules = Nothing

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                ' As in the other methods, the caller's parameter objects become part of this
                ' command's collection.
                dataAdapterCmd.Parameters.AddRange(aspParams)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    Using dttb As New clsDttbSchedules
                        dataAdapter.Fill(dttb)
                        If dttb.Rows.Count > 0 Then
                            drtb = CType(dttb.Rows(0), clsDrtbSchedules)
                        End If
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drtb

    End Function

    ''' <summary>
    ''' Matches string parameters with LIKE and the rest with equality, then returns only the first
    ''' match. A pattern that fits several rows still yields a single row, chosen by server order.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrtbSchedules
        Dim drtb As clsDrtbSchedules = Nothing

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                dataAdapterCmd.Parameters.AddRange(aspParams)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    Using dttb As New clsDttbSchedules
                        dataAdapter.Fill(dttb)
                        If dttb.Rows.Count > 0 Then
                            drtb = CType(dttb.Rows(0), clsDrtbSchedules)
                        End If
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drtb

    End Function

    ''' <summary>
    ''' Looks up one schedule by ScheduleID on the caller's connection and returns Nothing when the
    ''' ID is not found.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidScheduleID As System.Guid) As clsDrtbSchedules
        Dim drtb As clsDrtbSchedules = Nothing

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE " & _
                                                        "[ScheduleID] = @ScheduleID"

            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                dataAdapterCmd.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    Using dttb As New clsDttbSchedules
                        dataAdapter.Fill(dttb)
                        If dttb.Rows.Count > 0 Then
                            drtb = CType(dttb.Rows(0), clsDrtbSchedules)
                        End If
                    End Using ' Automatically disposed
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drtb
    End Function

    ''' <summary>
    ''' Returns every row of the table, unsorted, in a new typed table read on the caller's
    ''' connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDttbSchedules

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    ' Fill the datatable
                    Dim dttb As New clsDttbSchedules
                    dataAdapter.Fill(dttb)
                    ' Unlike in GetDataRow, the table is not wrapped in a Using block, because it
                    ' is handed back to the caller, who then owns it.
                    GetDataTable = dttb
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns every row sorted by strOrderBy on the caller's connection. The sort text follows the
    ''' same rules as in GetDataSetLikeSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDttbSchedules

        Try
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            ' With no WHERE clause, ORDER BY follows the FROM clause directly.
            strSQLCmd &= " ORDER BY " & strOrderBy

            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    ' Fill the datatable
                    Dim dttb As New clsDttbSchedules
                    dataAdapter.Fill(dttb)
                    GetDataTableSort = dttb
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters by equality, unsorted, on the caller's connection.
    ''' An empty ParamArray returns the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbSchedules

        Try
            Dim lstWhereClause As New List(Of String)
            Dim strSQLCmd As String = "SELECT [ScheduleID], [JobStageID], [RigID], " & _
                                                        "[RigName], [IsActive], [CreatedBy], [ModifiedBy], " & _
                                                        "[CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstWhereClause.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCmd &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            Using dataAdapterCmd As New SqlCommand(strSQLCmd, scConnection)
                ' The parameter values stay with the caller's objects, so the WHERE clause built
                ' above and these parameters must come from the same array.
                dataAdapterCmd.Parameters.AddRange(aspParams)
                Using dataAdapter As New SqlDataAdapter(dataAdapterCmd)
                    ' Fill the datatable
                    Dim dttb As New clsDttbSchedules
                    dataAdapter.Fill(dttb)
                    GetDataTable = dttb
                End Using ' Automatically disposed
            End Using ' Automatically disposed
        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

    End Function


End Class
#End Region
