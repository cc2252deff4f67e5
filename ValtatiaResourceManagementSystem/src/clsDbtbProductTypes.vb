Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbProductTypes

#Region "INSERT"
    ''' <summary>
    ''' Opens and closes its own connection and creates the key itself with Guid.NewGuid, so the
    ''' caller learns the new row's ProductTypeID only from the return value.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal strProductTypeName As System.String, _
                                     ByVal blnIsActive As System.Nullable(Of System.Boolean)) As System.Guid
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"
            ' The ID is generated before any database work so it can be returned once
            ' ExecuteNonQuery succeeds. If the insert fails, the exception path never reaches the
            ' Return and the Guid is discarded.
            Dim guidProductTypeID As System.Guid = Guid.NewGuid()

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The key parameter is typed UniqueIdentifier explicitly, so the Guid is sent
                    ' as a SQL uniqueidentifier rather than having its type inferred from the
                    ' value.
                    scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                    ' A Nothing name is sent as DBNull.Value because ADO.NET treats a parameter
                    ' whose Value is Nothing as not supplied, not as SQL NULL.
                    If strProductTypeName Is Nothing Then
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                    End If
                    ' A Nullable(Of Boolean) without a value compares equal to Nothing here. One
                    ' with a value is boxed as a plain Boolean, which the Bit parameter sends as 1
                    ' or 0.
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If

                    ' The affected-row count from ExecuteNonQuery is ignored. Any server error
                    ' surfaces as a SqlException and is wrapped by the Catch below.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close runs only on the success path. If the command throws, End Using still
                ' disposes the connection, so it is never left open either way.
                scConnection.Close()
            End Using

            Return guidProductTypeID
        Catch exp As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as-is so the general handler below does not
            ' disguise the abort as a data error.
            Throw
        Catch exp As System.Exception
            ' The original exception is kept as InnerException, so its type and stack trace, such
            ' as a SqlException's error number, stay reachable even though the caller sees an
            ' ApplicationException.
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same statement as the overload above, but the caller supplies the ProductTypeID,
    ''' which lets it choose the key in advance instead of receiving a generated one.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                    If strProductTypeName Is Nothing Then
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                    End If
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns and must already have opened. No Open or Close happens
    ''' here, so the connection stays open for further calls after this returns. The key is
    ''' generated here and returned.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
                                            ByVal strProductTypeName As System.String, _
                                            ByVal blnIsActive As System.Nullable(Of System.Boolean)) As System.Guid
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"
            Dim guidProductTypeID As System.Guid = Guid.NewGuid()

            ' Only the command is disposed at End Using; the caller's connection is left
            ' untouched.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using

            Return guidProductTypeID
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' The caller supplies both the open connection and the ProductTypeID. Nothing is returned
    ''' because the caller already knows the key.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the insert in the caller's transaction and returns the generated key. The row
    ''' becomes permanent only if the caller later commits stTransaction; a rollback discards it
    ''' even though this method already returned its Guid.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal strProductTypeName As System.String, _
                                            ByVal blnIsActive As System.Nullable(Of System.Boolean)) As System.Guid
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"
            Dim guidProductTypeID As System.Guid = Guid.NewGuid()

            ' The transaction must be passed to the command, because SqlCommand refuses to execute
            ' on a connection with a pending local transaction unless the command's Transaction is
            ' set to it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using

            Return guidProductTypeID
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Transactional variant with a caller-chosen key. The connection and transaction are neither
    ''' committed, rolled back nor closed here, so their lifetime stays with the caller.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "INSERT INTO [tbProductTypes] ([ProductTypeID], [ProductTypeName], [IsActive]) VALUES (@ProductTypeID, @ProductTypeName, @IsActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Insert: Error inserting record to table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub
#End Region

