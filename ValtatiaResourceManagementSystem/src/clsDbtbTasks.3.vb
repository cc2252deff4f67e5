' Reads rows from the tbTasks table and returns them either as a clsDttbTasks table or as a
' clsDstbTasks set whose table is named "tbTasks". The parameter-array overloads turn each
' SqlParameter name into a WHERE criterion on the column of the same name. The Like variants
' compare string values with LIKE, and the Sort variants append an ORDER BY string that must first
' pass ValidateOrderByClause. Every call opens its own connection from the shared
' g_strConnectionString and closes it before returning. Every failure except a thread abort is
' rethrown as an ApplicationException carrying the method name and the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbTasks

#Region "Get Data Methods"

    ' GetDataTable
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDttbTasks
        ' Filters only by equality. Each parameter adds one criterion and all of them must hold,
        ' so calling with no parameters returns every row of tbTasks.
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                ' The '@' name is used both as the SQL placeholder and as the source of the column
                ' name, so a bad name is rejected here, before any connection is opened; the outer
                ' Catch then wraps this exception in another ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Example: "@RigName" becomes "[RigName] = @RigName". Trim strips '@' from
                    ' both ends, and the brackets let a column name contain spaces. The name is
                    ' not checked against the column list, so an unknown column only fails at the
                    ' server and is wrapped below.
                    strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                ' Example with two parameters: "WHERE [ProjectKey] = @ProjectKey AND [RigName] =
                ' @RigName".
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                ' The connection is opened before Fill, so Fill leaves it open, and the Using
                ' disposes it even when Fill throws.
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    ' The caller's SqlParameter objects are bound by name. An SqlParameter can
                    ' belong to only one parameter collection at a time, so each call needs
                    ' freshly created parameter objects.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTable = New clsDttbTasks
                        ' When no rows match, the result is an empty clsDttbTasks, not Nothing.
                        dad.Fill(GetDataTable)
                    End Using
                End Using
                ' The Using block's Dispose would also release the connection; closing it here
                ' returns it to the pool before the block ends.
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that callers still see it as an abort and
            ' not as an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps everything else, including the '@' check above, and keeps the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    'GetDataTableSort
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbTasks
        ' Same filtering as the equality GetDataTable overload, with the rows returned in the
        ' order given by strOrderBy.
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after any WHERE clause. A column list cannot be passed as a SQL
            ' parameter, so the caller's text is spliced into the statement only after
            ' ValidateOrderByClause accepts it. A rejected string throws before any connection is
            ' opened.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTableSort = New clsDttbTasks
                        dad.Fill(GetDataTableSort)
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    'GetDataTableLike
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDttbTasks
        ' String values are matched with LIKE and all other values with equality. Wildcards are
        ' not added, so the caller puts them in the value, as in "Drill%".
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The test looks at the .NET type of Value. "Drill%" gives "[TaskName] LIKE
                    ' @TaskName" and matches names starting with Drill, while an Integer 50 gives
                    ' "=". A Value of Nothing is not a String, so it also gets "=".
                    If TypeOf aspParam.Value Is String Then
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTableLike = New clsDttbTasks
                        dad.Fill(GetDataTableLike)
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function


    'GetDataTableLikeSort
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbTasks
        ' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
        ' GetDataTableSort.
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause, which holds a mix of LIKE and equality criteria.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTableLikeSort = New clsDttbTasks
                        dad.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by TaskID alone using a fixed statement, so no parameter names need checking.
    ''' When no task has that ID, the result is an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidTaskID As Guid) As clsDttbTasks
        Try
            ' Define SQL
            Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                                   "FROM [tbTasks] " & _
                                   "WHERE [TaskID] = @TaskID"

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    ' AddWithValue infers the SQL type from the Guid, which maps to
                    ' uniqueidentifier.
                    cmd.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTable = New clsDttbTasks
                        dad.Fill(GetDataTable)
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The ORDER BY is validated while the statement string is being built, so an invalid clause
    ''' throws inside the Try before any connection is made and is wrapped like any other error.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidTaskID As Guid) As clsDttbTasks
        Try
            ' Define SQL
            Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                                   "FROM [tbTasks] " & _
                                   "WHERE [TaskID] = @TaskID" & _
                                   " ORDER BY " & ValidateOrderByClause(strOrderBy)

            ' Execute SQL and return DataTable of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataTableSort = New clsDttbTasks
                        dad.Fill(GetDataTableSort)
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ' GetDataSet
    Friend Shared Function GetDataSet() As clsDstbTasks
        ' Returns every row of tbTasks in the set, with no filter and no ordering.
        Try
            ' Define SQL
            Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                                   "FROM [tbTasks]"

            ' Execute SQL and return DataSet of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDstbTasks
                        ' Fill(DataSet, "tbTasks") puts the rows into the set's table named
                        ' "tbTasks" and creates that table if the set has none by that name.
                        dad.Fill(GetDataSet, "tbTasks")
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row of tbTasks, ordered by the validated strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbTasks
        Try
            ' Define SQL
            Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                                   "FROM [tbTasks]" & _
                                   " ORDER BY " & ValidateOrderByClause(strOrderBy)

            ' Execute SQL and return DataSet of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDstbTasks
                        dad.Fill(GetDataSetSort, "tbTasks")
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filtering like the GetDataTable parameter-array overload, but the rows go into the
    ''' set's "tbTasks" table. A call with no arguments binds to the parameterless GetDataSet,
    ''' because Visual Basic prefers an overload without a ParamArray; both versions return all
    ''' rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbTasks
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' Execute SQL and return DataSet of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDstbTasks
                        dad.Fill(GetDataSet, "tbTasks")
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filtering plus a validated ORDER BY, with the result in a clsDstbTasks.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbTasks
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' The sort text is spliced into the SQL only after validation, following the WHERE
            ' clause.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            ' Execute SQL and return DataSet of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDstbTasks
                        dad.Fill(GetDataSetSort, "tbTasks")
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The set counterpart of GetDataTableLike: String values use LIKE with caller-supplied
    ''' wildcards, and other values use equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbTasks
        Try
            ' Define SQL string
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strParamNames As New List(Of String)

            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " & _
                     "FROM [tbTasks]"

            ' Map parameters to SQL statement criteria
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Chooses the operator from the runtime type of Value, as in GetDataTableLike.
                    If TypeOf aspParam.Value Is String Then
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamNames.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            If strParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamNames.ToArray(), " AND ")
            End If

            ' Execute SQL and return DataSet of retrieved data
            Using cnt As New SqlConnection(g_strConnectionString)
                cnt.Open()
                Using cmd As New SqlCommand(strSQL, cnt)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        GetDataSetLike = New clsDstbTasks
                        dad.Fill(GetDataSetLike, "tbTasks")
                    End Using
                End Using
                cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try
    End Function

    ' Allows only column names, brackets, commas, dots and sort keywords in an ORDER BY clause
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Accepts comma-separated terms. Each term is a bare word or a bracketed name made of word
        ' characters and spaces, optionally dot-qualified, and optionally followed by ASC or DESC
        ' in any case. For example, "[TaskStartTime] DESC, TaskName" passes, while "TaskName;
        ' DELETE" is rejected because ';' matches nothing in the pattern. A string of only
        ' whitespace also passes, because the whole term list is optional. Nothing skips the check
        ' entirely.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The accepted text is returned exactly as given, without trimming or rewriting.
        Return strOrderBy
    End Function

#End Region

End Class
