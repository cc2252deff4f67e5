Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbJobStages

#Region " GetRecordLike "
    ''' <summary>
    ''' Loads matching stage rows into a new typed data set. It opens and closes its own
    ''' connection from g_strConnectionString. Each parameter name without its leading @ is used
    ''' as the column name. String values are compared with LIKE and all other values with =.
    ''' With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDstbJobStages
        ' Any error, including the missing-@ check below, is rethrown as an
        ' ApplicationException with the original as inner exception.
        Try
            'initialization
            Dim stbJobStages As clsDstbJobStages
            ' Each parameter adds one condition, and the conditions are joined with AND, so a
            ' row must meet all of them. Example: @JobID holding a Guid and @RigName holding
            ' "North%" give "WHERE [JobID] = @JobID AND [RigName] LIKE @RigName".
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
                ' The placeholders in this text are bound by AddRange below, so every
                ' parameter name must also be a real column of tbJobStages; an unknown name
                ' fails at the server. The caller's SqlParameter objects are added as they
                ' are, and one object can belong to only one command's collection, so pass
                ' fresh instances for each call.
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
                        ' The table name must match the typed table in the data set; under any
                        ' other name Fill would add a separate untyped table.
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
            ' ThreadAbortException is caught above and rethrown as it is, so an abort is not
            ' turned into this wrapped error.
            Throw New ApplicationException( _
              "clsDbtbJobStages.GetRecord: Error retrieving data from table ""tbJobStages"": " & exp.Message, exp)

        End Try
    End Function
#End Region

#Region " GetDataRow "
    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. There is
    ''' no WHERE or ORDER BY, so which row comes first is up to the server. The caller's
    ''' connection may be open or closed: Fill opens a closed connection and closes it again
    ''' afterwards.
    ''' </summary>
    Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    Using stbJobStages As clsDttbJobStages = New clsDttbJobStages
                        ' The whole table is read even though only one row is kept.
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
                            ' The row keeps its link to its table, so its typed columns can
                            ' still be read after the Using block disposes the table.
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
    ''' Returns the first row whose columns equal all given parameter values, or Nothing when
    ''' none match. Every condition uses =, strings included, so % and _ in a value are matched
    ''' literally. There is no ORDER BY, so when several rows match, which one is returned is
    ''' not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
            ' Conditions are built as in GetRecordLike, but always with =.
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
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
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
    ''' Same as the parameter overload of GetDataRow, except that String values use LIKE. The
    ''' caller supplies any % or _ in the value; a string without wildcards matches exactly.
    ''' Non-string values still use =.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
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
                        adoAdapter.Fill(stbJobStages)

                        'if table empty --> return nothing
                        'else --> return first row
                        If stbJobStages.Rows.Count > 0 Then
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
    ''' Looks up one stage by its key. AddWithValue takes the SQL type from the Guid value, so
    ''' the parameter is sent as uniqueidentifier. This overload needs no parameter naming or
    ''' checks.
    ''' </summary>
    Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal guidJobStageID As Guid _
        ) As clsDrtbJobStages
        Try
            'initialization
            Dim drtJobStages As clsDrtbJobStages = Nothing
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
                            ' If more than one row carries this ID, only the first is
                            ' returned.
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
    ''' Returns every stage row in server order. An empty table gives an empty typed table,
    ''' never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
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
    ''' strOrderBy is placed into the SQL text, not bound as a parameter, so it goes through
    ''' CheckOrderBy first. A rejected value throws before any query runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            Dim strSQL As String = _
              "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] ORDER BY " & CheckOrderBy(strOrderBy)

            'initialize command object
            Using adoCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'initialize data adapter
                Using adoAdapter As New SqlClient.SqlDataAdapter(adoCommand)
                    'fill data table
                    stbJobStages = New clsDttbJobStages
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
    ''' With no parameters this returns the whole table, the same as the single-argument
    ''' overload. An empty result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
            ' All conditions use =, even for strings, so wildcard characters are not expanded.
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

    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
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
                ' ORDER BY is appended only after the WHERE clause, because SQL requires it to
                ' follow WHERE.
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
    ''' String values use LIKE and all other types use =. Wildcards must be part of the caller's
    ''' value. An empty result is an empty table.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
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
    ''' Combines the LIKE filtering of GetDataTableLike with a sort order that is checked by
    ''' CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDttbJobStages
        Try
            'initialization
            Dim stbJobStages As clsDttbJobStages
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
                ' The WHERE clause comes before ORDER BY, which is appended next.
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
    ''' Accepts one or more comma-separated column names, each optionally in brackets and
    ''' followed by ASC or DESC in any letter case. For example, "[StageNo] DESC, StartDate"
    ''' passes, while "StageNo; StartDate" and an empty string fail. \w admits letters, digits
    ''' and underscores, and dots allow qualified names such as tbJobStages.StageNo. Names are
    ''' not checked against the table, so an unknown column passes here and fails at the server.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        'allow only column names, each with an optional sort direction
        If Not Regex.IsMatch(strOrderBy, "^\s*\[?[\w\.]+\]?(\s+(ASC|DESC))?\s*(,\s*\[?[\w\.]+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' A Nothing value makes Regex.IsMatch throw ArgumentNullException instead of this
            ' exception. The calling method's catch wraps either one.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The value is returned unchanged, surrounding spaces included, since the pattern
        ' already allows them.
        Return strOrderBy
    End Function
#End Region

End Class
