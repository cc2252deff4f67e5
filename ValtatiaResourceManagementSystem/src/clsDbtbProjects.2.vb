' Reads rows of the tbProjects table (ProjectID, ProjectKey, ProjectName, ProjectStartTime)
' through SqlClient and returns them as a single clsDrtbProjects row, a clsDttbProjects table or a
' clsDstbProjects data set. Each method is independent: it builds one SELECT, opens its own
' connection from g_strConnectionString, fills the result and closes the connection, so no state
' is shared between calls beyond that connection string. Filtered variants turn each SqlParameter
' name into a WHERE column, Like variants compare string values with LIKE, and Sort variants first
' pass the ORDER BY text through CheckProjectsOrderBy. Any failure except a thread abort reaches
' the caller as an ApplicationException wrapping the original exception.
Partial Friend NotInheritable Class clsDbtbProjects

#Region " SELECT "

#Region " GET DATAROW "

    ''' <summary>
    ''' Gets a projects data row from the database.
    ''' </summary>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data row of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbProjects

        ' Stays Nothing when the query returns no rows, so Nothing is the "not found" result
        ' rather than an error.
        Dim drtbProjects As clsDrtbProjects = Nothing

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            ' Each parameter name doubles as the column name, so a parameter must be named exactly
            ' after a tbProjects column, with a leading '@'.
            For Each aspParam As SqlClient.SqlParameter In aspParams
                ' The ApplicationException thrown here is inside the Try, so the generic Catch
                ' below wraps it again; callers see this message as the InnerException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips the '@' to form the column name. For example "@ProjectKey" becomes
                ' "[ProjectKey] = @ProjectKey", and two parameters @ProjectKey and @ProjectName
                ' give "[ProjectKey] = @ProjectKey AND [ProjectName] = @ProjectName".
                lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, so the method returns the first row of the
            ' whole table, or Nothing if the table is empty.
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' A new connection is opened per call and released by Using, even when the query
            ' throws.
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    ' The caller's parameter objects are attached to this command. A SqlParameter
                    ' can belong to only one parameter collection at a time, so passing the same
                    ' objects to another command later can raise an ArgumentException.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        ' Fill runs the SELECT and adds one row per result record; the connection
                        ' is already open, so Fill leaves it open.
                        Using dttbProjects As clsDttbProjects = New clsDttbProjects
                            sqlDataAdapter.Fill(dttbProjects)
                            ' Only the first row is kept. Without ORDER BY, SQL does not fix which
                            ' matching row comes first, so with several matches the returned one
                            ' may vary.
                            If dttbProjects.Rows.Count > 0 Then
                                ' The cast works only if clsDttbProjects builds its rows as
                                ' clsDrtbProjects; otherwise it raises InvalidCastException, which
                                ' the Catch below wraps. The row keeps its Table reference after
                                ' the Using ends.
                                drtbProjects = CType(dttbProjects.Rows(0), clsDrtbProjects)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes on the normal path; if an earlier step throws, this line is skipped and
                ' the Using's dispose closes the connection instead.
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged, with its stack trace kept, rather than being
            ' wrapped like other errors.
            Throw

        Catch exception As Exception
            ' Every other failure (bad parameter name, connection or SQL error, cast failure)
            ' becomes one ApplicationException, with the original kept as InnerException for
            ' diagnosis.
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        ' Returns the first matching row, or Nothing when nothing matched.
        Return drtbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data row from the database, where the string-type parameters are LIKE operands.
    ''' </summary>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data row of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbProjects

        ' Nothing here also means that no row matched the filter.
        Dim drtbProjects As clsDrtbProjects = Nothing

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only values whose runtime type is String use LIKE, so % and _ in the value act
                ' as wildcards. For example @ProjectName = "Web%" plus a Guid @ProjectID gives
                ' "[ProjectName] LIKE @ProjectName AND [ProjectID] = @ProjectID", matching any
                ' name that starts with "Web".
                If TypeOf (aspParam.Value) Is String Then
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values (Guid, DateTime, numbers) and Nothing or DBNull values are
                    ' not Strings, so they take this equality branch.
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, so the first row of the whole table comes back.
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        Using dttbProjects As clsDttbProjects = New clsDttbProjects
                            sqlDataAdapter.Fill(dttbProjects)
                            If dttbProjects.Rows.Count > 0 Then
                                ' The first row among possibly many LIKE matches is returned;
                                ' which one is not fixed without an ORDER BY.
                                drtbProjects = CType(dttbProjects.Rows(0), clsDrtbProjects)
                            End If
                        End Using
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            ' Reuses the GetDataRow prefix in its message, so error text alone does not tell the
            ' two methods apart; the stack trace does.
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return drtbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data row from the database.
    ''' </summary>
    ''' <param name="guidProjectID">The ID of the project to get the data for.</param>
    ''' <returns>Data row of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Shared Function GetDataRow(ByVal guidProjectID As Guid) As clsDrtbProjects

        ' Nothing is returned when no project has this ID.
        Dim drtbProjects As clsDrtbProjects = Nothing

        Try
            ' The WHERE clause is fixed text, and only the Guid value travels as a parameter.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    ' AddWithValue infers the SQL type from the Guid value, so the parameter is
                    ' sent as a uniqueidentifier.
                    sqlCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        Using dttbProjects As clsDttbProjects = New clsDttbProjects
                            sqlDataAdapter.Fill(dttbProjects)
                            If dttbProjects.Rows.Count > 0 Then
                                ' If several rows share the ID, only the first one returned by the
                                ' server is kept.
                                drtbProjects = CType(dttbProjects.Rows(0), clsDrtbProjects)
                            End If
                        End Using
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return drtbProjects

    End Function

#End Region

#Region " GET DATATABLE NOT KEY COLUMN "

#Region " Geters "

    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <returns>Data about all projects.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTable() As clsDttbProjects

        ' Every path either assigns this through Fill or throws, so the method never returns an
        ' unassigned table.
        Dim dttbProjects As clsDttbProjects

        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        ' The table is created here rather than in a Using because it is handed to
                        ' the caller, who owns it from then on.
                        dttbProjects = New clsDttbProjects
                        ' An empty tbProjects yields an empty table, not Nothing, so callers can
                        ' test Rows.Count.
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        ' Returns all rows in whatever order the server produces.
        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing comma separated fields, i.e. "[ProjectName] ASC, [ProjectKey] DESC".</param>
    ''' <returns>Data about all projects.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            ' ORDER BY cannot be sent as a SQL parameter because it names columns, so the text is
            ' concatenated after CheckProjectsOrderBy accepts it. The check runs before any
            ' connection is opened, so a rejected clause never reaches the database and surfaces
            ' wrapped in the ApplicationException below.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] ORDER BY " & CheckProjectsOrderBy(strOrderBy)
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        ' Rows arrive in the order the clause asks for, for example "[ProjectName]
                        ' ASC, [ProjectKey] DESC" sorts by name and breaks ties by key descending.
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data table from the database.
    ''' </summary>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data table of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbProjects

        ' Assigned by Fill or left unassigned only on paths that throw.
        Dim dttbProjects As clsDttbProjects

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Every condition is an equality, even for string values; GetDataTableLike is the
                ' variant that uses LIKE.
                lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' Without parameters the whole table is returned, which is the same result as the
            ' parameterless GetDataTable.
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        ' All matching rows are loaded, unlike GetDataRow, which keeps only the
                        ' first.
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data table from the database.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing comma separated fields, i.e. "[ProjectName] ASC, [ProjectKey] DESC".</param>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data table of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Same name-to-column mapping as GetDataTable, with every condition an equality.
                lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause because SQL requires WHERE to come before ORDER BY;
            ' an invalid clause throws before the query runs.
            strSQL &= " ORDER BY " & CheckProjectsOrderBy(strOrderBy)
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data table from the database.
    ''' </summary>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data table of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' String values become LIKE conditions and all others equalities, as in
                ' GetDataRowLike, but every matching row is kept.
                If TypeOf (aspParam.Value) Is String Then
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        ' An empty result gives an empty table, never Nothing.
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets a projects data table from the database.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing comma separated fields, i.e. "[ProjectName] ASC, [ProjectKey] DESC".</param>
    ''' <param name="aspParams">A list of params (i.e. "[ProjectID] = @ProjectID" or "[Value] LIKE @Value".</param>
    ''' <returns>Data table of the database.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            Dim lstWheres As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' For example @ProjectKey = "P-1__" matches keys of that prefix followed by
                ' exactly two characters, because _ matches one character under LIKE.
                If TypeOf (aspParam.Value) Is String Then
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' Sorting applies to the rows kept by the LIKE and equality filter; the clause is
            ' checked before the connection opens.
            strSQL &= " ORDER BY " & CheckProjectsOrderBy(strOrderBy)
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function

