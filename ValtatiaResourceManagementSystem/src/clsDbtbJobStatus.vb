' Reads and writes rows of the tbJobStatus table through SqlClient, with each Shared method
' building one parameterized statement and running it. Insert and Update each come in three
' connection styles: overloads that open and close their own connection from
' g_strConnectionString, overloads that run on a caller's already open connection, and overloads
' that also enlist in the caller's transaction. Update and GetDataRow also accept a ParamArray of
' SqlParameter, whose names double as column names in the generated statement. Each failure other
' than a thread abort is rethrown as an ApplicationException that names the method and keeps the
' original as its inner exception.
Option Strict Off
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStatus

#Region "Insert Functions"

    ''' <summary>
    ''' Generates the new key on the client with Guid.NewGuid before connecting, so the caller
    ''' learns the ID without reading it back. A Nothing name or IsActive is stored as SQL NULL.
    ''' </summary>
    Friend Shared Function Insert( _
            ByVal strJobStatusName As String, _
            ByVal blnIsActive As Boolean?) As System.Guid

        Dim strSQL As String
        Dim guidJobStatusID As System.Guid

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"
            guidJobStatusID = System.Guid.NewGuid()

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' A failed Open, such as an unreachable server, is also caught and wrapped by the
                ' general handler below.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                    ' A parameter whose Value is Nothing counts as not supplied, so a missing name
                    ' is mapped to DBNull.Value to store NULL. An empty string is not Nothing and
                    ' is stored as an empty value.
                    If strJobStatusName Is Nothing Then
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                    End If
                    ' A Boolean? with no value maps to NULL; otherwise the boxed True or False
                    ' goes to the Bit column.
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                    End If
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close ends the connection on the normal path; if an exception skips it, the
                ' Using block still disposes and closes the connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Caught ahead of the general handler so that a thread abort propagates unwrapped
            ' instead of being turned into an ApplicationException.
            Throw
        Catch exError As Exception
            ' Wraps every other failure, including SqlException from the server, appending its
            ' message and keeping it as InnerException, so callers catch one exception type and
            ' can still inspect the cause.
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try

        ' Reached only if no exception left the Try, so the returned key names a row the server
        ' accepted.
        Return guidJobStatusID
    End Function

    ''' <summary>
    ''' Same insert, but with a key chosen by the caller, so the ID is fixed before the row exists;
    ''' nothing is returned, and any server rejection, such as a key or constraint violation,
    ''' arrives wrapped.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidJobStatusID As System.Guid, _
            ByVal strJobStatusName As String, ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                    If strJobStatusName Is Nothing Then
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                    End If
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                    End If
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open: this overload neither opens nor
    ''' closes it, so several calls can share one connection. SqlClient refuses to run a command
    ''' without a transaction on a connection that has a pending local transaction, so the
    ''' transaction overloads are needed in that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
            ByVal strJobStatusName As String, _
            ByVal blnIsActive As Boolean?) As System.Guid

        Dim strSQL As String
        Dim guidJobStatusID As System.Guid

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"
            guidJobStatusID = System.Guid.NewGuid()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try

        Return guidJobStatusID
    End Function

    ''' <summary>
    ''' Caller-supplied key on the caller's open connection; the connection is left open for the
    ''' caller to close.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal guidJobStatusID As System.Guid, _
            ByVal strJobStatusName As String, ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the insert in stTransaction by passing it to the SqlCommand constructor. The
    ''' transaction must belong to scConnection, and the row becomes permanent only when the caller
    ''' commits, so a later rollback removes the row the returned ID points to.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal strJobStatusName As String, _
            ByVal blnIsActive As Boolean?) As System.Guid

        Dim strSQL As String
        Dim guidJobStatusID As System.Guid

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"
            guidJobStatusID = System.Guid.NewGuid()

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try

        Return guidJobStatusID
    End Function

    ''' <summary>
    ''' Transactional form with a caller-supplied key; commit or rollback stays with the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal guidJobStatusID As System.Guid, ByVal strJobStatusName As String, _
            ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbJobStatus] ([JobStatusID], [JobStatusName], [IsActive]) " & _
                "VALUES (@JobStatusID, @JobStatusName, @IsActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Insert: Error inserting record to table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Overwrites both columns of the row whose JobStatusID matches, so Nothing for either argument
    ''' writes NULL rather than leaving that column unchanged. If no row matches, ExecuteNonQuery
    ''' affects zero rows and its count is discarded, so the call still returns normally.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidJobStatusID As System.Guid, _
            ByVal strJobStatusName As String, ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "UPDATE [tbJobStatus] SET [JobStatusName] = @JobStatusName, [IsActive] = @IsActive " & _
                    "WHERE [JobStatusID] = @JobStatusID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                    If strJobStatusName Is Nothing Then
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                    End If
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                    End If
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal guidJobStatusID As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try
            ' Example: parameters @JobStatusName and @IsActive produce the SET list
            ' [JobStatusName] = @JobStatusName, [IsActive] = @IsActive.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the general handler wraps it again, and the caller
                    ' sees this message as the inner exception of the Update error.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' At least one parameter is needed: with an empty array the SET clause is empty, the
            ' server rejects the statement, and the caller gets the wrapped ApplicationException.
            strSQL = "UPDATE [tbJobStatus] SET " & String.Join(", ", lstFields.ToArray) & _
                " WHERE [JobStatusID] = @JobStatusID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                    ' The caller's SqlParameter objects join this command's collection, and
                    ' SqlClient does not let one parameter belong to two collections, so new
                    ' parameter objects are needed for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed-column update on the caller's open connection; as in the own-connection form, Nothing
    ''' writes NULL and an unmatched ID changes nothing without error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJobStatusID As System.Guid, _
            ByVal strJobStatusName As String, ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "UPDATE [tbJobStatus] SET [JobStatusName] = @JobStatusName, [IsActive] = @IsActive " & _
                    "WHERE [JobStatusID] = @JobStatusID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Column-list update on the caller's open connection, building the same SET clause from
    ''' parameter names, with the same need for at least one parameter.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJobStatusID As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [tbJobStatus] SET " & String.Join(", ", lstFields.ToArray) & _
                " WHERE [JobStatusID] = @JobStatusID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed-column update inside the caller's transaction; the change becomes permanent only when
    ''' the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal guidJobStatusID As System.Guid, ByVal strJobStatusName As String, _
            ByVal blnIsActive As Boolean?)

        Dim strSQL As String

        Try
            strSQL = "UPDATE [tbJobStatus] SET [JobStatusName] = @JobStatusName, [IsActive] = @IsActive " & _
                    "WHERE [JobStatusID] = @JobStatusID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                If strJobStatusName Is Nothing Then
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatusName", System.Data.SqlDbType.NVarChar).Value = strJobStatusName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", System.Data.SqlDbType.Bit).Value = blnIsActive
                End If
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Column-list update inside the caller's transaction, with the same naming rule and non-empty
    ''' requirement for aspParams.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJobStatusID As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [tbJobStatus] SET " & String.Join(", ", lstFields.ToArray) & _
                " WHERE [JobStatusID] = @JobStatusID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@JobStatusID", System.Data.SqlDbType.UniqueIdentifier).Value = guidJobStatusID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.Update: Error updating record in table ""tbJobStatus"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region "Get Data Row Functions"

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT, or Nothing when the table is empty. With no
    ''' ORDER BY, which row comes first is up to the server, so on a table with several rows the
    ''' result is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrtbJobStatus

        Dim drtbResult As clsDrtbJobStatus = Nothing
        Dim strSQL As String

        Try
            strSQL = "SELECT [JobStatusID], [JobStatusName], [IsActive] " & _
                "FROM [tbJobStatus]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dttbResult As New clsDttbJobStatus()
                            ' Fill loads every row of the table into memory before the first one
                            ' is taken.
                            sdaAdapter.Fill(dttbResult)
                            If dttbResult.Rows.Count > 0 Then
                                ' Rows(0) is typed as DataRow; assigning it to the typed row
                                ' variable relies on Option Strict Off for the implicit narrowing
                                ' conversion, which throws InvalidCastException at run time if the
                                ' row is not a clsDrtbJobStatus.
                                drtbResult = dttbResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & exError.Message, exError)
        End Try

        Return drtbResult
    End Function

    ''' <summary>
    ''' Returns the first row matching every parameter as an equality test, or Nothing if none
    ''' match. With an empty array no WHERE clause is added and it behaves like the parameterless
    ''' overload, though a call with no arguments resolves to that overload rather than this one.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbJobStatus

        Dim drtbResult As clsDrtbJobStatus = Nothing
        Dim lstFields As List(Of String)
        Dim strSQL As String

        Try
            lstFields = New List(Of String)
            strSQL = "SELECT [JobStatusID], [JobStatusName], [IsActive] " & _
                "FROM [tbJobStatus]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, whereas Update uses TrimStart.
                ' Example: @IsActive with value True yields [IsActive] = @IsActive. Under the
                ' default ANSI_NULLS setting an equality test never matches NULL, so a DBNull
                ' parameter value finds no rows.
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join; two parameters give WHERE
                ' [JobStatusName] = @JobStatusName AND [IsActive] = @IsActive.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The parameters are attached to the SELECT command, which the adapter runs as
                    ' its SelectCommand during Fill.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dttbResult As New clsDttbJobStatus()
                            sdaAdapter.Fill(dttbResult)
                            If dttbResult.Rows.Count > 0 Then
                                drtbResult = dttbResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & exError.Message, exError)
        End Try

        Return drtbResult
    End Function

#End Region

End Class
