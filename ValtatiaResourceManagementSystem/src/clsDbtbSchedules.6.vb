' Reads rows of the tbSchedules table into typed ADO.NET containers: a DataSet (clsDstbSchedules),
' a DataTable (clsDttbSchedules) or a single row (clsDrtbSchedules). Every method selects the same
' nine columns. Methods that take SqlParameter values turn each parameter name into a column
' filter, so @RigID becomes [RigID] = @RigID, and join the filters with AND. The Like variants use
' LIKE instead of = when a parameter's value is a String, and the Sort variants append an ORDER BY
' text only after it passes a fixed pattern check. No state is shared between calls, and errors
' other than thread aborts come back wrapped in ApplicationException with a method label and the
' table name.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbtbSchedules
#Region "Methods - Retrieve - GetRecord"

    ''' <summary>
    ''' Returns the matching rows as a typed DataSet, with no transaction on the command. If the
    ''' connection has a pending local SqlTransaction, SqlClient rejects a command whose Transaction
    ''' is not set, so such callers need the overloads that take one. With no parameters there is no
    ''' WHERE clause and the whole table is loaded.
    ''' </summary>
    Friend Overloads Shared Function GetRecord( _
                                byVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDstbSchedules
        ' Everything, including the parameter-name checks below, runs inside this Try. A bad name
        ' therefore reaches the caller wrapped by the general Catch, with
        ' "clsDbtbSchedules.GetRecord: Error retrieving data..." placed before the original
        ' message.
        Try
            ' strSQLSelect collects one "[column] = @name" condition per parameter, in the order
            ' the parameters were passed.
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            ' The filter column comes straight from the parameter name, so each parameter must be
            ' named exactly after a tbSchedules column. A name that matches no column fails only
            ' when the server runs the query.
            For Each spParam In aspParams
                ' The leading '@' is required because the same name is used twice: stripped as the
                ' column and kept as the placeholder. For "RigID" without '@', Trim would leave
                ' "RigID", and the condition would compare the column with an identifier instead
                ' of a parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                ' Trim("@"c) removes '@' from both ends of the name, so "@RigName" gives
                ' "[RigName] = @RigName".
                strSQLSelect.Add( _
                        "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                spParam.ParameterName)
            Next

            ' With two parameters @RigID and @IsActive this appends " WHERE [RigID] = @RigID AND
            ' [IsActive] = @IsActive". With none, strSQL stays the plain SELECT.
            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            ' The statement text and connection are bound here. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, and leaves an already open one open.
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one SqlParameterCollection at a time, so passing
                ' one object to two commands at once fails.
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDstbSchedules
                    ' Fill puts the rows into the DataTable named "tbSchedules" inside the
                    ' DataSet, and creates that table if the DataSet has none by that name.
                    daAdapter.Fill(dsDataSet, "tbSchedules")
                    Return dsDataSet
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it does not appear to callers as an ordinary
            ' data error.
            Throw
        Catch exError As Exception
            ' The inner exception is kept, so the SqlException or validation error stays reachable
            ' through InnerException.
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetRecord: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                                    exError)
        End Try
    End Function

    Friend Overloads Shared Function GetRecordLike( _
                            byVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDstbSchedules
        Try
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                ' The operator is chosen from the runtime type of Value. A Guid, Boolean or date
                ' stays an exact match, and a String value without % or _ behaves like equality.
                If TypeOf (spParam.Value) Is String Then
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spParam.ParameterName)
                Else
                    ' A value of Nothing or DBNull is not a String and lands here as "= @name".
                    ' Under the default ANSI_NULLS setting, that comparison matches no rows.
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                    spParam.ParameterName)
                End If
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDstbSchedules
                    ' The result has the same shape as GetRecord's: the DataSet's "tbSchedules"
                    ' table holds every matching row.
                    daAdapter.Fill(dsDataSet, "tbSchedules")
                    Return dsDataSet
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message label reads GetRecord here too, so the label alone does not tell the two
            ' methods apart.
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetRecord: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                                    exError)
        End Try
    End Function

#End Region

#Region "Methods - Retrieve - GetDataRow"

