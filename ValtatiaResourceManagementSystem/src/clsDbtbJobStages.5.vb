' Reads rows of the tbJobStages table into typed ADO.NET containers: clsDttbJobStages tables,
' clsDstbJobStages datasets, or one clsDrtbJobStages row. The methods fall into two families. One
' opens and disposes its own SqlConnection from g_strConnectionString on every call. The other
' runs on an SqlConnection the caller passes in and leaves it open or closed as it found it. Every
' query starts from the same twenty-column SELECT and then adds one of three things: a JobStageID
' filter, a WHERE clause built from SqlParameter names (equality, or LIKE for string values in the
' Like variants), or an ORDER BY. Any ORDER BY text is first passed through CheckOrderBy, which
' checks it against astrSortColumns. The only shared state is the two read-only column-name
' arrays, and any failure other than ThreadAbortException reaches callers as an
' ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "GetDataTable methods"

    ''' <summary>
    ''' GetDataTable method returns a typed 'clsDttbJobStages' DataTable object
    ''' and initializes it with all of the records from the 'tbJobStages' table.
    ''' </summary>

    Friend Overloads Shared Function GetDataTable( _
            ByVal guidJobStageID As Guid) _
         As clsDttbJobStages

        ' Lists all twenty columns by name. Fill matches result columns to the typed table's
        ' columns by name under default mappings, so renaming a column here without renaming it in
        ' clsDttbJobStages would load it as an extra, untyped column instead of filling the
        ' existing one.
        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        ' Filters on the key through a named parameter, so the Guid is sent as a typed value and
        ' never appears in the statement text.
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        ' Built before the Try because both parts are constants and cannot fail; the single space
        ' keeps FROM [tbJobStages] and WHERE from running together.
        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            ' Each call opens its own connection and disposes it at End Using, so no connection is
            ' held between calls and callers need not manage one.
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument; the
                    ' name must match the @JobStageID placeholder in strWHEREClause exactly or SQL
                    ' Server reports an undeclared variable.
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dttb As New clsDttbJobStages
                        ' An unmatched Guid leaves the typed table empty rather than making the
                        ' method return Nothing, so callers test Rows.Count instead of checking
                        ' for Nothing.
                        sqlda.Fill(dttb)
                        ' Assigning to the function name sets the return value; the Using blocks
                        ' then exit normally and dispose the adapter and command, while the filled
                        ' table survives as the result.
                        GetDataTable = dttb
                    End Using
                End Using
                ' Closes before disposal on the success path; if Fill throws, this line is skipped
                ' and End Using still closes the connection as it disposes it.
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            ' Caught ahead of the general handler so an aborting thread keeps its own exception
            ' type and is not wrapped as a data error.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a bad connection string, a missing table or a timeout, is
            ' rethrown with the method and table in the message and the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataTableSort method returns a typed 'clsDttbJobStages' DataTable object
    ''' and initializes it with all of the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records depends on the
    ''' sort order specified in the 'strOrderBy' parameter.
    ''' </summary>

    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal guidJobStageID As Guid) _
         As clsDttbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        Try
            ' Built inside the Try, unlike GetDataTable, because CheckOrderBy can throw; its
            ' ApplicationException is then wrapped by the Catch below. Example: strOrderBy
            ' "StageNo DESC" yields "... WHERE [JobStageID] = @JobStageID ORDER BY StageNo DESC".
            strSQL = strSELECTClause & " " & strWHEREClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                ' Same per-call connection lifetime as GetDataTable; the ORDER BY only changes the
                ' statement text, not how the command runs.
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dttb As New clsDttbJobStages
                        ' Fill appends rows in the order SQL Server returns them, so the validated
                        ' ORDER BY decides the row order in the returned table.
                        sqlda.Fill(dttb)
                        GetDataTableSort = dttb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet All Rows methods"

    ''' <summary>
    ''' GetDataSet method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with all of the records from the 'tbJobStages' table.
    ''' </summary>

    Friend Shared Function GetDataSet() _
         As clsDstbJobStages

        ' No WHERE clause: every row of tbJobStages is read in one round trip and held in memory
        ' by the returned dataset.
        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSELECTClause, sqlcnx)
                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' The second argument sends rows to the DataTable named tbJobStages in the
                        ' dataset, which Fill creates if the dataset lacks one. Every dataset
                        ' method in this class uses the same name, so callers always find the rows
                        ' under it.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSet = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSetSort method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with all of the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records are defined
    ''' by the 'strOrderBy' parameter.
    ''' </summary>

    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String

        Try
            ' Only the sort text is concatenated into the statement; CheckOrderBy throws before
            ' any connection opens unless each comma-separated part is one of the twenty columns,
            ' optionally followed by ASC or DESC.
            strSQL = strSELECTClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' Rows arrive already sorted by the validated ORDER BY and keep that order
                        ' in the dataset's tbJobStages table.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSetSort = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSet method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records are equal.
    ''' </summary>

    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        ' Collects one "[Column] = @Column" condition per parameter; the conditions are joined
        ' with AND below, so a row must satisfy all of them.
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' Precondition: every parameter name must start with '@'. The check runs inside
                ' the Try, so this message reaches the caller wrapped, for example as the
                ' GetDataSet prefix followed by "Parameter name missing leading '@'. Parameter:
                ' JobID".
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' Trim('@'c) removes the '@' at either end to get the column name, so @JobID
                ' becomes "[JobID] = @JobID". Each parameter name must therefore equal a
                ' tbJobStages column, since the same name serves as both the column and the
                ' placeholder.
                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            ' With no parameters the WHERE is omitted and the whole table is returned. Two
            ' parameters @JobID and @IsActive give "WHERE [JobID] = @JobID AND [IsActive] =
            ' @IsActive".
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' The same parameter objects whose names built the WHERE text supply the
                    ' values, so every placeholder has a match. AddRange refuses an SqlParameter
                    ' that already belongs to another command's collection, so callers must pass
                    ' parameter objects not attached elsewhere.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' Fill runs the parameterised statement and loads the matching rows into
                        ' the dataset's tbJobStages table; no match leaves that table empty.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSet = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSetSort method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records are defined
    ''' by the 'strOrderBy' parameter.
    ''' </summary>

    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        ' Builds the same AND-joined equality conditions as GetDataSet(ParamArray) before the
        ' ORDER BY is appended.
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' The same '@' precondition as in GetDataSet(ParamArray); a failure is wrapped by
                ' the Catch at the end of this method.
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' Derives the column from the parameter name, e.g. @StageNo gives "[StageNo] =
                ' @StageNo".
                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            ' WHERE is added only when at least one condition exists. The ORDER BY that follows
            ' must come after it, as SQL requires.
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            'Add an order by clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' Parameters are attached after the full statement text is built; their names
                    ' must match the placeholders written into the WHERE clause.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSetSort = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSetLike method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records are equal.
    ''' </summary>

    Friend Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        ' Each condition becomes "[Column] LIKE @Column" when the parameter's runtime Value is a
        ' String, and "[Column] = @Column" otherwise. The choice follows the value's .NET type,
        ' not the parameter's SqlDbType.
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build UnParameterized WHERE Clause to handle a 'Like' comparison, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' Same '@' precondition as the equality variants; it is checked before the
                ' LIKE-or-equals choice for each parameter.
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' Test for a string parameter/value 
                If TypeOf sprmParameter.Value Is String Then
                    'Parameter/value contains a string, so perform a 'Like' comparison
                    listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                          & "] LIKE " & sprmParameter.ParameterName)
                Else
                    'Parameter/value does not contain a string, so perform a regular comparison
                    listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                          & "] = " & sprmParameter.ParameterName)
                End If
            Next

            ' Conditions of both kinds are ANDed together. Example: @RigName = "North%" and
            ' @IsActive = True give "WHERE [RigName] LIKE @RigName AND [IsActive] = @IsActive".
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' String values still travel as parameters. The caller supplies any % or _
                    ' wildcards inside the value; a string without wildcards matches much like
                    ' equality.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' Loads the matching rows into the dataset's tbJobStages table; with no
                        ' parameters every row is returned.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSetLike = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSetLikeSort method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records depends
    ''' on the sort order specified in the 'strOrderBy' parameter.
    ''' </summary>

    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        ' Same LIKE-or-equals conditions as GetDataSetLike; the only addition is the validated
        ' ORDER BY.
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build UnParameterized WHERE Clause to handle a 'Like' comparison, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' The '@' check runs per parameter before any SQL text is emitted for it; the
                ' first bad name stops the whole call.
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' Test for a string parameter/value 
                If TypeOf sprmParameter.Value Is String Then
                    'Parameter/value contains a string, so perform a 'Like' comparison
                    listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                          & "] LIKE " & sprmParameter.ParameterName)
                Else
                    'Parameter/value does not contain a string, so perform a regular comparison
                    listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                          & "] = " & sprmParameter.ParameterName)
                End If
            Next

            If listWhereClauseParts.Count > 0 Then
                ' The WHERE clause is completed before the ORDER BY is appended, so the clauses
                ' land in the order SQL requires.
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            'Add an order by clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' The same parameter objects bind the LIKE patterns and equality values
                    ' written into the WHERE text.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSetLikeSort = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