#End Region

#End Region

#Region " GET DATATABLE FOR KEY COLUMN "

#Region " Geters "

    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <param name="guidProjectID">The ID of the project to get the data for.</param>
    ''' <returns>Data about the project.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTable(ByVal guidProjectID As Guid) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            ' Same filter as the Guid overload of GetDataRow, but every row with this ID is kept
            ' instead of only the first.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    ' The Guid is sent as a uniqueidentifier parameter, so no conversion to text
                    ' is involved.
                    sqlCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        ' No match leaves the table empty rather than returning Nothing.
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function


    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <param name="guidProjectID">The ID of the project to get the data for.</param>
    ''' <param name="strOrderBy">A string containing comma separated fields, i.e. "[ProjectName] ASC, [ProjectKey] DESC".</param>
    ''' <returns>Data about all key values.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidProjectID As Guid) As clsDttbProjects

        Dim dttbProjects As clsDttbProjects

        Try
            ' The WHERE is fixed and the checked ORDER BY follows it. Putting the order string
            ' first keeps this overload apart from GetDataTableSort(String, ParamArray) by the
            ' type of the second argument.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID ORDER BY " & CheckProjectsOrderBy(strOrderBy)
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dttbProjects = New clsDttbProjects
                        sqlDataAdapter.Fill(dttbProjects)
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        Return dttbProjects

    End Function

#End Region

#End Region

#Region " GET DATASET "

    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <returns>Data about all projects.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataSet() As clsDstbProjects

        ' Assigned inside the Using or left unassigned only when an exception is thrown.
        Dim dstbProjects As clsDstbProjects

        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dstbProjects = New clsDstbProjects
                        ' Passing "tbProjects" makes Fill put the rows into the data set's table
                        ' of that name, creating it if the data set has none; callers should read
                        ' Tables("tbProjects").
                        sqlDataAdapter.Fill(dstbProjects, "tbProjects")
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        ' The returned data set belongs to the caller and is not disposed here.
        Return dstbProjects

    End Function


    ''' <summary>
    ''' Gets the projects data from the database.
    ''' </summary>
    ''' <returns>Data about all projects.</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">The <b>ThreadAbortException</b>.</exception>
    ''' <exception cref="System.ApplicationException">The <b>ApplicationException</b>.</exception>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbProjects

        Dim dstbProjects As clsDstbProjects

        Try
            ' The clause is validated first, so a malformed order string raises an
            ' ApplicationException before any connection opens.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] ORDER BY " & CheckProjectsOrderBy(strOrderBy)
            Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCommand)
                        dstbProjects = New clsDstbProjects
                        ' Rows go into the "tbProjects" table in sorted order.
                        sqlDataAdapter.Fill(dstbProjects, "tbProjects")
                    End Using
                End Using
                Call sqlConnection.Close()
            End Using

        Catch threadAbortException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)

        End Try

        ' Returns the filled data set holding every project row.
        Return dstbProjects

    End Function

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, each with an optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing comma separated fields, i.e. "[ProjectName] ASC, [ProjectKey] DESC".</param>
    ''' <returns>The checked clause.</returns>
    Private Shared Function CheckProjectsOrderBy(ByVal strOrderBy As String) As String
        ' Accepts one or more comma-separated items. Each item is a bracketed name without "]"
        ' inside, or a run of word characters, optionally dotted into parts, with an optional ASC
        ' or DESC after whitespace. Anchors at both ends reject anything else, such as semicolons,
        ' quotes or parentheses. For example "[ProjectName] ASC, [ProjectKey] DESC" and
        ' "ProjectName" pass, while "ProjectName ASC DESC" fails because a second direction is not
        ' followed by a comma.
        Const strPattern As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$"
        ' IgnoreCase lets "asc" and "desc" through. An empty or whitespace-only string fails
        ' because at least one name is required. The names are not compared with tbProjects'
        ' columns, so an unknown column passes here and the database rejects it when the query
        ' runs.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, strPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Returns the input unchanged, including any leading or trailing spaces, since the pattern
        ' only tests the text and rewrites nothing.
        Return strOrderBy
    End Function

#End Region

#End Region

End Class
