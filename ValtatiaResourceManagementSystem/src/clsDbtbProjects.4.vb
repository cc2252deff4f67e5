' Reads rows of the tbProjects table over a caller-supplied SqlConnection and returns them as a
' single clsDrtbProjects row, a clsDttbProjects table or a clsDstbProjects data set. Every method
' selects the same four columns and differs only in how it builds the WHERE and ORDER BY clauses:
' a fixed ProjectID filter, an AND-joined filter built from the names of caller-supplied
' SqlParameters, or a LIKE variant of that filter for string values. Sort text is concatenated
' into the SQL rather than passed as a parameter, so each Sort method checks it against one
' regular expression before building the statement. Any failure other than a thread abort is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbProjects

#Region " Methods "

#Region " GetDataRow Function "

    ''' <summary>
    ''' Looks up one project by its ID and returns the first matching row, or Nothing when no row
    ''' matches. The connection need not be open, because SqlDataAdapter.Fill opens a closed
    ''' connection for the call and closes it again, while an already open connection is left open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal guidProjectID As Guid) As clsDrtbProjects

        ' Starts as Nothing so that an empty result falls through to the Return below unchanged.
        Dim drProjects As clsDrtbProjects = Nothing
        Try
            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects] " & _
              "WHERE [ProjectID] = @ProjectID"

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameter(s)
                scmCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    Using dtbProjects As New clsDttbProjects

                        ' Fill data table with the data from the adapter
                        sdaAdapter.Fill(dtbProjects)

                        ' Return the first row from the table, if any
                        If dtbProjects.Rows.Count > 0 Then
                            ' The cast to clsDrtbProjects depends on clsDttbProjects creating rows
                            ' of that type. If several rows share the ID, only the first row
                            ' filled is returned.
                            drProjects = CType(dtbProjects.Rows(0), clsDrtbProjects)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Caught ahead of the general handler so that a thread abort propagates as itself
            ' instead of being wrapped as an ApplicationException.
            Throw

        Catch exp As Exception
            ' Wraps every other failure, whether from the connection, the SQL or the cast, with
            ' the method name prepended to the message. The original is kept as InnerException for
            ' callers that need the specific cause.
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return drProjects

    End Function

#End Region

#Region " GetDataTable Functions "

#Region " Generic "

    ''' <summary>
    ''' Returns every row of tbProjects with no filter. The statement has no ORDER BY, so the row
    ''' order is whatever the server returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDttbProjects

        ' Assigned only inside the Try. If anything fails before the assignment, the method throws
        ' instead of reaching the Return.
        Dim dtbProjects As clsDttbProjects
        Try
            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    ' With zero rows in tbProjects, the caller gets an empty table, not Nothing.
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so that they are kept out of the wrapping
            ' below.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataTable but orders the rows by caller-supplied text. Because
    ''' strOrderBy becomes part of the SQL string itself, it is validated before use.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' The message echoes the rejected text so the caller can see what failed the
                ' check. It is thrown inside the Try, so the handler below rewraps it with the
                ' method name.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects] " & _
              "ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    ' Rows are added in the order the server returns them for the ORDER BY, and
                    ' the table keeps that order.
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

    ''' <summary>
    ''' Filters by equality on any number of columns, one per SqlParameter. Each parameter's name
    ''' without its "@" must be the column name. With no parameters, no WHERE clause is added and
    ''' all rows are returned, the same as the single-argument overload.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            ' Builds one equality term per parameter, in the order the parameters were passed.
            For Each spParam As SqlParameter In aspParams
                ' The same name serves both as the column reference after trimming and as the
                ' placeholder in the SQL, so it must carry the "@" prefix. A name without it is
                ' rejected before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. For example, a parameter named
                ' "@ProjectKey" produces the term "[ProjectKey] = @ProjectKey".
                lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' WHERE is added only when at least one term exists. For example, parameters
            ' "@ProjectKey" and "@ProjectName" give " WHERE [ProjectKey] = @ProjectKey AND
            ' [ProjectName] = @ProjectName".
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    ' The caller's own SqlParameter objects, attached above, supply the values for
                    ' the placeholders built from their names; their values and types are used as
                    ' given.
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with the validated ORDER BY of
    ''' GetDataTableSort. The sort text is checked before any parameter name, so an invalid sort is
    ''' reported even when a parameter name also lacks its "@".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds the same "[Column] = @Column" term as the unsorted overload; a name such
                ' as "@ProjectKey" again yields "[ProjectKey] = @ProjectKey".
                lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE clause, as SQL requires. With no
            ' parameters, the statement is just the SELECT from [tbProjects] followed by ORDER BY
            ' and the checked sort text.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