#End Region

#Region "GetDataSet Single Row by Primary Key Value methods"

    ''' <summary>
    ''' GetDataSet method returns a typed clsDstbJobStages DataSet object containing
    ''' a single row filtered on the method's parameter values.
    ''' </summary>

    Friend Shared Function GetDataSet( _
            ByVal guidJobStageID As Guid) _
         As clsDstbJobStages

        ' Runs the same key lookup as GetDataTable(Guid), but wraps the result in a dataset whose
        ' tbJobStages table holds the row.
        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        ' Both parts are constants, so the statement is assembled outside the Try.
        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' The Guid is bound as a UniqueIdentifier parameter; an unmatched value leaves
                    ' the dataset's table empty.
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' The row, if any, goes into the dataset's tbJobStages table, where the
                        ' other dataset methods also put their rows.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSet = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetDataSetSort method returns a typed clsDstbJobStages DataSet object
    ''' containing a single row filtered on the method's parameter values.
    ''' The order of the returned records depends on the
    ''' sort order specified in the strOrderBy parameter.
    ''' </summary>

    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal guidJobStageID As Guid) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        Try
            ' The sort is validated by CheckOrderBy inside the Try. Sorting changes nothing
            ' visible when JobStageID values are unique, since at most one row then comes back.
            strSQL = strSELECTClause & " " & strWHEREClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' Fills the dataset's tbJobStages table in the order set by the validated
                        ' ORDER BY.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetDataSetSort = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataSet: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