#Region "UPDATE"
    ''' <summary>
    ''' Overwrites both columns of the row whose ProductTypeID matches. Passing Nothing for either
    ''' argument stores NULL rather than leaving the current value alone.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "UPDATE [tbProductTypes] SET [ProductTypeName] = @ProductTypeName, [IsActive] = @IsActive WHERE [ProductTypeID] = @ProductTypeID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                    If strProductTypeName Is Nothing Then
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                    End If
                    If blnIsActive Is Nothing Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If

                    ' If no row has this ProductTypeID, the UPDATE touches zero rows and the
                    ' method returns normally without any error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters; columns not passed keep their
    ''' current values. Each parameter's name, minus its '@', must be a column of tbProductTypes.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal guidProductTypeID As System.Guid, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Collects one "[column] = @name" fragment per parameter; String.Join below puts
            ' commas between them.
            Dim lstUpdateFields As New List(Of String)()
            For Each scParam As SqlParameter In aspParams
                ' The name check runs before any connection is opened, so a malformed name fails
                ' without touching the database. The ApplicationException thrown here is caught by
                ' the general handler below and rewrapped, so the caller sees the "Error updating
                ' record" prefix followed by this message.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                ' Worked example: a parameter named "@IsActive" yields the fragment "[IsActive] =
                ' @IsActive". The same name serves as the bracketed column and as the placeholder
                ' bound to the parameter's value.
                lstUpdateFields.Add("[" & scParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & scParam.ParameterName)
            Next
            ' With "@ProductTypeName" and "@IsActive" passed in that order, the statement becomes
            ' "UPDATE [tbProductTypes] SET [ProductTypeName] = @ProductTypeName, [IsActive] =
            ' @IsActive WHERE [ProductTypeID] = @ProductTypeID". The SET order follows the
            ' argument order.
            Dim strSQL As String = "UPDATE [tbProductTypes] SET " & String.Join(", ", lstUpdateFields.ToArray()) & " WHERE [ProductTypeID] = @ProductTypeID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                    ' The caller's own SqlParameter objects are added to this command, so their
                    ' types, sizes and values are used exactly as the caller built them. The key
                    ' is bound separately under the fixed name @ProductTypeID.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed two-column update on a caller's already open connection, without a transaction. The
    ''' connection is not opened or closed here.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "UPDATE [tbProductTypes] SET [ProductTypeName] = @ProductTypeName, [IsActive] = @IsActive WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Column-list update on the caller's open connection. The SET clause is built from parameter
    ''' names exactly as in the self-connecting overload above.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstUpdateFields As New List(Of String)()
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                lstUpdateFields.Add("[" & scParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & scParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [tbProductTypes] SET " & String.Join(", ", lstUpdateFields.ToArray()) & " WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed two-column update enlisted in the caller's transaction, so the change stays
    ''' uncommitted until the caller commits stTransaction.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal strProductTypeName As System.String, _
                                       ByVal blnIsActive As System.Nullable(Of System.Boolean))
        Try
            Const strSQL As String = "UPDATE [tbProductTypes] SET [ProductTypeName] = @ProductTypeName, [IsActive] = @IsActive WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                If strProductTypeName Is Nothing Then
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductTypeName", SqlDbType.NVarChar).Value = strProductTypeName
                End If
                If blnIsActive Is Nothing Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Column-list update inside the caller's transaction, combining the name-built SET clause with
    ''' a transaction-bound command.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal guidProductTypeID As System.Guid, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstUpdateFields As New List(Of String)()
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                lstUpdateFields.Add("[" & scParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & scParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [tbProductTypes] SET " & String.Join(", ", lstUpdateFields.ToArray()) & " WHERE [ProductTypeID] = @ProductTypeID"

            ' Each generated placeholder is resolved against the parameters added next. A name
            ' that matches no column makes the server reject the statement, and the resulting
            ' SqlException is wrapped by the Catch below.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@ProductTypeID", SqlDbType.UniqueIdentifier).Value = guidProductTypeID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.Update: Error updating record in table ""tbProductTypes"": " & exp.Message, exp)
        End Try
    End Sub
#End Region

#Region "SELECT"
    ''' <summary>
    ''' Reads the whole table and returns only its first row, or Nothing when the table is empty.
    ''' The query has no ORDER BY, so which row comes first is whatever order the server returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrtbProductTypes
        Dim rowReturn As clsDbtbProductTypes.clsDrtbProductTypes = Nothing
        Try
            Const strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Filling the clsDttbProductTypes table lets its first row be handed back
                        ' as clsDrtbProductTypes. Fill leaves the already open connection open.
                        Using dtbDataTable As New clsDttbProductTypes()
                            sdaAdapter.Fill(dtbDataTable)
                            ' Checking Count first keeps an empty result from indexing Rows(0),
                            ' which would throw; rowReturn then stays Nothing.
                            If dtbDataTable.Rows.Count > 0 Then
                                rowReturn = dtbDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & exp.Message, exp)
        End Try
        ' The Return sits after the Try so that both the empty case and the filled case reach it.
        ' Callers must test for Nothing before using the row.
        Return rowReturn
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal all the given parameter values, combined with AND.
    ''' With no parameters it behaves like the parameterless overload and reads the first row of the
    ''' whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbProductTypes
        Dim rowReturn As clsDbtbProductTypes.clsDrtbProductTypes = Nothing
        Try
            Dim lstWhereFields As New List(Of String)()
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@IsActive" becomes the fragment
                ' "[IsActive] = @IsActive".
                lstWhereFields.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
            Next
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
            If lstWhereFields.Count > 0 Then
                ' Example: "@ProductTypeName" = "Tools" and "@IsActive" = True give "... FROM
                ' [tbProductTypes] WHERE [ProductTypeName] = @ProductTypeName AND [IsActive] =
                ' @IsActive". A DBNull.Value parameter is compared with =, which matches no row
                ' under SQL Server's default ANSI_NULLS setting.
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The WHERE placeholders are bound here to the caller's own parameter objects,
                    ' under the same names used to build the clause above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtbDataTable As New clsDttbProductTypes()
                            sdaAdapter.Fill(dtbDataTable)
                            If dtbDataTable.Rows.Count > 0 Then
                                rowReturn = dtbDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & exp.Message, exp)
        End Try
        ' Only the first match is returned even if several rows satisfy the filter; Nothing means
        ' no row matched.
        Return rowReturn
    End Function
#End Region

End Class
