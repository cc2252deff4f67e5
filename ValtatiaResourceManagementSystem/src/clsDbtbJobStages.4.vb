' Reads and updates rows of the tbJobStages table through ADO.NET by turning SqlParameter objects
' from the caller into SQL text. Each parameter name, without its leading '@', becomes a bracketed
' column name that is compared with, or set to, that same parameter. The select methods open their
' own connection from mdlDeclaration.g_strConnectionString and fill a clsDttbJobStages table
' through a SqlDataAdapter. They return either that table or its first row. Update instead runs on
' a connection and optional transaction that the caller supplies. Sort expressions go straight
' into the query text and so must first pass IsValidOrderBy. Each method except IsValidOrderBy
' rethrows ThreadAbortException unchanged and wraps any other error in an ApplicationException
' that keeps the original as InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Methods"

    ''' <summary>
    ''' Update records in the database
    ''' </summary>
    ''' <param name="scConnection">Database connection to run the query</param>
    ''' <param name="stTransaction">Database transaction (optional)</param>
    ''' <param name="aspParams">Parameters to update</param>
    ''' <remarks>The listing order of the parameters determine the order in which the update fields appear in the query. 
    ''' A minimum of 1 (one) parameter must be provided. This routine may NOT be used to update all records in a table.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidJobStageID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Holds one "[Column] = @Column" fragment per parameter, in the order the parameters were
        ' passed; joined with commas, these fragments form the SET clause.
        Dim lstrUpdateList As New List(Of String)
        Dim strQuery As String

        Try 'Build update query
            For Each lspParam As SqlClient.SqlParameter In aspParams
                ' The name check runs before any SQL is built or sent, so one bad name rejects the
                ' whole update; the catch below then wraps this exception like any other error.
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                ' TrimStart removes only leading '@' characters, so "@FCSale" yields "[FCSale] =
                ' @FCSale"; each parameter name must therefore equal a column name of tbJobStages.
                lstrUpdateList.Add("[" & lspParam.ParameterName.TrimStart("@"c) & "] = " & lspParam.ParameterName)

            Next
            ' With parameters @JobStatus and @IsActive the text becomes "UPDATE [tbJobStages] SET
            ' [JobStatus] = @JobStatus, [IsActive] = @IsActive WHERE [JobStageID] = @JobStageID".
            ' With no parameters, nothing sits between SET and WHERE, the server rejects the
            ' statement, and the caller receives an ApplicationException.
            strQuery = "UPDATE [tbJobStages] SET " & String.Join(", ", lstrUpdateList.ToArray) & " WHERE [JobStageID] = @JobStageID"

            'Run query
            Using cmdUpdate As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                With cmdUpdate.Parameters
                    ' The key gets an explicit UniqueIdentifier type and always comes from
                    ' guidJobStageID, so the update reaches only rows whose JobStageID equals it;
                    ' the caller's parameters are added after it unchanged.
                    .Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    .AddRange(aspParams)
                End With
                ' scConnection must already be open, because this method neither opens nor closes
                ' it. The affected-row count is discarded, so an ID that matches no row completes
                ' without error.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown untouched so that a thread abort is not turned into an ApplicationException
            ' by the general catch below.
            Throw

        Catch ex As Exception
            ' Wraps every other failure, including the missing '@' check above, adding the method
            ' and table name while keeping the original exception as InnerException.
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Get the first record in the table
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrtbJobStages

        Dim drResult As clsDrtbJobStages = Nothing
        Dim strQuery As String

        Try
            ' There is no WHERE and no ORDER BY, so this query does not fix which row comes first;
            ' the result is some row of the table, or Nothing when the table is empty.
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                ' A new connection is opened from the shared connection string on each call and
                ' closed before returning, so no connection is held between calls.
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtResult As New clsDttbJobStages
                            sdaSelect.Fill(dtResult)
                            ' The cast relies on the typed table producing clsDrtbJobStages rows;
                            ' the row is handed back even though the table's Using block ends
                            ' right after.
                            If dtResult.Rows.Count > 0 Then drResult = CType(dtResult.Rows(0), clsDrtbJobStages)
                        End Using
                    End Using
                End Using
                ' Closed explicitly here, although End Using would also close the connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        ' Nothing when the table had no rows.
        Return drResult

    End Function

    ''' <summary>
    ''' Get the first record matching the parameters
    ''' </summary>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbJobStages

        Dim drResult As clsDrtbJobStages = Nothing
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                ' Trim strips '@' from both ends of the name, unlike TrimStart in Update; "@JobID"
                ' becomes "[JobID] = @JobID", so each parameter name must match a column.
                lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)

            Next
            ' Conditions are joined with AND, so a row must meet every parameter. With no
            ' parameters the WHERE is left out and the query reads the whole table, like the
            ' parameterless overload. A parameter whose value is DBNull matches nothing under the
            ' default ANSI_NULLS setting, because "= NULL" is never true.
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    ' The caller's own parameter objects are attached here, so their names must
                    ' line up with the @-placeholders written into the WHERE text.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtResult As New clsDttbJobStages
                            sdaSelect.Fill(dtResult)
                            ' Only the first row is kept; when several rows match, the query has
                            ' no ORDER BY, so which match comes back is not fixed.
                            If dtResult.Rows.Count > 0 Then drResult = CType(dtResult.Rows(0), clsDrtbJobStages)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Get the first record matching the parameters (string parameters are matched with LIKE)
    ''' </summary>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbJobStages

        Dim drResult As clsDrtbJobStages = Nothing
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                ' LIKE is chosen only when Value is actually a String; a Value of Nothing or
                ' DBNull, a Guid, a date or a number falls through to equality.
                If TypeOf lspParam.Value Is String Then
                    ' Wildcards come from the value itself: @RigName set to "North%" matches every
                    ' RigName starting with North, while a value without % or _ acts as a plain
                    ' equality test.
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If

            Next
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtResult As New clsDttbJobStages
                            sdaSelect.Fill(dtResult)
                            ' As in GetDataRow, this is the first row of an unordered result, or
                            ' Nothing when nothing matches.
                            If dtResult.Rows.Count > 0 Then drResult = CType(dtResult.Rows(0), clsDrtbJobStages)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Get the record with the given ID
    ''' </summary>
    ''' <param name="guidJobStageID">ID of the record</param>
    Friend Overloads Shared Function GetDataRow(ByVal guidJobStageID As System.Guid) As clsDrtbJobStages

        Dim drResult As clsDrtbJobStages = Nothing
        Dim strQuery As String

        Try
            ' The ID always travels as a parameter and is never concatenated into the text.
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    ' AddWithValue infers the UniqueIdentifier type from the Guid value.
                    cmdSelect.Parameters.AddWithValue("@JobStageID", guidJobStageID)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtResult As New clsDttbJobStages
                            sdaSelect.Fill(dtResult)
                            ' Nothing when no record has this ID.
                            If dtResult.Rows.Count > 0 Then drResult = CType(dtResult.Rows(0), clsDrtbJobStages)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataRow: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Get all records in the table
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim strQuery As String

        Try
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Created inside the Using blocks but not disposed here, because the
                        ' filled table is the result and the caller owns it.
                        dtResult = New clsDttbJobStages
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        ' This line is never reached with dtResult unassigned, because any failure above ends in a
        ' throw.
        Return dtResult

    End Function

    ''' <summary>
    ''' Get all records in the table, sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim strQuery As String

        Try
            ' strOrderBy becomes part of the SQL text and cannot be sent as a parameter, so it is
            ' checked first. A failed check throws, the catch below wraps it, and the query never
            ' runs.
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Column names in the sort expression are not matched against the table here; an
            ' unknown column surfaces as a server error when the query runs.
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages] ORDER BY " & strOrderBy

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDttbJobStages
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Get all records matching the parameters
    ''' </summary>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                ' Builds the same equality-only WHERE as GetDataRow, but every matching row is
                ' returned, not just the first.
                lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)

            Next
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDttbJobStages
                        ' With no parameters the table receives every row of tbJobStages, the same
                        ' as the parameterless GetDataTable.
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Get all records matching the parameters, sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                ' Parameter names are checked before the sort expression, so a bad name is
                ' reported even when strOrderBy is also invalid.
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)

            Next
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")
            ' The WHERE clause is already in place at this point, which matters because ORDER BY
            ' has to follow it in the statement text.
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' For example, strOrderBy "StageNo, [StartDate] DESC" with @JobID gives "... WHERE
            ' [JobID] = @JobID ORDER BY StageNo, [StartDate] DESC".
            strQuery = strQuery & " ORDER BY " & strOrderBy

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDttbJobStages
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Get all records matching the parameters (string parameters are matched with LIKE)
    ''' </summary>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                ' String values get LIKE and all other values get equality, mixed within one
                ' WHERE: @RigName "%A%" plus @IsActive True gives "[RigName] LIKE @RigName AND
                ' [IsActive] = @IsActive".
                If TypeOf lspParam.Value Is String Then
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If

            Next
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDttbJobStages
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        ' The filled table, possibly holding zero rows when nothing matches.
        Return dtResult

    End Function

    ''' <summary>
    ''' Get all records matching the parameters (string parameters are matched with LIKE), sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="aspParams">Parameters to filter on</param>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbJobStages

        Dim dtResult As clsDttbJobStages
        Dim lstrWhereList As List(Of String)
        Dim strQuery As String

        Try 'Build select query
            lstrWhereList = New List(Of String)
            strQuery = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbJobStages]"
            For Each lspParam As SqlClient.SqlParameter In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)

                If TypeOf lspParam.Value Is String Then
                    ' Same choice between LIKE and equality as GetDataTableLike, so the caller's
                    ' string values must carry any wildcards.
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhereList.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If

            Next
            If lstrWhereList.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstrWhereList.ToArray, " AND ")
            ' Validated after the filter is built, as in GetDataTableSort, and before anything
            ' reaches the server.
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strQuery = strQuery & " ORDER BY " & strOrderBy

            'Run query
            Using scConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDttbJobStages
                        sdaSelect.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.GetDataTable: Error retrieving data from table ""tbJobStages"": " & ex.Message, ex)

        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Checks that a sort expression only holds column names with an optional ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        ' One sort item is a bracketed name (any characters except ']') or a run of word
        ' characters. It may be followed by a dot and a second such name, then by whitespace and
        ' ASC or DESC. "[Start Date]", "tbJobStages.StageNo" and "FinishDate desc" each match;
        ' "StartDate;" and "StartDate DESC DESC" do not.
        Const strItem As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?"

        ' The pattern is anchored at both ends with items separated by commas, so the whole string
        ' must consist of sort items and nothing else. Nothing short-circuits to False before
        ' Regex.IsMatch sees it, and an empty or blank string fails because at least one item is
        ' required. IgnoreCase accepts asc or desc in any case. Because \w also covers digits, a
        ' bare number such as "2" passes, and SQL Server reads it as a column position.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase)

    End Function


#End Region


End Class