#End Region

#Region "GetRecord method"

    ''' <summary>
    ''' This 'GetRecord' method returns a Typed Dataset 'clsDstbJobStages' object that contains
    ''' a single record from the 'tbJobStages' table.
    ''' </summary>

    Friend Shared Function GetRecord( _
            ByVal guidJobStageID As Guid) _
         As clsDstbJobStages

        ' Same statement as GetDataSet(Guid); only the method name in the error message differs.
        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        ' Both parts are compile-time constants, so they are joined before the Try.
        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' The Guid is bound as a typed parameter; an unmatched key leaves the returned
                    ' dataset's table empty rather than returning Nothing.
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        ' Fill places the result under the same tbJobStages table name that
                        ' GetDataSet uses, so callers read both results the same way.
                        sqlda.Fill(dstb, "tbJobStages")
                        GetRecord = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message is prefixed with GetRecord and wraps the original exception, which stays
            ' available as InnerException.
            Throw New ApplicationException("clsDbtbJobStages.GetRecord: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' GetRecord method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the record from the 'tbJobStages' table depending
    ''' on the specified parameters.
    ''' </summary>

    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        ' Returns every row that satisfies all the equality conditions; nothing in the statement
        ' limits the result to one row.
        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' Same '@' precondition as the other ParamArray methods; the resulting exception
                ' is wrapped by this method's Catch with the GetRecord prefix.
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' The column comes from the parameter name without its '@', so names must match
                ' tbJobStages columns exactly apart from case.
                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            ' With no parameters the WHERE is omitted and the whole table is loaded.
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' AddRange binds values to the placeholders written into the WHERE text; a
                    ' parameter object can belong to only one command's collection at a time.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
                        sqlda.Fill(dstb, "tbJobStages")
                        GetRecord = dstb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetRecord: " _
                  & "Error retrieving data from table " _
                  & """tbJobStages"": " _
                  & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Sort order check"

    ''' <summary>
    ''' The allow-list CheckOrderBy compares each sort column against; it holds the same twenty
    ''' names as the SELECT list, so a column added to the query is sortable only once it is added
    ''' here.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = { _
            "JobStageID", "JobID", "StageNo", "RigName", "Manpower", "Probability", _
            "StartDate", "FinishDate", "JobStatus", "BudgetSale", "BudgetMargin", _
            "BudgetPercent", "FCSale", "FCMargin", "FCPercent", "IsActive", _
            "CreatedBy", "ModifiedBy", "CreatedDate", "ModifiedDate"}

    ''' <summary>
    ''' Returns the sort order unchanged when it only names columns of the
    ''' 'tbJobStages' table, each optionally followed by ASC or DESC.
    ''' </summary>

    Private Shared Function CheckOrderBy( _
            ByVal strOrderBy As String) _
         As String

        ' An empty or Nothing order string is returned as is without any check; the split loop
        ' below runs only for non-empty input.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return strOrderBy
        End If

        ' Each comma-separated part must pass on its own. "JobID," splits into "JobID" and an
        ' empty part, and the empty part has zero words, so it fails.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Runs of spaces collapse because empty entries are removed, so "StageNo   DESC" gives
            ' two words. Tabs are not separators, so a tab-joined pair stays one word and fails
            ' the column match.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim blnValid As Boolean = False

            ' Only one or two words are allowed: a column alone, or a column followed by a
            ' direction. "StartDate DESC NULLS" has three words and is rejected.
            If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
                ' One pair of square brackets may wrap the column, so "[RigName]" is checked as
                ' RigName. The original text, brackets included, is what goes into the SQL.
                Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)

                ' A case-insensitive membership test: "stageno" matches StageNo. Any text outside
                ' the twenty names, such as "StageNo;", finds no match and leaves blnValid False.
                For Each strName As String In astrSortColumns
                    If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                        blnValid = True
                    End If
                Next

                ' A second word must be ASC or DESC, in any case. It is tested after the column
                ' match, so a good column followed by a bad second word still fails.
                If astrWords.Length = 2 _
                      AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                      AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    blnValid = False
                End If
            End If

            ' The first failing part stops the check, and the message echoes the whole order
            ' string. Callers see it wrapped in their own ApplicationException because every call
            ' to this method sits inside a Try.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' A valid string is returned exactly as given. Example: " StageNo desc, [JobID]" passes
        ' both parts and is appended to ORDER BY unchanged, leading space and brackets included.
        Return strOrderBy
    End Function

#End Region


#Region " GetRecordLike "
    ''' <summary>
    ''' The same LIKE-or-equals filtering as GetDataSetLike, returned through an explicit Return;
    ''' its error text carries the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDstbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDstbJobStages
            ' Holds one condition per parameter, LIKE for String values and = for the rest, all
            ' joined with AND.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                If TypeOf prmCurParam.Value Is String Then
                    'strings and text are compared using LIKE
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " LIKE " & prmCurParam.ParameterName)
                Else
                    'all other search conditions use equality
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
                End If
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' With no parameters the statement stays a plain SELECT of the whole table.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'connect to database
            Using adoConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                adoConnection.Open()

                'initialize command object
                Using adoCommand As New SqlClient.SqlCommand(strSQL, adoConnection)
                    'set parameters
                    adoCommand.Parameters.AddRange(aspParams)

                    'initialize data adapter
                    Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                        'fill data set
                        stbJobStages = New clsDstbJobStages
                        ' Fills the dataset's tbJobStages table; stbJobStages is assigned only
                        ' here, and the Return below is reached only if Fill succeeded.
                        adoAdapter.Fill(stbJobStages, "tbJobStages")
                    End Using
                End Using

                'close connection
                adoConnection.Close()
            End Using

            'return data set
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            ' Wraps every non-abort failure, including the '@' precondition failure raised above,
            ' with the original kept as InnerException.
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetRecord: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function
#End Region

#Region " GetDataRow "
    ''' <summary>
    ''' Uses the caller's connection and never opens, closes or disposes it; ownership stays with
    ''' the caller. Fill opens a closed connection for the call and closes it again, and leaves an
    ''' already open connection open.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            ' Reads the whole table even though only one row is returned.
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    Using stbJobStages As clsDttbJobStages = New clsDttbJobStages
                        ' Fill loads every row into the typed table before the first one is
                        ' picked.
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
                            ' Only the first row is kept. With no ORDER BY, SQL Server promises no
                            ' particular order, so which row comes first is not fixed. An empty
                            ' table leaves the result Nothing, which callers must check for.
                            drtJobStages = CType(stbJobStages.Rows(0), clsDrtbJobStages)
                        End If
                    End Using
                End Using
            End Using

            'return data row
            Return drtJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            ' Wraps failures such as a connection in an unusable state or an SQL error, keeping
            ' the original as InnerException.
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' Returns the first row matching all the equality conditions, or Nothing when none match; the
    ''' caller's connection is used as in GetDataRow(SqlConnection).
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            ' Collects "[Column] = @Column" for each parameter. Every condition is equality here,
            ' whatever the value's type.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                'all search conditions use equality
                arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' Joins the conditions with AND; no parameters means the first row of the whole
                ' table.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    Using stbJobStages As clsDttbJobStages = New clsDttbJobStages
                        ' All matching rows are loaded even though only the first is returned.
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
                            ' When several rows match, which one comes first is not fixed, because
                            ' the statement has no ORDER BY. The cast relies on the typed table
                            ' producing clsDrtbJobStages rows.
                            drtJobStages = CType(stbJobStages.Rows(0), clsDrtbJobStages)
                        End If
                    End Using
                End Using
            End Using

            'return data row
            Return drtJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The row-returning counterpart of GetDataSetLike: string values compare with LIKE, all others
    ''' with =, and the first match or Nothing is returned.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            ' Each entry is "[Column] LIKE @Column" for a String value and "[Column] = @Column"
            ' for anything else.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                If TypeOf prmCurParam.Value Is String Then
                    'strings and text are compared using LIKE
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " LIKE " & prmCurParam.ParameterName)
                Else
                    'all other search conditions use equality
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
                End If
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' Example: @RigName = "%North%" alone gives "WHERE [RigName] LIKE @RigName", and
                ' the first matching row is returned.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    Using stbJobStages As clsDttbJobStages = New clsDttbJobStages
                        ' All matches are loaded before the first is taken, so a broad pattern
                        ' still reads every matching row.
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
                            ' No match leaves the result Nothing, and callers must handle that
                            ' case.
                            drtJobStages = CType(stbJobStages.Rows(0), clsDrtbJobStages)
                        End If
                    End Using
                End Using
            End Using

            'return data row
            Return drtJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The key lookup on the caller's connection: it returns the matching row, or Nothing if the
    ''' Guid matches none.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal guidJobStageID As Guid _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            ' The WHERE is part of one literal here rather than a separate constant, but the
            ' statement is the same as in GetDataTable(Guid).
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    Using stbJobStages As clsDttbJobStages = New clsDttbJobStages
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
                            ' Takes row 0, the only row when JobStageID values are unique; an
                            ' empty result leaves Nothing.
                            drtJobStages = CType(stbJobStages.Rows(0), clsDrtbJobStages)
                        End If
                    End Using
                End Using
            End Using

            'return data row
            Return drtJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function
#End Region

#Region " GetDataTable "
    ''' <summary>
    ''' Loads the whole table over the caller's connection, which is left open or closed exactly as
    ''' it was passed in.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' No filter and no sort: rows come back in whatever order SQL Server returns them.
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' The table is created just before Fill, so a failure in Fill is wrapped and
                    ' no partly filled table is returned.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The sort string is validated before the connection is touched. Because the statement is
    ''' built inside the Try, a rejected sort arrives wrapped as a GetDataTable error.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' CheckOrderBy runs while this initializer executes. Example: "FinishDate DESC" gives
            ' "... FROM [tbJobStages] ORDER BY FinishDate DESC".
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] ORDER BY " & CheckOrderBy(strOrderBy)

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' Rows keep the validated sort order as Fill appends them.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The equality-filtered table over a caller connection: every row that satisfies all the
    ''' parameters, with no limit on count.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' One "[Column] = @Column" entry per parameter, later joined with AND.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                'all search conditions use equality
                arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' No parameters gives an unfiltered read of the whole table.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' Parameters were attached before this call; Fill runs the command with those
                    ' values and fills the typed table.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' Combines the equality WHERE of GetDataTable(SqlConnection, ParamArray) with the validated
    ''' ORDER BY; the sort argument comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' Equality conditions only; strings are not switched to LIKE in this overload.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                'all search conditions use equality
                arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' The WHERE must be complete before ORDER BY is appended, so the two steps cannot
                ' be swapped.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'add ORDER BY clause to SQL statement
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' Rows arrive filtered and sorted, and keep that order in the typed table.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The table-returning LIKE variant over a caller connection; the String/non-String rule
    ''' matches GetDataSetLike.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' String values get LIKE and others get =, so a date or Guid parameter is always an
            ' exact match.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                If TypeOf prmCurParam.Value Is String Then
                    'strings and text are compared using LIKE
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " LIKE " & prmCurParam.ParameterName)
                Else
                    'all other search conditions use equality
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
                End If
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' Example: @JobStatus = "Open%" and @JobID = some Guid give "WHERE [JobStatus]
                ' LIKE @JobStatus AND [JobID] = @JobID".
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' Patterns are bound as parameter values, so their wildcards are read by SQL
                    ' Server and never joined into the statement text.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' The LIKE filter plus a validated sort, over the caller's connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' The same LIKE-or-equals rule as GetDataTableLike.
            Dim arrstrWhere As New List(Of String)
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'set up WHERE clause if there are parameters
            For Each prmCurParam As SqlClient.SqlParameter In aspParams
                'ensure leading @ in parameter name
                If Not prmCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurParam.ParameterName)

                'add condition to WHERE clause
                If TypeOf prmCurParam.Value Is String Then
                    'strings and text are compared using LIKE
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " LIKE " & prmCurParam.ParameterName)
                Else
                    'all other search conditions use equality
                    arrstrWhere.Add("[" & prmCurParam.ParameterName.Trim("@"c) & "]" & " = " & prmCurParam.ParameterName)
                End If
            Next prmCurParam

            'add WHERE clause to SQL statement
            If arrstrWhere.Count > 0 Then
                ' WHERE comes first; the ORDER BY is appended after it.
                strSQL &= " WHERE " & Join(arrstrWhere.ToArray, " AND ")
            End If

            'add ORDER BY clause to SQL statement
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set parameters
                adoCommand.Parameters.AddRange(aspParams)

                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
                    ' The filtered rows are stored in the sorted order SQL Server returns.
                    adoAdapter.Fill(stbJobStages)
                End Using
            End Using

            'return data table
            Return stbJobStages

        Catch exp As System.Threading.ThreadAbortException
            'do nothing
            Throw

        Catch exp As Exception
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function
#End Region


#Region "Sort Order Check"
  ''' <summary>
  ''' Lists the same twenty column names, in the same order, as astrSortColumns and the SELECT
  ''' statements.
  ''' </summary>
  Private Shared ReadOnly astrOrderByColumns() As String = { _
      "JobStageID", "JobID", "StageNo", "RigName", "Manpower", _
      "Probability", "StartDate", "FinishDate", "JobStatus", "BudgetSale", _
      "BudgetMargin", "BudgetPercent", "FCSale", "FCMargin", "FCPercent", _
      "IsActive", "CreatedBy", "ModifiedBy", "CreatedDate", "ModifiedDate"}
#End Region

#Region "GetDataTable Methods"
  ''' <summary>
  ''' The key lookup into a typed table over the caller's connection; scConnection is not opened,
  ''' closed or disposed here.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDttbJobStages
    ' Assigned only inside the Try; both Catch blocks throw, so the Return after End Try is
    ' reached only once Fill has run.
    Dim clsDttbJobStages As clsDttbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    ' Statement text, command and adapter are all created inside the Try, so any failure is
    ' wrapped with the GetDataTable prefix.
    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      ' Using on an existing variable still disposes the command at End Using, even if Fill
      ' throws.
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        ' The adapter is disposed as the block ends; the filled table stays referenced by the
        ' local variable.
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDttbJobStages = New clsDttbJobStages()
          ' An unmatched Guid leaves the typed table empty, and it is still returned.
          sdaAdapter.Fill(clsDttbJobStages)
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      ' Wraps the failure and keeps the original as InnerException; the ThreadAbortException
      ' handler above stops aborts from taking this path.
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataTable: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    ' Reached only after a successful Fill, because every Catch above ends in a Throw.
    Return clsDttbJobStages
  End Function

  ''' <summary>
  ''' The same lookup with a validated ORDER BY; CheckOrderBy runs as the string is built inside the
  ''' Try, so a bad sort is wrapped too.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDttbJobStages
    Dim clsDttbJobStages As clsDttbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      ' Disposes the command whether or not Fill succeeds; the caller's connection is unaffected.
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDttbJobStages = New clsDttbJobStages()
          ' Fills the table in the order the ORDER BY sets.
          sdaAdapter.Fill(clsDttbJobStages)
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataTable: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDttbJobStages
  End Function
#End Region

#Region "GetDataSet Methods"
  ''' <summary>
  ''' Loads the whole table into the dataset's tbJobStages table over the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      ' The command and then the adapter are disposed in nested blocks; neither disposal touches
      ' scConnection.
      Using cmdCommand
        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' The table name tells Fill where the rows go inside the typed dataset.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' A validated sort over the whole table, read on the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection) As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Rows enter the dataset's tbJobStages table already in sorted order.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Builds the same equality WHERE as GetDataSet(ParamArray), but runs it on the caller's
  ''' connection.
  ''' </summary>
  Friend Shared Function GetDataSet(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      ' Iterates the caller's parameters in order, so the conditions appear in the WHERE in that
      ' order too.
      For Each sspSqlParameter In aspParams
        ' A name without a leading '@' stops the call before any command exists. Trim with a
        ' one-element char array removes '@' from both ends, just as Trim("@"c) does elsewhere.
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      ' Conditions are ANDed; with none the whole table is returned.
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        ' Binds the same parameter objects whose names produced the placeholders.
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Fills the dataset's tbJobStages table with every matching row.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Equality WHERE, then the validated ORDER BY, over the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      ' Each accepted parameter adds one equality condition named after itself.
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If
      ' Appended after the WHERE; CheckOrderBy throws for anything other than the twenty columns
      ' with optional ASC or DESC.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Filtered rows land sorted in the dataset's tbJobStages table.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' The dataset LIKE variant on a caller connection: String values use LIKE, everything else uses
  ''' =.
  ''' </summary>
  Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      ' Checks the '@' prefix first, then picks the operator from the parameter's runtime value.
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            ' A String value becomes a LIKE pattern, so a value such as "North%" matches every
            ' RigName beginning with North.
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            ' Non-string values, such as numbers, dates, Booleans and Guids, are compared exactly.
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' All rows matching every condition are loaded into the dataset's tbJobStages table.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' The LIKE filter and a validated sort on the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            ' String values become LIKE patterns, with any wildcards supplied by the caller inside
            ' the value.
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If
      ' The sort is checked only after the WHERE is built, so a bad parameter name is reported
      ' before a bad sort string.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Matching rows are stored in sorted order.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' A dataset holding the row for one JobStageID, read on the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataSet(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' An unmatched Guid leaves the dataset's tbJobStages table empty; the dataset itself is
          ' still returned.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' The key lookup with a validated ORDER BY, built inside the Try so a rejected sort is wrapped
  ''' as a GetDataSet error.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Fills the dataset table; with unique keys the sort has at most one row to order.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function
#End Region

#Region "GetRecord Methods"
  ''' <summary>
  ''' The same lookup as GetDataSet(SqlConnection, Guid), reported under the GetRecord name when it
  ''' fails.
  ''' </summary>
  Friend Shared Function GetRecord(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Single Record Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Returns a dataset in every successful case; callers check whether its tbJobStages
          ' table has a row.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Every row matching all the equality conditions, over the caller's connection; the result is
  ''' not limited to one record.
  ''' </summary>
  Friend Shared Function GetRecord(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      ' For each parameter, checks the '@' prefix and then adds "[Column] = @Column".
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      ' No parameters gives the whole table.
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' All matches go into the dataset's tbJobStages table.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' A LIKE-capable record lookup on the caller's connection, with the same operator rule as
  ''' GetDataSetLike.
  ''' </summary>
  Friend Shared Function GetRecordLike(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      ' The operator is chosen per parameter from the runtime type of its value.
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            ' String values act as LIKE patterns, so several rows can match and all of them are
            ' returned.
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            ' Other values use exact equality.
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Fills the dataset with every row that satisfies all the conditions.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      ' Wraps failures under the GetRecord name, keeping the original as InnerException.
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

#End Region

End Class
