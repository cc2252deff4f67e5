Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbDocs

    ''' <summary>
    ''' Loads the record whose DocID equals guidDocID into a new typed data set. When no row
    ''' matches, the set comes back with an empty tbDocs table, not Nothing. There is no transaction
    ''' argument, so this overload cannot run on a connection that has a pending local transaction,
    ''' because SqlCommand then requires its Transaction to be set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal guidDocID As System.Guid) As clsDstbDocs
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs] " & _
                                    "WHERE [DocID] = @DocID"
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)

                scmGet.Parameters.AddWithValue("@DocID", guidDocID)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    ' The source table name "tbDocs" makes Fill load the typed table of that name.
                    ' A different name would make Fill add a new untyped table and leave the typed
                    ' one empty. Fill opens a closed connection and closes it again, and leaves an
                    ' open one open.
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecord = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so the general handler below does not wrap a thread abort in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                      As clsDstbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                ' Names are checked only for the leading "@". The rest of the name goes between
                ' brackets as the column and must match a column of tbDocs, or the query fails and
                ' is wrapped below.
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, so "@DocID" becomes "DocID".
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The caller's own SqlParameter objects are attached to this command, so the same
                ' instances are both the filter text source and the values sent.
                scmGet.Parameters.AddRange(aspParams)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecord = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the equality filter, but a parameter whose Value is a String is compared with LIKE. The
    ''' caller supplies any wildcards: "%plan%" matches names containing "plan", and a value without
    ''' wildcards behaves like equality. A parameter with any other value type, including DBNull or
    ''' Nothing, is still compared with "=".
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                         ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDstbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmGet.Parameters.AddRange(aspParams)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecordLike = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The query has
    ''' no ORDER BY, so which row is first is left to SQL Server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlTransaction) As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"
            ' The transaction is passed to the command because SqlCommand refuses to execute on a
            ' connection with a pending local transaction unless the command is enlisted in it.
            ' Nothing is allowed when there is none.
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            ' Only the first row is returned, and further matches are ignored.
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The first row matching all equality filters, or Nothing. The filter is built as in
    ''' GetRecord. With no parameters, this behaves like the overload without a filter.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                              As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The first row matching the filters, with LIKE used for string values and "=" for everything
    ''' else, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                          As clsDrtbDocs

        GetDataRowLike = Nothing
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRowLike = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The row with the given DocID, or Nothing when there is none. It runs inside stTransaction
    ''' when one is given.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal guidDocID As System.Guid) As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs] " & _
                                    "WHERE [DocID] = @DocID"
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                scmGet.Parameters.AddWithValue("@DocID", guidDocID)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows of tbDocs in one typed table, in no guaranteed order. An empty table means no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDttbDocs
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTable = New clsDttbDocs
                    sdaGet.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataTable, but strOrderBy is appended verbatim after ORDER BY. For example,
    ''' "[DocName] DESC, [DocID]".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlTransaction) As clsDttbDocs
        Try
            ' The check runs inside the try, so a rejected clause reaches the caller wrapped in a
            ' second ApplicationException.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]" & _
                                    " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows matching every equality filter, combined with AND. No parameters returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                        As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                    spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                               spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTable = New clsDttbDocs
                    sdaGet.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus ORDER BY. The WHERE text is built and its parameter names are checked
    ''' before the order clause is validated.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                            As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            CheckOrderBy(strOrderBy)
            ' The order clause is appended after WHERE because SQL Server requires ORDER BY to
            ' come last.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows matching the filters, with LIKE for string values and "=" for other values.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                            As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableLike = New clsDttbDocs
                    sdaGet.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE or equality filter as in GetDataTableLike, followed by the validated ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                                As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableLikeSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Accepts only letters, digits, underscore, brackets, whitespace, commas and dots. "[DocName]
    ''' DESC, DocID" passes, while a semicolon, quote, hyphen or parenthesis makes it throw.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' A null or empty clause passes this check without being matched.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]*$") Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class
