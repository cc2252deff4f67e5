' Reads rows of the tbSchedules table into typed DataTable or DataSet objects and deletes rows
' from it, using parameterized SqlClient commands throughout. Each read method builds one SELECT
' over the same nine columns. It may then add a WHERE clause assembled from caller-supplied
' parameters and an ORDER BY text, and lets a SqlDataAdapter fill a fresh result object. Most
' methods run on a connection, and usually a transaction, that the caller owns and never close
' either; one Delete overload opens and closes its own connection. Every method rethrows thread
' aborts unchanged and wraps any other failure in an ApplicationException whose message names the
' method and table and keeps the original as inner exception.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbSchedules


#Region "Shared DataTable functions"
    ''' <summary>
    ''' Returns the rows whose ScheduleID equals guidScheduleID as a typed table rather than a
    ''' dataset; an unknown ID yields an empty table, not an exception. A transaction, if given,
    ''' must belong to scConnection, because SqlCommand rejects a mismatched pair when it executes.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, guidScheduleID As System.Guid) As clsDttbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers the parameter type from the Guid, so the value is sent as a
                ' uniqueidentifier and compared without any string conversion.
                scmdSelect.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dtt As New clsDttbSchedules
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards, but leaves an already open connection open; the result rows are
                    ' appended to dtt.
                    sdaSelect.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown untouched so the runtime's abort handling is not masked
            ' by the wrapping below; every other error becomes an ApplicationException with the
            ' original kept as InnerException.
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same single-ID lookup as GetDataTable, but strOrderBy is appended after ORDER BY exactly as
    ''' given, so it must be valid SQL for these columns, for example "[RigName] DESC". An empty
    ''' string leaves the query ending in "ORDER BY ", which the server rejects and which surfaces
    ''' as the wrapped ApplicationException.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, guidScheduleID As System.Guid) As clsDttbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dtt As New clsDttbSchedules
                    sdaSelect.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "Shared DataSet functions"
    ''' <summary>
    ''' Loads every row of tbSchedules with no filter and no defined order.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(
                scConnection As SqlConnection,
                stTransaction As SqlTransaction
            ) As clsDstbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    ' With no table mappings on the adapter, the source name "tbSchedules" becomes
                    ' the DataTable name inside dst, so rows go into an existing table of that
                    ' name or a newly created one.
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Unfiltered read of the whole table sorted by strOrderBy, which is inserted into the SQL text
    ''' unchanged and so must be a column list the server accepts, such as "[CreatedDate] DESC,
    ''' [RigName]".
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(
                strOrderBy As String,
                scConnection As SqlConnection,
                stTransaction As SqlTransaction
            ) As clsDstbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    Friend Overloads Shared Function GetDataSet(
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            ' Parameters are validated and translated in array order, so the AND terms follow the
            ' order of the arguments. A Nothing element fails on ParameterName and reaches the
            ' caller through the wrapped exception.
            For Each spParam In aspParams
                ' A name without a leading "@" stops the query before anything is sent. Because
                ' this throw is inside the Try, the caller sees it wrapped, as
                ' "clsDbtbSchedules.GetDataSet: Error retrieving data from table "tbSchedules":
                ' Parameter name missing leading '@'. Parameter: RigID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Trim("@"c) strips "@" from both ends of the name to get the column, so "@RigName"
            ' maps to [RigName]. The name is spliced into the SQL inside brackets, so it must
            ' match a real column or the server reports an invalid column name; joining with " AND
            ' " means every condition must hold.
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                ' The caller's own SqlParameter objects are attached, not copies. SqlClient
                ' refuses a parameter that already sits in another command's collection, so each
                ' call needs freshly created parameter objects.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    Friend Overloads Shared Function GetDataSetSort(
                strOrderBy As String,
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            ' Appended unconditionally, so strOrderBy must not be empty here either.
            strSQL &= " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            For Each spParam In aspParams
                ' The type test looks at the runtime Value, so a parameter whose Value is Nothing
                ' or DBNull is not a String and gets "=" rather than LIKE.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same LIKE/equality filter as GetDataSetLike, followed by the caller's ORDER BY text. With no
    ''' parameters it returns the whole table sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(
                strOrderBy As String,
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            ' ORDER BY has to follow WHERE in the statement, so it is added only after the filter
            ' terms are joined.
            strSQL &= " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(
                        dst,
                        "tbSchedules"
                    )
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' DataSet variant of the single-ID lookup. Matching rows go into the "tbSchedules" table of a
    ''' new dataset, and a missing ID leaves that table empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, guidScheduleID As System.Guid) As clsDstbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(dst, "tbSchedules")
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as the Guid overload of GetDataSet and returns the same shape; only the
    ''' method name in a wrapped error message differs. The row count is not checked, so callers
    ''' must handle zero rows themselves.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, guidScheduleID As System.Guid) As clsDstbSchedules
        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(dst, "tbSchedules")
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Record lookup by arbitrary column equality, built exactly like the ParamArray GetDataSet.
    ''' The returned dataset holds several rows when the filter is not unique, and the whole table
    ''' when no parameters are passed.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            Using scmdSelect As New SqlCommand(
                    strSQL,
                    scConnection,
                    stTransaction
                )
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(dst, "tbSchedules")
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-based counterpart of the ParamArray GetRecord. String values are matched with LIKE and
    ''' others with "=", and a wrapped error message carries the GetRecord prefix.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(
                scConnection As SqlConnection,
                stTransaction As SqlTransaction,
                ParamArray aspParams() As Data.SqlClient.SqlParameter
            ) As clsDstbSchedules
        Try
            Dim lststrWhere As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else : lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lststrWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(lststrWhere.ToArray(), " AND ")
            Using scmdSelect As New SqlCommand(
                        strSQL,
                        scConnection,
                        stTransaction
                    )
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Dim dst As New clsDstbSchedules
                    sdaSelect.Fill(dst, "tbSchedules")
                    Return dst
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Function
#End Region

