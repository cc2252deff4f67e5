Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStages
    ''' <summary>
    ''' Gets one row from the tbJobStages table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDrtbJobStages or Nothing if not found.</returns>
    ''' <remarks>
    ''' GetDataRow requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
     ) As clsDbtbJobStages.clsDrtbJobStages
        
        Dim drtbRow As clsDbtbJobStages.clsDrtbJobStages = Nothing
        
        Try
            ' There is no WHERE or ORDER BY, so this reads the whole table and keeps whichever row
            ' the server returns first. That row is not fixed between calls.
            Const cstrSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            Using scmdCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dttbData As New clsDbtbJobStages.clsDttbJobStages
                        ' Fill opens scConnection if it is closed and closes it again afterwards.
                        ' A connection that is already open, as it must be when stTransaction is
                        ' set, stays open.
                        sdaAdapter.Fill(dttbData)
                        If dttbData.Rows.Count > 0 Then
                            drtbRow = dttbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' This clause must stay ahead of the general Catch, so that a thread abort passes up
            ' unchanged instead of being wrapped in ApplicationException.
            Throw
        
        Catch ex As Exception
            ' Every other failure, SqlException included, reaches callers as ApplicationException,
            ' with the original as InnerException and its message appended.
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        ' Nothing when the table holds no rows.
        Return drtbRow
        
    End Function
    
    ''' <summary>
    ''' Gets one row from the tbJobStages table based on a unique index.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDrtbJobStages or Nothing if not found.</returns>
    ''' <remarks>
    ''' GetDataRow requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDrtbJobStages
        
        Dim drtbRow As clsDbtbJobStages.clsDrtbJobStages = Nothing
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            ' Each parameter name doubles as a column name. For example, "@JobID" becomes "[JobID]
            ' = @JobID", and several parameters are joined with AND. A name that is not a column
            ' of tbJobStages fails on the server and comes back wrapped in ApplicationException.
            For Each sprmParam As SqlParameter In aspParams
                
                ' The leading "@" is required because the same name serves both as the SQL
                ' variable and, with "@" trimmed, as the bracketed column.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                ' If a parameter holds DBNull.Value, "=" matches no row under the default
                ' ANSI_NULLS setting, since NULL never compares equal.
                strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
            Next
            
            ' With an empty ParamArray no WHERE is added, and the first row of the whole table
            ' comes back as in the first overload. Passing Nothing instead of an array fails in
            ' the For Each and surfaces as ApplicationException.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's SqlParameter objects are added to this command as they are. A
                ' parameter that already belongs to another command's collection is rejected, so
                ' each call needs its own parameter instances.
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dttbData As New clsDbtbJobStages.clsDttbJobStages
                        sdaAdapter.Fill(dttbData)
                        If dttbData.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept, and without ORDER
                            ' BY which row that is is not fixed.
                            drtbRow = dttbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return drtbRow
        
    End Function
    
    ''' <summary>
    ''' Gets one row from the tbJobStages table based on a unique index.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDrtbJobStages or Nothing if not found.</returns>
    ''' <remarks>
    ''' GetDataRow requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataRowLike( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDrtbJobStages
        
        Dim drtbRow As clsDbtbJobStages.clsDrtbJobStages = Nothing
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            For Each sprmParam As SqlParameter In aspParams
                
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                ' Only String values get LIKE, so the caller supplies any wildcards. For example,
                ' a value of "Rig%" gives "[RigName] LIKE @RigName" and matches every name
                ' starting with "Rig". "%", "_" and "[" inside a plain value also act as pattern
                ' characters. Values of other types, dates and Guids included, still use "=".
                If TypeOf sprmParam.Value Is String Then
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & sprmParam.ParameterName)
                Else
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
                End If
            Next
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dttbData As New clsDbtbJobStages.clsDttbJobStages
                        sdaAdapter.Fill(dttbData)
                        If dttbData.Rows.Count > 0 Then
                            ' As with "=" filters, only the first matching row is kept.
                            drtbRow = dttbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return drtbRow
        
    End Function
    
    ''' <summary>
    ''' Gets one row from the tbJobStages table based on a unique index.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDrtbJobStages or Nothing if not found.</returns>
    ''' <remarks>
    ''' GetDataRow requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal guidJobStageID As Guid _
     ) As clsDbtbJobStages.clsDrtbJobStages
        
        Dim drtbRow As clsDbtbJobStages.clsDrtbJobStages = Nothing
        
        Try
            Const cstrSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"
            
            Using scmdCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)
                ' AddWithValue takes the SQL type from the Guid value, so the parameter is sent as
                ' uniqueidentifier.
                scmdCommand.Parameters.AddWithValue("@JobStageID", guidJobStageID)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dttbData As New clsDbtbJobStages.clsDttbJobStages
                        sdaAdapter.Fill(dttbData)
                        If dttbData.Rows.Count > 0 Then
                            drtbRow = dttbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return drtbRow
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages

        Try
            Const cstrSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            Using scmdCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' The table is created before Fill, so when there are no rows the method
                    ' returns an empty table and never Nothing.
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return dttbData
        
    End Function

    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table according to the strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing column names, commas, ASC and DESC to apply as ORDER BY criteria to the SELECT statement.</param>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            ' Validation runs inside the Try, so a rejected strOrderBy reaches the caller as
            ' ApplicationException wrapping the ArgumentException, not as ArgumentException
            ' itself.
            ValidateJobStagesOrderBy(strOrderBy)
            
            ' strOrderBy is concatenated rather than passed as a parameter, because ORDER BY
            ' cannot take column names as parameters. ValidateJobStagesOrderBy is the only limit
            ' on what it may contain.
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] ORDER BY " & strOrderBy
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on strWhere.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            For Each sprmParam As SqlParameter In aspParams
                
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                ' Same name-to-column mapping as GetDataRow, but every matching row is kept.
                strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
            Next
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    ' When nothing matches, the result is an empty table, not Nothing.
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on strWhere according to the strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing column names, commas, ASC and DESC to apply as ORDER BY criteria to the SELECT statement.</param>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            For Each sprmParam As SqlParameter In aspParams
                
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
            Next
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            ' This check comes after the WHERE loop, so a parameter name without "@" is reported
            ' before a bad strOrderBy.
            ValidateJobStagesOrderBy(strOrderBy)
            ' For example, "@JobID" with strOrderBy "[StageNo], StartDate DESC" ends the statement
            ' with "WHERE [JobID] = @JobID ORDER BY [StageNo], StartDate DESC".
            strSQL &= ( " ORDER BY " & strOrderBy )
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function

    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on strWhere.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableLike( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            For Each sprmParam As SqlParameter In aspParams
                
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                ' String values use LIKE with caller-supplied wildcards; all other types use "=".
                If TypeOf sprmParam.Value Is String Then
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & sprmParam.ParameterName)
                Else
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
                End If
            Next
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    ' Returns an empty table when no row matches the combined conditions.
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on strWhere according to the strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing column names, commas, ASC and DESC to apply as ORDER BY criteria to the SELECT statement.</param>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter() _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            Dim strWhere As New List(Of String)
            
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            
            For Each sprmParam As SqlParameter In aspParams
                
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParam.ParameterName)
                End If
                
                ' The LIKE rule is the same as in GetDataTableLike; only the ORDER BY below is
                ' added.
                If TypeOf sprmParam.Value Is String Then
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & sprmParam.ParameterName)
                Else
                    strWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & sprmParam.ParameterName)
                End If
            Next
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            ' Checked after the WHERE loop here as well, so parameter name errors are reported
            ' first.
            ValidateJobStagesOrderBy(strOrderBy)
            strSQL &= ( " ORDER BY " & strOrderBy )
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.Parameters.AddRange(aspParams)
                
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on a unique index.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal guidJobStageID As Guid _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            Const cstrSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"
            
            Using scmdCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)
                
                ' Filtering on JobStageID gives zero rows when the Guid is not present, and Fill
                ' then leaves the table empty.
                scmdCommand.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function
    
    ''' <summary>
    ''' Gets multiple rows from the tbJobStages table based on a unique index according to the strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing column names, commas, ASC and DESC to apply as ORDER BY criteria to the SELECT statement.</param>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object or Nothing.</param>
    ''' <returns>clsDbtbJobStages.clsDttbJobStages or Nothing if no rows found.</returns>
    ''' <remarks>
    ''' GetDataTable requires a valid SqlConnection object. If the SqlTransaction is Nothing then
    ''' the connection cannot be in a pending local transaction started by the BeginTransaction
    ''' method.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal guidJobStageID As Guid _
     ) As clsDbtbJobStages.clsDttbJobStages
        
        Dim dttbData As clsDbtbJobStages.clsDttbJobStages
        
        Try
            ' Checked before the statement is built; a failure here is wrapped in
            ' ApplicationException like any other.
            ValidateJobStagesOrderBy(strOrderBy)
            
            ' JobStageID is the only filter, and the ORDER BY only decides the order of whatever
            ' rows it returns.
            Dim strSQL As String = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] WHERE [JobStageID] = @JobStageID ORDER BY " & strOrderBy
            
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                
                scmdCommand.Parameters.AddWithValue("@JobStageID", guidJobStageID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    dttbData = New clsDbtbJobStages.clsDttbJobStages
                    sdaAdapter.Fill(dttbData)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        
        End Try
        
        Return dttbData
        
    End Function

    ''' <summary>
    ''' Allows only column names, brackets, dots, commas and whitespace in ORDER BY criteria.
    ''' </summary>
    Private Shared Sub ValidateJobStagesOrderBy(ByVal strOrderBy As String)
        ' The pattern allows word characters, whitespace, square brackets, commas and dots only.
        ' "[StageNo] ASC, StartDate DESC" passes, while parentheses, quotes, semicolons and "-"
        ' fail. Nothing is treated as an empty string, and an empty or blank value passes, leaving
        ' a bare "ORDER BY" that the server rejects.
        If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' The parameter name given to ArgumentException is "strOrderBy", matching the argument
            ' of every public sort method that calls this check.
            Throw New ArgumentException("Invalid ORDER BY criteria.", "strOrderBy")
        End If
    End Sub