#Region " Like "

    ''' <summary>
    ''' Works like the ParamArray GetDataTable, except that string-valued parameters are compared
    ''' with LIKE, so the caller puts any SQL wildcards in the value itself. Values of any other
    ''' type, including DBNull, are still compared with "=".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice of operator depends on the parameter's Value at call time, not on its
                ' SqlDbType. For example, Value "Alpha%" on "@ProjectName" gives "[ProjectName]
                ' LIKE @ProjectName", which matches names starting with Alpha, while a Guid on
                ' "@ProjectID" gives "[ProjectID] = @ProjectID".
                If TypeOf spParam.Value Is String Then
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauseParts.Count > 0 Then
                ' Terms are joined with AND whatever their operator, so a row must satisfy every
                ' LIKE and every equality at once.
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

    ''' <summary>
    ''' Applies the LIKE filter of GetDataTableLike and adds the validated ORDER BY. The sort check
    ''' runs first, before any parameter is examined.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Uses the same rule as GetDataTableLike: a String value selects LIKE and any
                ' other value selects "=".
                If TypeOf spParam.Value Is String Then
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If
            ' The sort text is placed after the WHERE clause, or directly after the FROM when no
            ' parameters were passed.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

#End Region

#End Region

#Region " Specific "

#Region " Unsorted "

    ''' <summary>
    ''' Returns the rows whose ProjectID equals the given Guid as a whole table, unlike GetDataRow,
    ''' which returns only the first row or Nothing. An unmatched ID yields an empty table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal guidProjectID As Guid) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects] " & _
              "WHERE [ProjectID] = @ProjectID"

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameter(s)
                scmCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    ' Every matching row is loaded, so a caller that iterates the table sees all
                    ' duplicates of the ID, if any exist.
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

#End Region

#Region " Sorted "

    ''' <summary>
    ''' Sorted form of the ID lookup. The fixed WHERE clause comes before the validated ORDER BY
    ''' text in the same statement.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal guidProjectID As Guid) As clsDttbProjects

        Dim dtbProjects As clsDttbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects] " & _
              "WHERE [ProjectID] = @ProjectID " & _
              "ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameter(s)
                scmCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the table
                    dtbProjects = New clsDttbProjects
                    ' Rows keep the order produced by strOrderBy among those sharing the given
                    ' ProjectID.
                    sdaAdapter.Fill(dtbProjects)

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dtbProjects

    End Function

#End Region

#End Region

#End Region

#Region " GetDataSet Functions "

#Region " Generic - Unsorted / Sorted "

    ''' <summary>
    ''' Loads every row into a new clsDstbProjects under a table named "tbProjects". The DataSet
    ''' methods use the same statements as the matching DataTable methods and differ only in the
    ''' Fill target.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbProjects

        Dim dstProjects As clsDstbProjects
        Try
            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the data set
                    dstProjects = New clsDstbProjects
                    ' Filling with a table name puts the rows in the data set's table of that
                    ' name, so callers read them from Tables("tbProjects"). Fill creates that
                    ' table if the data set does not already contain one.
                    sdaAdapter.Fill(dstProjects, "tbProjects")

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            ' Failures are reported with GetDataSet in the message, which separates them from the
            ' DataTable family.
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dstProjects

    End Function

    ''' <summary>
    ''' DataSet form of GetDataTableSort; the same sort check guards the concatenated ORDER BY text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) As clsDstbProjects

        Dim dstProjects As clsDstbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects] " & _
              "ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the data set
                    dstProjects = New clsDstbProjects
                    ' The sorted rows go into the "tbProjects" table of the data set in server
                    ' order.
                    sdaAdapter.Fill(dstProjects, "tbProjects")

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dstProjects

    End Function

    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects

        Dim dstProjects As clsDstbProjects
        Try
            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The "@" is trimmed only to form the bracketed column name; the placeholder keeps
                ' it so it still matches the parameter.
                lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the data set
                    dstProjects = New clsDstbProjects
                    sdaAdapter.Fill(dstProjects, "tbProjects")

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dstProjects

    End Function

    ''' <summary>
    ''' Filtered and sorted DataSet query. The checks run in the same order as in the sorted
    ''' ParamArray GetDataTable: sort text first, then each parameter name.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects

        Dim dstProjects As clsDstbProjects
        Try
            ' Validate sort expression
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If
            ' ORDER BY follows the optional WHERE clause in the final statement.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the data set
                    dstProjects = New clsDstbProjects
                    sdaAdapter.Fill(dstProjects, "tbProjects")

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dstProjects

    End Function

#Region " Like "

    ''' <summary>
    ''' DataSet form of GetDataTableLike. String values are matched with LIKE, all others by
    ''' equality, and the terms are joined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects

        Dim dstProjects As clsDstbProjects
        Try
            ' Compose SQL statement
            Dim lstWhereClauseParts As New List(Of String)
            Dim strSQL As String = _
              "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] " & _
              "FROM [tbProjects]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is made separately for each parameter, so one call can mix LIKE terms
                ' and equality terms.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauseParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauseParts.ToArray, " AND ")
            End If

            ' Create SQL command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Setup query parameters (if any)
                scmCommand.Parameters.AddRange(aspParams)

                ' Open a data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Execute the SQL statement, put the result into the data set
                    dstProjects = New clsDstbProjects
                    ' Rows land in the data set's "tbProjects" table, just as in the other
                    ' GetDataSet methods.
                    sdaAdapter.Fill(dstProjects, "tbProjects")

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            ' The original exception is kept as InnerException, so callers can still tell a bad
            ' parameter name apart from a database error.
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exp.Message, exp)

        End Try

        ' Return the result
        Return dstProjects

    End Function

#End Region

#End Region

#End Region

#End Region

End Class