#Region "Shared DELETE command functions"
    ''' <summary>
    ''' Standalone delete that opens its own connection from mdlDeclaration.g_strConnectionString,
    ''' so it runs and commits independently of any transaction the caller holds elsewhere. An ID
    ''' with no matching row deletes nothing and raises no error, because the affected-row count is
    ''' ignored.
    ''' </summary>
    Friend Shared Sub Delete(guidScheduleID As System.Guid)
        Try
            Dim strSQL As String = "DELETE FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            ' The Using block disposes the connection even when ExecuteNonQuery throws, so it is
            ' released on both the success path and the error path.
            Using cnTarget As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnTarget.Open()
                Using scmdDelete As New SqlCommand(strSQL, cnTarget)
                    scmdDelete.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                    scmdDelete.ExecuteNonQuery()
                End Using
                cnTarget.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.Delete: Error deleting data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection without a transaction. The connection must already be open,
    ''' because ExecuteNonQuery, unlike a data adapter's Fill, does not open it. If that connection
    ''' has a pending local transaction, SqlClient refuses the command, so use the overload that
    ''' takes the transaction in that case.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, guidScheduleID As System.Guid)
        Try
            Dim strSQL As String = "DELETE FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            Using scmdDelete As New SqlCommand(strSQL, scConnection)
                scmdDelete.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                scmdDelete.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.Delete: Error deleting data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional delete: the removal becomes permanent only when the caller commits
    ''' stTransaction and is undone if it rolls back. The connection must be open, and the
    ''' transaction must belong to it.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, guidScheduleID As System.Guid)
        Try
            Dim strSQL As String = "DELETE FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"
            Using scmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdDelete.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
                scmdDelete.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbtbSchedules.Delete: Error deleting data from table ""tbSchedules"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class