#Region "Overload 1"
    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The SELECT has
    ''' no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction) _
                            As clsDrtbSchedules

        ' drRow starts as Nothing and is set only when at least one row was read. That is how an
        ' empty result is told apart from a failure, which throws instead.
        Dim drRow As clsDrtbSchedules = Nothing
        Try

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            ' The transaction is passed with the command so the read sees the caller's uncommitted
            ' changes and runs on a connection that has a transaction open.
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Using dtTable As New clsDttbSchedules
                        ' Fill(DataTable) loads every row the query returns, even though only the
                        ' first is kept.
                        daAdapter.Fill(dtTable)

                        ' Rows(0) is a DataRow, and its assignment to clsDrtbSchedules assumes the
                        ' typed table creates rows of that class. If it did not, the conversion
                        ' would throw and be wrapped below. The row is taken before the table's
                        ' Using ends and keeps its reference to that table.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataRow: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try

        ' Reached only when no exception was thrown, so the return value is either the first row
        ' or Nothing.
        Return drRow
    End Function
#End Region

#Region "Overload 2"
    ''' <summary>
    ''' Returns the first row matching all parameter filters (column = value), or Nothing if none
    ''' match. When several rows match, the first one returned by the unordered query is kept. With
    ''' no parameters it acts like the first overload.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDrtbSchedules

        Dim drRow As clsDrtbSchedules = Nothing
        Try

            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                strSQLSelect.Add( _
                        "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                spParam.ParameterName)
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            ' The filtered statement runs inside the caller's transaction, with the parameters
            ' bound by name to the placeholders built above.
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Using dtTable As New clsDttbSchedules
                        daAdapter.Fill(dtTable)

                        ' Only the first row is returned. Callers that expect a unique match, such
                        ' as a filter on ScheduleID, get no signal when more rows matched.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataRow: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try

        Return drRow
    End Function
#End Region

#Region "Overload 3"
    Friend Overloads Shared Function GetDataRowLike( _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDrtbSchedules

        Dim drRow As clsDrtbSchedules = Nothing
        Try

            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                ' As in GetRecordLike, only String values switch to LIKE, so a mixed call with
                ' @RigName = "A%" and @IsActive = True builds "[RigName] LIKE @RigName AND
                ' [IsActive] = @IsActive".
                If TypeOf (spParam.Value) Is String Then
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spParam.ParameterName)
                Else
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                    spParam.ParameterName)
                End If
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Using dtTable As New clsDttbSchedules
                        daAdapter.Fill(dtTable)

                        ' Because wildcard patterns often match many rows, the row kept here is
                        ' simply whichever arrives first.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataRow: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try

        Return drRow
    End Function
#End Region

#Region "Overload 4"
    ''' <summary>
    ''' Looks up one row by its ScheduleID. The statement text is fixed, so no parameter-name checks
    ''' are needed. Nothing is returned when no row has that identifier.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction, _
                            byVal guidScheduleID As Guid _
                            ) As clsDrtbSchedules

        Dim drRow As clsDrtbSchedules = Nothing
        Try

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules] " & _
                                    "WHERE " & _
                                        "[ScheduleID] = @ScheduleID"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers the SQL type from the Guid, so @ScheduleID is sent as
                ' uniqueidentifier. Guid.Empty is sent like any other value and usually matches
                ' nothing.
                cmSelect.Parameters.AddWithValue("@ScheduleID", guidScheduleID)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Using dtTable As New clsDttbSchedules
                        daAdapter.Fill(dtTable)

                        ' At most one row is expected when ScheduleID is the key, but the code
                        ' takes Rows(0) either way.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataRow: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try

        Return drRow
    End Function
#End Region

#End Region

#Region "Methods - Retrieve - GetDataTable"

    ''' <summary>
    ''' Returns every row of tbSchedules as a typed DataTable inside the caller's transaction. An
    ''' empty table gives a table with zero rows, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
                                byVal scConnection As SqlConnection, _
                                byVal stTransaction As SqlTransaction) _
                                            As clsDttbSchedules
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    ' The table is created outside any Using and returned, so the caller owns it
                    ' and its rows.
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbtbSchedules.GetDataTable: " & _
                    "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                                exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows ordered by a caller-supplied ORDER BY text, which is spliced into the SQL
    ''' only after the pattern check passes.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
                                        byVal strOrderBy As String, _
                                        byVal scConnection As SqlConnection, _
                                        byVal stTransaction As SqlTransaction) _
                                                    As clsDttbSchedules
        Try
            ' The pattern accepts only a comma-separated list of names, each plain (\w+) or
            ' bracketed ([Rig Name]), optionally dot-qualified, each with an optional ASC or DESC
            ' in any letter case. For example, "[RigName] DESC, CreatedDate" passes, while text
            ' containing a semicolon, quote or parenthesis fails. Nothing is tested as an empty
            ' string, and empty or all-blank text also matches.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' strOrderBy is concatenated as given, because the check above is the only thing
            ' limiting what can follow ORDER BY.
            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules] " & _
                                    "ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbtbSchedules.GetDataTable: " & _
                    "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                                exError)
        End Try
    End Function

