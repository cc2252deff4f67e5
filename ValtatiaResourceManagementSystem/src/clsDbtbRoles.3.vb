' Reads rows of the tbRoles table (RoleID, RoleName, RoleDescription) through ADO.NET and returns
' them as typed containers: clsDstbRoles data sets, clsDttbRoles tables, or a single clsDrtbRoles
' row. The data-set methods open and dispose their own SqlConnection built from
' g_strConnectionString. The row and table methods run on a connection the caller passes in and
' never open, close or dispose it themselves. Filters come either from a RoleID argument or from
' SqlParameter arrays whose names become column names in an AND-joined WHERE clause, and any ORDER
' BY text supplied by the caller must first pass IsSafeOrderBy. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that names
' the method and keeps the original exception as InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbRoles

    '**********************************************************************
    ' DbtbRoles.GetDataSet:
    '	Returns all fields of the tbRoles records with the given RoleID.
    '**********************************************************************
    Friend Shared Function GetDataSet( _
        ByVal intRoleID As Integer) As clsDstbRoles

        Try
            ' The RoleID is sent as the @RoleID parameter rather than concatenated, so the
            ' statement text is identical on every call; a RoleID with no matching row yields an
            ' empty tbRoles table inside the data set, not Nothing and not an error.
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID"

            ' The connection lives only for this call; Using disposes it even when Open or Fill
            ' throws, so a failure does not leave a pooled connection checked out.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()

                Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConn)
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so @RoleID is
                    ' compared as an int without any string conversion.
                    scmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                        ' Fill the dataset.
                        GetDataSet = New clsDstbRoles
                        ' Fill creates a table named "tbRoles" in the new data set, or reuses a
                        ' table of that name if clsDstbRoles already defines one, and loads every
                        ' matching row into it.
                        sdaSelect.Fill(GetDataSet, "tbRoles")

                    End Using
                End Using

                ' Close returns the connection to the pool here; the Dispose at End Using would
                ' also close it, so removing this line changes nothing functionally.
                scConn.Close()
            End Using


        Catch tae As Threading.ThreadAbortException
            ' This handler sits ahead of the general one so that a thread abort propagates as
            ' itself rather than being wrapped in an ApplicationException.
            Throw
        Catch exc As Exception
            ' The prefix tells the caller which method and table failed, and exc is kept as
            ' InnerException so details of the original failure, such as a SqlException from Open
            ' or Fill, remain available.
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataSet: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' DbtbRoles.GetDataSetSort:
    '	Returns all fields of the tbRoles records with the given RoleID,
    '   sorted.
    '**********************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal intRoleID As Integer) As clsDstbRoles

        Try
            ' The check runs inside Try, so the ApplicationException thrown for a rejected clause
            ' is caught by the general handler below and reaches the caller wrapped in a second
            ' ApplicationException whose InnerException carries the "Invalid ORDER BY clause"
            ' message.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' strOrderBy is concatenated into the statement text, not passed as a parameter;
            ' IsSafeOrderBy above has limited it to column names with optional ASC or DESC. For
            ' example, "RoleName DESC" produces "... WHERE [RoleID] = @RoleID ORDER BY RoleName
            ' DESC".
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID ORDER BY " & strOrderBy

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()

                Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConn)
                    scmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                        ' Fill the dataset.
                        GetDataSetSort = New clsDstbRoles
                        ' The rows land in the data set's tbRoles table in the order the server
                        ' returned them under the ORDER BY.
                        sdaSelect.Fill(GetDataSetSort, "tbRoles")

                    End Using
                End Using

                scConn.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataSet: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetRecord:
    '	Returns selected fields and records from the tbRoles table.
    '**********************************************************************
    Friend Shared Function GetRecord(ByVal intRoleID As Integer) As clsDstbRoles

        Try
            ' Runs the same statement as GetDataSet and returns the same shape of data set; only
            ' the method name in the error message differs.
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID"

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()

                Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConn)
                    scmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                        ' Fill the dataset.
                        GetRecord = New clsDstbRoles
                        sdaSelect.Fill(GetRecord, "tbRoles")

                    End Using
                End Using

                scConn.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetRecord: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetRecord:
    '	Returns selected fields and records from the tbRoles table.
    '**********************************************************************
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As _
        clsDstbRoles

        Try
            ' Collects one comparison fragment per parameter, in the order the parameters were
            ' passed.
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each parameter must be
                ' named exactly like a tbRoles column with a leading "@". A name without it is
                ' rejected before any connection is opened, and since the throw is inside Try, the
                ' rejection arrives wrapped by the general handler.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' For "@RoleName" this builds "[RoleName] = @RoleName". Trim removes "@" from both
                ' ends of the name, so only the bare column name ends up inside the brackets.
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and every tbRoles row is returned.
            ' Two parameters, @RoleName and @RoleDescription, give "WHERE [RoleName] = @RoleName
            ' AND [RoleDescription] = @RoleDescription".
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()

                Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConn)
                    ' The caller's own SqlParameter objects are attached, so their names match the
                    ' placeholders built above. A SqlParameter can belong to only one parameter
                    ' collection at a time, so each call needs parameter objects that no other
                    ' command holds.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                        ' Fill the dataset.
                        GetRecord = New clsDstbRoles
                        sdaSelect.Fill(GetRecord, "tbRoles")

                    End Using
                End Using

                scConn.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetRecord: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '*********************************************************************
    ' clsDbtbRoles.GetRecordLike:  Using the wildcard - %, the function returns selected fields 
    '                       and records from the tbRoles table.
    '**********************************************************************
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As _
        clsDstbRoles

        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value: a String gets LIKE, while
                ' anything else, including Nothing and DBNull, gets "=". No wildcard is added
                ' here; the caller puts % in the value. For example, Value "Adm%" on @RoleName
                ' gives "[RoleName] LIKE @RoleName" and matches names beginning with "Adm". LIKE
                ' also treats _ and [ ] in the value as pattern characters.
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()

                Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConn)
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                        ' Fill the dataset.
                        GetRecordLike = New clsDstbRoles
                        sdaSelect.Fill(GetRecordLike, "tbRoles")

                    End Using
                End Using

                scConn.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetRecord: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataRow:
    '	Returns an instance of the first DataRow in a DataSet generated
    '   from the tbRoles table.
    '**********************************************************************
    Friend Overloads Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection) As clsDrtbRoles

        ' Presetting Nothing makes the method return Nothing when the query finds no row.
        GetDataRow = Nothing

        Try
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            ' The caller owns scConnection. SqlDataAdapter.Fill opens a closed connection for the
            ' duration of the fill and closes it again, and leaves an already open connection
            ' open, so the connection can be passed in either state.
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    Using ttb As New clsDttbRoles
                        ' Every tbRoles row is loaded even though only one is returned. There is
                        ' no ORDER BY, so which row comes first is left to the server.
                        sdaSelect.Fill(ttb)
                        If ttb.Rows.Count > 0 Then
                            ' DirectCast succeeds only if clsDttbRoles produces clsDrtbRoles rows;
                            ' otherwise the InvalidCastException is wrapped by the general handler
                            ' below.
                            GetDataRow = DirectCast(ttb.Rows(0), clsDrtbRoles)
                        End If
                    End Using

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataRow: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataRow: 
    '	Returns an instance of the first DataRow in a DataSet generated
    '   from the tbRoles table w/a customized WHERE clause.
    '**********************************************************************
    Friend Overloads Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrtbRoles

        ' Returns Nothing when no row matches the filters. With an empty parameter array no WHERE
        ' is added, and it behaves like the single-argument overload.
        GetDataRow = Nothing

        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    Using ttb As New clsDttbRoles
                        sdaSelect.Fill(ttb)
                        ' When several rows match, only the first is kept, and the rest are
                        ' discarded with the table.
                        If ttb.Rows.Count > 0 Then
                            GetDataRow = DirectCast(ttb.Rows(0), clsDrtbRoles)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataRow: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataRowLike: Using the wildcard - %, the function returns
    '   an instance of the first DataRow in a DataSet generated
    '   from the tbRoles table w/a customized WHERE clause.
    '**********************************************************************
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrtbRoles

        ' Returns Nothing when no row satisfies the combined LIKE and "=" filters.
        GetDataRowLike = Nothing

        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The two operators can be mixed in one call: @RoleName with Value "A%" and
                ' @RoleID with Value 3 give "WHERE [RoleName] LIKE @RoleName AND [RoleID] =
                ' @RoleID".
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    Using ttb As New clsDttbRoles
                        sdaSelect.Fill(ttb)
                        If ttb.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(ttb.Rows(0), clsDrtbRoles)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataRow: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataRow: 
    '	Returns an instance of the selected DataRow in a DataSet generated
    '   from the tbRoles table.
    '**********************************************************************
    Friend Overloads Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intRoleID As Integer) As clsDrtbRoles

        ' When no row has this RoleID the result is Nothing, whereas the data-set methods return
        ' an empty container for the same case.
        GetDataRow = Nothing

        Try
            Dim strSQL As String = _
                "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID"

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    Using ttb As New clsDttbRoles
                        sdaSelect.Fill(ttb)
                        ' If several rows share the RoleID, only the first one the server returns
                        ' is used.
                        If ttb.Rows.Count > 0 Then
                            GetDataRow = DirectCast(ttb.Rows(0), clsDrtbRoles)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataRow: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataTable: 
    '	Returns a DataTable generated from the tbRoles table.
    '**********************************************************************
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection) As clsDttbRoles

        ' The table is filled on the caller's connection; an empty tbRoles yields an empty
        ' clsDttbRoles, never Nothing.
        Try
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    GetDataTable = New clsDttbRoles
                    ' Fill loads all rows, and without ORDER BY their order in the table is not
                    ' guaranteed.
                    sdaSelect.Fill(GetDataTable)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataTable: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataTableSort:  Returns a DataTable generated from the tbRoles table.
    '**********************************************************************
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsDttbRoles

        Try
            ' As in GetDataSetSort, a rejected clause is thrown inside Try and so reaches the
            ' caller wrapped in a second ApplicationException.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' There is no WHERE clause here, so "RoleName ASC" returns every tbRoles row sorted by
            ' RoleName.
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] ORDER BY " & strOrderBy

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    GetDataTableSort = New clsDttbRoles
                    sdaSelect.Fill(GetDataTableSort)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataTable: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataTable: 
    '	Returns a DataTable generated from the tbRoles table w/a 
    '   customized WHERE clause.
    '**********************************************************************
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDttbRoles

        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    GetDataTable = New clsDttbRoles
                    sdaSelect.Fill(GetDataTable)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataTable: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataTableSort: Returns a DataTable generated from the tbRoles table.
    '*********************************************************************
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDttbRoles

        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is built before the ORDER BY is checked, so a call with both a bad
            ' parameter name and a bad clause reports the parameter error.
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The ORDER BY is appended after the optional WHERE, giving for example "... WHERE
            ' [RoleName] = @RoleName ORDER BY RoleID DESC", or just "... FROM [tbRoles] ORDER BY
            ' RoleID DESC" when no parameters are passed.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    GetDataTableSort = New clsDttbRoles
                    sdaSelect.Fill(GetDataTableSort)

                End Using
            End Using


        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataTable: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.GetDataTableLike: Using the wildcard - %, 
    '    the function returns a DataTable generated from the tbRoles table w/a 
    '   customized WHERE clause.
    '**********************************************************************
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDttbRoles


        Try
            Dim alstrFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty parameter array leaves out the WHERE clause and returns the whole table,
            ' just as GetDataTable(scConnection) does.
            If alstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill the dataset
                    GetDataTableLike = New clsDttbRoles
                    sdaSelect.Fill(GetDataTableLike)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clsDbtbRoles.GetDataTable: ", _
                "Error retrieving data from table ""tbRoles"": ", exc.Message), exc)
        End Try

    End Function


    '**********************************************************************
    ' clsDbtbRoles.IsSafeOrderBy:
    '	Accepts only a list of column names, each optionally followed
    '   by ASC or DESC.
    '**********************************************************************
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        ' A Nothing clause is rejected up front. An empty or all-blank string also fails the
        ' pattern below, which needs at least one column.
        If strOrderBy Is Nothing Then Return False

        ' Defines one sort item as a bracketed name with no brackets inside it, such as [Role
        ' Name], or a run of word characters. Further dotted parts are allowed, such as
        ' tbRoles.RoleName or [tbRoles].[RoleID], followed by optional whitespace and ASC or DESC.
        ' Because \w includes digits, a column ordinal such as "2" also passes.
        Dim strColumn As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The ^ and $ anchors force the whole string to be a comma-separated list of items, with
        ' spaces allowed around commas and at both ends; IgnoreCase lets "asc" and "Desc" match.
        ' For example, " RoleName desc , [RoleID] " passes. "RoleName; DELETE" fails at the
        ' semicolon, and "RoleName DESC DESC" fails because at most one direction word may follow
        ' an item before the next comma or the end.
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", _
            RegexOptions.IgnoreCase)

    End Function


End Class