#Region "Forward schedule methods"

    ''' <summary>
    ''' Active stages of active jobs that are still running on or after dtFrom (FinishDate on or
    ''' after dtFrom), with their job and rig: JobStageID, JobID, RigID, JobCode, TenderNumber,
    ''' JobName, RegionName, LocationName, Probability, Manpower, StartDate, FinishDate, FCSale
    ''' and FCMargin, ordered by StartDate.
    ''' </summary>
    ''' <param name="dtFrom">The first day of the schedule.</param>
    ''' <returns>An untyped DataTable, empty when no stage qualifies.</returns>
    ''' <remarks>The Jobs export (frmJobsView1.ExportToExcel) draws these stages per rig.</remarks>
    Friend Overloads Shared Function GetJobStages(ByVal dtFrom As Date) As DataTable

        Return GetJobStages(" AND js.[FinishDate] >= @FromDate", New SqlParameter("@FromDate", SqlDbType.DateTime) With {.Value = dtFrom})

    End Function

    ''' <summary>
    ''' Active stages of active jobs that overlap the period dtStart..dtEnd (the stage starts on
    ''' or before dtEnd and finishes on or after dtStart), with the same columns and order as
    ''' GetJobStages(dtFrom).
    ''' </summary>
    ''' <param name="dtStart">The first moment of the period.</param>
    ''' <param name="dtEnd">The last moment of the period.</param>
    ''' <returns>An untyped DataTable, empty when no stage qualifies.</returns>
    ''' <remarks>The FC sale and margin totals (frmJobsView1.CalculateFCSaleMargin) read these.</remarks>
    Friend Overloads Shared Function GetJobStages(ByVal dtStart As Date, ByVal dtEnd As Date) As DataTable

        Return GetJobStages(" AND js.[StartDate] <= @EndDate AND js.[FinishDate] >= @StartDate", _
                            New SqlParameter("@StartDate", SqlDbType.DateTime) With {.Value = dtStart}, _
                            New SqlParameter("@EndDate", SqlDbType.DateTime) With {.Value = dtEnd})

    End Function

    ''' <summary>
    ''' Fills an untyped table from the SELECT shared by both GetJobStages overloads, with each
    ''' overload's date conditions (strDateWhere) and their parameters. FC sale and margin fall
    ''' back to the budget figures when they are NULL, as they do in the Jobs screen. The job's location is the
    ''' tbLocations row whose StreetAddress2 is the job's Address2 (the Site Address 2 that the
    ''' Jobs screen picks from tbLocations); grouping keeps one row per stage.
    ''' </summary>
    Private Overloads Shared Function GetJobStages(ByVal strDateWhere As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Dim strSQL As String = "SELECT js.[JobStageID], js.[JobID], js.[RigID], j.[JobCode], j.[TenderNumber], j.[JobName], j.[RegionName]," & _
               " l.[LocationName], js.[Probability], js.[Manpower], js.[StartDate], js.[FinishDate]," & _
               " COALESCE(js.[FCSale], js.[BudgetSale]) AS [FCSale], COALESCE(js.[FCMargin], js.[BudgetMargin]) AS [FCMargin]" & _
               " FROM [tbJobStages] AS js" & _
               " INNER JOIN [tbJobs] AS j ON js.[JobID] = j.[JobID]" & _
               " LEFT OUTER JOIN (SELECT [StreetAddress2], MIN([LocationName]) AS [LocationName] FROM [tbLocations] GROUP BY [StreetAddress2]) AS l" & _
               " ON j.[Address2] = l.[StreetAddress2]" & _
               " WHERE js.[IsActive] = @IsActive AND j.[IsActive] = @IsActive" & strDateWhere & _
               " ORDER BY js.[StartDate] ASC, js.[StageNo] ASC"

        Try
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = True
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim dtResult As New DataTable("tbJobStages")
                        sdaAdapter.Fill(dtResult)
                        Return dtResult
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetJobStages: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletes the record in the "tbJobStages" table matching the primary key field. An ID that
    ''' matches no row deletes nothing and raises no error.
    ''' </summary>
    ''' <param name="guidJobStageID">The Job Stage ID.</param>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Sub Delete(ByVal guidJobStageID As Guid)

        Const strSQL As String = "DELETE FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

        Try
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.Delete: Error deleting data from table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
