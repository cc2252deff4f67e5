' Reads rows of the tbJobStatus table into typed row, table and data set objects, with one shared
' function for each mix of filter style, sort and result shape. Each function builds a SELECT of
' the three columns and opens its own connection from g_strConnectionString. It then fills a fresh
' typed container through a SqlDataAdapter and closes the connection before returning. Dynamic
' filters come from SqlParameter objects supplied by the caller, whose names also serve as column
' names. Every sort string is rebuilt by ValidatedOrderBy from a fixed column list before it joins
' the SQL text. Any failure other than a thread abort is rethrown as ApplicationException with the
' original as inner exception, so callers see one exception type whether the fault came from
' building the SQL, from the connection or from the query.
#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Threading

#End Region

Partial Friend NotInheritable Class clsDbtbJobStatus

    '   GetDataRowLike Method - Returns a single row using input values as filters with LIKE operator.

    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrtbJobStatus

        ' Stays Nothing when no row matches, so callers must test the result for Nothing before
        ' reading its columns.
        Dim drtbJobStatus As clsDrtbJobStatus = Nothing

        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' Each parameter becomes one filter whose column is the parameter name without its @;
            ' for example, @JobStatusName = "Pend%" and @IsActive = True give WHERE
            ' [JobStatusName] LIKE @JobStatusName AND [IsActive] = @IsActive.
            For Each sp As SqlParameter In aspParams
                ' The check runs before any SQL executes. The name itself goes into the SQL text
                ' between brackets, so a parameter name must match a column of tbJobStatus or the
                ' query fails on the server.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only a String value gets LIKE, so the caller must put any % or _ wildcards in
                ' the value. A Guid, Boolean, Nothing or DBNull value falls to equality, and =
                ' against NULL matches no row under the default ANSI_NULLS setting.
                If TypeOf (sp.Value) Is String Then
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row is read. The row
            ' returned is then whichever the server sends first, since this query has no ORDER BY.
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    ' The caller's parameter objects are attached to this command, and ADO.NET
                    ' refuses an SqlParameter already held by another command's collection, so
                    ' pass new parameter objects on each call.
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        ' The typed table lives only inside this block; just its first row is
                        ' taken out and handed back.
                        Using dttbJobStatus As New clsDttbJobStatus
                            dadDataAdapter.Fill(dttbJobStatus)
                            ' Rows after the first are ignored, so a pattern that matches several
                            ' rows still yields a single row.
                            If dttbJobStatus.Rows.Count > 0 Then
                                drtbJobStatus = dttbJobStatus.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Disposal at End Using also closes the connection, which is what releases it when
                ' Fill throws before this line.
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            ' Catch clauses are tried in order, so this clause must come before the general
            ' Exception clause; that lets a thread abort propagate as itself instead of being
            ' wrapped.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is prefixed with
            ' the method and table, so callers can catch a single exception type.
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return drtbJobStatus

    End Function


    '   GetDataRow Method - Returns a single row using the primary key as filter.

    Friend Shared Function GetDataRow(ByVal guidJobStatusID As Guid) As clsDrtbJobStatus

        ' Nothing is returned when no row carries this JobStatusID.
        Dim drtbJobStatus As clsDrtbJobStatus = Nothing

        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] " _
                & "WHERE [JobStatusID] = @JobStatusID"

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    ' AddWithValue takes its SQL type from the Guid, so the key is sent as a typed
                    ' parameter value and never becomes part of the SQL text.
                    cmmCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        Using dttbJobStatus As New clsDttbJobStatus
                            dadDataAdapter.Fill(dttbJobStatus)
                            ' The filter is on the key column alone, so at most one row is
                            ' expected and Rows(0) is that row.
                            If dttbJobStatus.Rows.Count > 0 Then
                                drtbJobStatus = dttbJobStatus.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            ' Same ordering rule as above: a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return drtbJobStatus

    End Function


    '   GetDataTable Method - No filter.

    Friend Overloads Shared Function GetDataTable() As clsDttbJobStatus

        ' Assigned only inside the Using block. Any exception before that point leaves through the
        ' Catch, so the Return below never reads an unassigned variable.
        Dim dttbJobStatus As clsDttbJobStatus

        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        ' A new typed table is made on every call, because Fill appends rows and a
                        ' reused table would pile up rows across calls.
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        ' When tbJobStatus is empty, an empty table is returned rather than Nothing.
        Return dttbJobStatus

    End Function


    '   GetDataTableSort Method - No filter but sorted by input string.

    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        ' ValidatedOrderBy runs inside this Try. An ArgumentException for a bad sort string, or
        ' the NullReferenceException a Nothing sort string causes, therefore reaches the caller
        ' wrapped in ApplicationException.
        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        ' The server sorts through ORDER BY, so rows enter the typed table already
                        ' in the requested order.
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTable Method - Dynamic filters.

    Friend Overloads Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' Unlike the Like variants, every parameter here becomes an equality test whatever its
            ' value type; for example, @JobStatusName = "Open" matches only that exact name.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Filters are joined with AND, so each extra parameter narrows the result. An empty
            ' array leaves the SQL unfiltered and gives the same rows as GetDataTable().
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    ' The placeholders in the SQL text and the parameters added here come from the
                    ' same array, so every @name in the text has a value.
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTableSort Method - Dynamic filters but sorted by input string.

    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        ' The sort string is checked inside this Try, so a refused sort order is reported as
        ' ApplicationException like any other failure.
        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' WHERE must come before ORDER BY in the SQL. For example, @IsActive = True with
            ' "IsActive desc" gives ... WHERE [IsActive] = @IsActive ORDER BY [IsActive] DESC.
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTableLike Method - Dynamic filters using LIKE operator.

    Friend Overloads Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Same choice between LIKE and equality as in GetDataRowLike, but every matching
                ' row is kept; for example, @JobStatusName = "%Done" returns every name ending in
                ' Done.
                If TypeOf (sp.Value) Is String Then
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters this returns the whole table, the same as the unfiltered
            ' overload.
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTableLikeSort Method - Dynamic filters using LIKE operator but sorted by input string.

    Friend Overloads Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' A Guid or Boolean value still gets =, so one call can combine an exact key or
                ' flag with a name pattern.
                If TypeOf (sp.Value) Is String Then
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")
            ' The rebuilt sort clause goes after the filters, so filtering happens first and only
            ' the matching rows are ordered.
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTable Method - Primary key filter (JobStatusID).

    Friend Overloads Shared Function GetDataTable(ByVal guidJobStatusID As Guid) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        ' Unlike GetDataRow, the result is a table, and it is empty rather than Nothing when the
        ' key has no row.
        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] " _
                & "WHERE [JobStatusID] = @JobStatusID"

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    ' The same typed Guid parameter as in GetDataRow, so only the exact key
                    ' matches.
                    cmmCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataTableSort Method - Primary key filter (JobStatusID) but sorted by input string.

    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, ByVal guidJobStatusID As Guid) As clsDttbJobStatus

        Dim dttbJobStatus As clsDttbJobStatus

        ' A key lookup returns at most one row, so the sort seldom changes the result. The sort
        ' string is still checked, and an invalid one raises an exception even when no row
        ' matches.
        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] " _
                & "WHERE [JobStatusID] = @JobStatusID " _
                & "ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    ' The key parameter is added after the SQL text is built; its name must match
                    ' the @JobStatusID placeholder written above.
                    cmmCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dttbJobStatus = New clsDttbJobStatus
                        dadDataAdapter.Fill(dttbJobStatus)
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dttbJobStatus

    End Function


    '   GetDataSet Method - No filter.

    Friend Overloads Shared Function GetDataSet() As clsDstbJobStatus

        Dim dstbJobStatus As clsDstbJobStatus

        ' Same pattern as GetDataTable, except the rows land in a typed data set instead of a
        ' standalone table.
        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dstbJobStatus = New clsDstbJobStatus()
                        ' Fill with a table name loads rows into the data set table of that name
                        ' and creates it if it is absent. The name must therefore match the typed
                        ' table's name for the rows to land in that table and not in a new untyped
                        ' one.
                        dadDataAdapter.Fill(dstbJobStatus, "tbJobStatus")
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        ' When tbJobStatus is empty, the data set is returned holding no rows.
        Return dstbJobStatus

    End Function


    '   GetDataSetSort Method - No filter but sorted by input string.

    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String) As clsDstbJobStatus

        Dim dstbJobStatus As clsDstbJobStatus

        ' The sort string is rebuilt inside this Try, so a refused sort order reaches callers as
        ' ApplicationException.
        Try

            ' Set SQL statement.
            Dim strSQL As String = _
                  "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] " _
                & "ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dstbJobStatus = New clsDstbJobStatus()
                        ' Rows are added in the server's ORDER BY sequence, so the data set table
                        ' keeps that order.
                        dadDataAdapter.Fill(dstbJobStatus, "tbJobStatus")
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dstbJobStatus

    End Function


    '   GetDataSet Method - Dynamic filters.

    Friend Overloads Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDstbJobStatus

        Dim dstbJobStatus As clsDstbJobStatus

        Try

            ' Dynamically build SQL statement.
            Dim strFilters As New List(Of String)
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' Every parameter here becomes an equality filter; there is no LIKE variant for data
            ' sets.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                strFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If strFilters.Count > 0 Then strSQL &= " WHERE " & Join(strFilters.ToArray(), " AND ")

            ' Run SQL statement.
            Using cnnConnection As New SqlConnection(g_strConnectionString)
                cnnConnection.Open()
                Using cmmCommand As New SqlCommand(strSQL, cnnConnection)
                    cmmCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(cmmCommand)
                        dstbJobStatus = New clsDstbJobStatus()
                        ' Same table name as in the other data set functions, so every overload
                        ' fills the same table inside the data set.
                        dadDataAdapter.Fill(dstbJobStatus, "tbJobStatus")
                    End Using
                End Using
                cnnConnection.Close()
            End Using

        Catch tae As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try

        Return dstbJobStatus

    End Function


    '   ValidatedOrderBy Method - Rebuilds a sort order string from the table's column names and ASC/DESC.

    Private Shared Function ValidatedOrderBy(strOrderBy As String) As String

        ' Only these names can reach the ORDER BY text, and each output term uses the spelling
        ' from this list, not the caller's spelling.
        Dim strColumns() As String = {"JobStatusID", "JobStatusName", "IsActive"}
        Dim strTerms As New List(Of String)
        ' Terms are separated by commas. An empty string or a trailing comma produces an empty
        ' term that fails the count check below, and a Nothing string throws here.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on space, tab, CR and LF with empty entries removed allows several blanks
            ' between column and direction; for example, "  JobStatusName   desc " gives two
            ' parts.
            Dim strParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column plus one direction word; "JobStatusName
            ' desc nulls", with three parts, is refused.
            If strParts.Length < 1 OrElse strParts.Length > 2 Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strColumn As String = strParts(0)
            ' IndexOf finds the first dot. "tbJobStatus.IsActive" splits into the prefix
            ' tbJobStatus and the column IsActive, while "dbo.tbJobStatus.IsActive" has the prefix
            ' dbo and is refused.
            Dim intDot As Integer = strColumn.IndexOf("."c)
            If intDot >= 0 Then
                ' The prefix is compared case-insensitively after its brackets are trimmed, so
                ' "[tbjobstatus].IsActive" is accepted.
                If Not String.Equals(strColumn.Substring(0, intDot).Trim("["c, "]"c), "tbJobStatus", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                strColumn = strColumn.Substring(intDot + 1)
            End If
            ' Trim removes all leading and trailing brackets, so "[IsActive]", "IsActive" and
            ' "[[IsActive" all become IsActive.
            strColumn = strColumn.Trim("["c, "]"c)
            ' The match ignores case, and Array.Find returns Nothing when no entry matches; the
            ' next line turns that into an ArgumentException.
            Dim strMatch As String = Array.Find(strColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strSortTerm As String = "[" & strMatch & "]"
            ' Without a direction word no keyword is added, which leaves SQL Server's default
            ' ascending order.
            If strParts.Length = 2 Then
                If String.Equals(strParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strSortTerm &= " ASC"
                ElseIf String.Equals(strParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strSortTerm &= " DESC"
                Else
                    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                End If
            End If
            strTerms.Add(strSortTerm)
        Next
        ' For example, "tbJobStatus.jobstatusname DESC, [IsActive]" yields "[JobStatusName] DESC"
        ' and "[IsActive]", joined as "[JobStatusName] DESC, [IsActive]".
        Return Join(strTerms.ToArray(), ", ")

    End Function

End Class
