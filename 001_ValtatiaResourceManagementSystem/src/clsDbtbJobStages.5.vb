Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "GetDataTable methods"

    ''' <summary>
    ''' GetDataTable method returns a typed 'clsDttbJobStages' DataTable object
    ''' and initializes it with all of the records from the 'tbJobStages' table.
    ''' </summary>

    Friend Shared Function GetDataTable( _
            ByVal guidJobStageID As Guid) _
         As clsDttbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        ' The constants carry no surrounding spaces, so this space keeps "[tbJobStages]" and
        ' "WHERE" apart.
        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' AddWithValue with a Guid sends the value as uniqueidentifier, matching the
                    ' JobStageID comparison in the WHERE clause.
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        ' The table is created outside any Using block. Disposing the adapter,
                        ' command and connection therefore leaves the filled rows intact for the
                        ' caller.
                        Dim dttb As New clsDttbJobStages
                        ' Fill(DataTable) matches result columns to the typed table's columns by
                        ' name. A result column the typed table lacks is added to it under the
                        ' default MissingSchemaAction.Add.
                        sqlda.Fill(dttb)
                        GetDataTable = dttb
                    End Using
                End Using
                sqlcnx.Close()
            End Using

        Catch threadex As ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the general handler below does not
            ' wrap it as an ApplicationException. The runtime raises it again at the end of any
            ' Catch block regardless.
            Throw
        Catch ex As Exception
            ' Every other failure, including parameter-name and sort-order errors, is wrapped
            ' here. The original message is appended and the original exception is kept as
            ' InnerException, so callers only need to catch ApplicationException.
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

    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal guidJobStageID As Guid) _
         As clsDttbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        Try
            ' CheckOrderBy runs inside the Try and before any connection opens. A rejected sort
            ' order is therefore reported through the same wrapper as a database error, without
            ' touching the server.
            strSQL = strSELECTClause & " " & strWHEREClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dttb As New clsDttbJobStages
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

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSELECTClause, sqlcnx)
                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        ' The DataSet is created outside any Using block, so it survives the
                        ' disposal of the adapter, command and connection.
                        Dim dstb As New clsDstbJobStages
                        ' The name routes the rows into the DataSet table called "tbJobStages". If
                        ' clsDstbJobStages has no table with that name, Fill adds a new untyped
                        ' one instead.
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
            ' Here the sort string is appended directly after the table name, because this
            ' overload has no WHERE clause.
            strSQL = strSELECTClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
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
    ''' GetDataSet method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the records from the 'tbJobStages' table depending
    ''' on the specified parameters. The order of the returned records are equal.
    ''' </summary>

    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' Without the '@', the clause below would read "[JobID] = JobID". That compares
                ' the column with itself and matches every non-null row instead of filtering, so
                ' the name is checked before any SQL is built.
                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                ' The parameter name without its '@' becomes the bracketed column name, so each
                ' name must be a tbJobStages column. For example, @JobID and @StageNo give
                ' "[JobID] = @JobID AND [StageNo] = @StageNo".
                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added and every row is returned. Calling
            ' GetDataSet() with no arguments binds to the parameterless overload instead of this
            ' one.
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' SqlParameter can belong to only one parameter collection, so each call needs
                    ' new parameter objects.
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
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
        Dim listWhereClauseParts As New List(Of String)

        Try
            ' Filters are added first and ORDER BY last. SQL Server requires this order, so the
            ' WHERE clause must be finished before the sort is appended.
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            'Add an order by clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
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
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build UnParameterized WHERE Clause to handle a 'Like' comparison, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' The same '@' rule applies here. A missing '@' would turn the value placeholder
                ' into a bare column name.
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

            ' String values were given LIKE, so the caller supplies the wildcards. "Rig%" matches
            ' every RigName starting with "Rig", and a value without % or _ matches only that
            ' text. Values are still sent as parameters; only the operator changes.
            If listWhereClauseParts.Count > 0 Then
                ' A DBNull or Nothing value is not a String, so it gets '='. Under the default
                ' ANSI_NULLS setting, that comparison matches no rows.
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddRange(aspParams)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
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
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build UnParameterized WHERE Clause to handle a 'Like' comparison, if needed
            For Each sprmParameter As SqlParameter In aspParams

                ' A name without '@' would leave a bare column name where the value placeholder
                ' belongs.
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

            ' String values were given LIKE and the caller supplies the wildcards. A DBNull value
            ' gets '=', which under the default ANSI_NULLS setting matches no rows.
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            'Add an order by clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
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

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                    Using sqlda As New SqlDataAdapter(sqlcmd)
                        Dim dstb As New clsDstbJobStages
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
            strSQL = strSELECTClause & " " & strWHEREClause & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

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


#End Region

#Region "GetRecord method"

    ''' <summary>
    ''' This 'GetRecord' method returns a Typed Dataset 'clsDstbJobStages' object that contains
    ''' a single record from the 'tbJobStages' table.
    ''' </summary>

    Friend Shared Function GetRecord( _
            ByVal guidJobStageID As Guid) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
        Const strWHEREClause As String = "WHERE [JobStageID] = @JobStageID"

        Dim strSQL As String

        strSQL = strSELECTClause & " " & strWHEREClause

        Try
            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
                    sqlcmd.Parameters.AddWithValue("@JobStageID", guidJobStageID)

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


    ''' <summary>
    ''' GetRecord method returns a typed 'clsDstbJobStages' DataSet object
    ''' and initializes it with the record from the 'tbJobStages' table depending
    ''' on the specified parameters.
    ''' </summary>

    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) _
         As clsDstbJobStages

        Const strSELECTClause As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

        Dim strSQL As String
        Dim listWhereClauseParts As New List(Of String)

        Try
            strSQL = strSELECTClause

            'Build Parameterized WHERE Clause, if needed
            For Each sprmParameter As SqlParameter In aspParams

                If Not sprmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                          & " Parameter: " & sprmParameter.ParameterName)
                End If

                listWhereClauseParts.Add("[" & sprmParameter.ParameterName.Trim("@"c) _
                      & "] = " & sprmParameter.ParameterName)
            Next

            ' Every supplied parameter is joined with AND, and nothing limits the result to one
            ' row. All matching rows come back, and calling GetRecord() with no arguments returns
            ' the whole table.
            If listWhereClauseParts.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClauseParts.ToArray, " AND ")
            End If

            Using sqlcnx As New SqlConnection(g_strConnectionString)
                sqlcnx.Open()

                Using sqlcmd As New SqlCommand(strSQL, sqlcnx)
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
    ''' This list must stay in step with the column list in the SELECT constants. A column added to
    ''' the queries cannot be sorted on until it is also added here, because CheckOrderBy rejects
    ''' any name that is not listed.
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

        If String.IsNullOrEmpty(strOrderBy) Then
            Return strOrderBy
        End If

        For Each strPart As String In strOrderBy.Split(","c)
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim blnValid As Boolean = False

            ' Each comma-separated part must hold one or two words. A trailing comma or ",,"
            ' leaves a part with no words, and "StageNo DESC x" has three words, so both are
            ' rejected.
            If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
                ' Leading '[' and trailing ']' characters are stripped before the lookup, so
                ' "[StageNo] DESC" is checked as StageNo.
                Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)

                For Each strName As String In astrSortColumns
                    ' The match ignores case, so "stageno desc" passes.
                    If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                        blnValid = True
                    End If
                Next

                ' The optional second word must be ASC or DESC in any case. Other words such as
                ' "DESCENDING" make the whole sort order invalid.
                If astrWords.Length = 2 _
                      AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                      AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    blnValid = False
                End If
            End If

            If Not blnValid Then
                ' The whole sort string goes into the message. This is thrown inside the callers'
                ' Try blocks, so callers receive it wrapped in a second ApplicationException, with
                ' this one as InnerException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The caller's string is returned as written, not rebuilt, so its brackets, spacing and
        ' letter case go into the ORDER BY clause unchanged.
        Return strOrderBy
    End Function

#End Region

End Class