#Region "Overload 1"
    ''' <summary>
    ''' Returns all rows matching every parameter with an exact = comparison, inside the caller's
    ''' transaction. With no parameters it is the same as the unfiltered GetDataTable.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
                                byVal scConnection As SqlConnection, _
                                byVal stTransaction As SqlTransaction, _
                                ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDttbSchedules
        Try
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                ' The name check and the condition are built before anything touches the database,
                ' so a malformed name aborts the call without running a query.
                strSQLSelect.Add( _
                        "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                spParam.ParameterName)
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbtbSchedules.GetDataTable: " & _
                    "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                                exError)
        End Try
    End Function
#End Region

#Region "Overload 2"
    ''' <summary>
    ''' Filters by exact match like the previous overload, then sorts. Parameter names are checked
    ''' before the ORDER BY text, so a call with both faults reports the parameter name first.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
                                        byVal strOrderBy As String, _
                                        byVal scConnection As SqlConnection, _
                                        byVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                                    As clsDttbSchedules
        Try
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                strSQLSelect.Add( _
                        "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                spParam.ParameterName)
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            ' Uses the same pattern as GetDataTableSort, so both methods accept the same ORDER BY
            ' forms.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' ORDER BY is appended after the WHERE clause, giving for example "... FROM
            ' [tbSchedules] WHERE [RigID] = @RigID ORDER BY RigName DESC".
            strSQL &= " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataTable: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try
    End Function
#End Region

#Region "Overload 3"
    ''' <summary>
    ''' Returns every row matching the filters, with LIKE for String values and = for all others. It
    ''' is the multi-row counterpart of GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDttbSchedules
        Try
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                ' The choice is made per parameter, so one call can mix LIKE and = conditions
                ' joined by AND.
                If TypeOf (spParam.Value) Is String Then
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spParam.ParameterName)
                Else
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                    spParam.ParameterName)
                End If
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataTable: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try
    End Function
#End Region

#Region "Overload 4"
    Friend Shared Function GetDataTableLikeSort( _
                            byVal strOrderBy As String, _
                            byVal scConnection As SqlConnection, _
                            byVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDttbSchedules
        Try
            Dim strSQLSelect As New List(Of String), spParam As SqlParameter

            Dim strSQL As String = "SELECT " & _
                                        "[ScheduleID], " & _
                                        "[JobStageID], " & _
                                        "[RigID], " & _
                                        "[RigName], " & _
                                        "[IsActive], " & _
                                        "[CreatedBy], " & _
                                        "[ModifiedBy], " & _
                                        "[CreatedDate], " & _
                                        "[ModifiedDate] " & _
                                    "FROM [tbSchedules]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                                spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spParam.ParameterName)
                Else
                    strSQLSelect.Add( _
                            "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                                                    spParam.ParameterName)
                End If
            Next

            If strSQLSelect.Count > 0 Then _
                    strSQL &= " WHERE " & Join(strSQLSelect.ToArray(), " AND ")

            ' The sort text is checked only after the WHERE conditions are built. A bad parameter
            ' name therefore wins over a bad sort text, as in GetDataTableSort with parameters.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Sorting happens on the server, so the returned table already holds the rows in the
            ' requested order.
            strSQL &= " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtTable As New clsDttbSchedules
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Every failure, including the two validation errors thrown above, is reported under
            ' the GetDataTable label with the original exception as InnerException.
            Throw New ApplicationException( _
                        "clsDbtbSchedules.GetDataTable: " & _
                        "Error retrieving data from table ""tbSchedules"": " & exError.Message, _
                            exError)
        End Try
    End Function
#End Region

#End Region

End Class
