' Builds and runs read-only SELECT queries against the tbProductTypes table and returns its
' ProductTypeID, ProductTypeName and IsActive columns, either as a clsDttbProductTypes table or as
' a clsDstbProductTypes dataset. Filters come from one of two sources. One is a single Guid bound
' as @ProductTypeID. The other is a caller-supplied array of SqlParameter objects whose names,
' stripped of '@', become column names in an AND-joined WHERE clause. The Like variants compare
' String values with LIKE and other values with '='. Sort variants append caller-supplied ORDER BY
' text only after CheckProductTypesOrderBy accepts it, because that text is concatenated rather
' than bound. Every query runs on the caller's connection and optional transaction, and any
' failure except a thread abort is rethrown as an ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbtbProductTypes
#Region " CheckProductTypesOrderBy "
    ''' <summary>
    ''' Validates ORDER BY text before it is pasted into SQL, because unlike filter values it cannot
    ''' be sent as a parameter. It returns normally when the text is accepted and throws otherwise.
    ''' Callers invoke it inside their own Try, so its exception reaches their callers wrapped again
    ''' with the retrieval error prefix.
    ''' </summary>
    Private Shared Sub CheckProductTypesOrderBy(ByVal strOrderBy As String)
        ' The pattern accepts one or more comma-separated items. Each item is an optionally
        ' bracketed word, optionally followed by a dot and a second word, optionally followed by
        ' ASC or DESC in any letter case. For example "[ProductTypeName] DESC, IsActive" passes.
        ' Nothing fails, as do an empty or blank string and text with semicolons, quotes,
        ' parentheses or spaces inside a name.
        If (strOrderBy Is Nothing) OrElse (Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
            ' The rejected text is echoed in the message; for Nothing the concatenation leaves
            ' only the prefix.
            Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub
#End Region
#Region " GetDataTableLike "
    ''' <summary>
    ''' Returns the rows matching every given parameter, using LIKE for String values so callers can
    ''' put wildcards such as % in the value itself. With no parameters the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                            As clsDttbProductTypes

        Try

            ' The collected conditions are joined with " AND " later, so each added parameter can
            ' only narrow the result, never widen it.
            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                ' The name without its '@' is used as the column and the full name as the
                ' placeholder, so "@ProductTypeName" yields "[ProductTypeName] ...
                ' @ProductTypeName". Trim strips '@' from both ends. Column names are not checked
                ' here, so an unknown column fails at the server and surfaces through the catch
                ' below.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value selects LIKE; a Guid, Boolean, Nothing or DBNull value gets
                ' '='. For example, @ProductTypeName = "Hard%" and @IsActive = True give "WHERE
                ' [ProductTypeName] LIKE @ProductTypeName AND [IsActive] = @IsActive".
                If (TypeOf spParam.Value Is String) Then
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' When the array is empty no WHERE is added and every row is read.
            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")
            ' The transaction must be the one pending on scConnection, if there is one; Nothing is
            ' acceptable when no transaction is open on it.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The caller's own parameter objects are attached to this command. A SqlParameter
                ' that already belongs to another command's collection is rejected, so callers
                ' should pass new parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDttbProductTypes
                    ' Fill opens the connection if it is closed and closes it again afterward, but
                    ' leaves an already open connection open. When no rows match, the result is an
                    ' empty table, not Nothing.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not disguised as the
            ' ApplicationException built below.
            Throw
        Catch ex As System.Exception
            ' Wraps every other failure, including the parameter-name check above, and keeps the
            ' original exception as InnerException for diagnosis.
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region " GetDataTableLikeSort "
    ''' <summary>
    ''' Same LIKE or '=' filtering as GetDataTableLike, with strOrderBy appended as the ORDER BY
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                                As clsDttbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")
            ' Validation runs after the WHERE text is built but before any SQL executes, so
            ' rejected ORDER BY text never reaches the server.
            CheckProductTypesOrderBy(strOrderBy)
            ' strOrderBy is concatenated verbatim and the pattern checks only its shape, so a
            ' well-formed but unknown column name still fails at the server.
            strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDttbProductTypes
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region " GetDataTable "
    ''' <summary>
    ''' Returns the rows whose ProductTypeID equals the Guid; an unmatched Guid gives an empty
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                        ByVal guidProductTypeID As System.Guid) As clsDttbProductTypes

        Try

            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' AddWithValue infers the SQL type from the value, so the Guid is sent as
                ' uniqueidentifier.
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDttbProductTypes
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region " GetDataTableSort "
    ''' <summary>
    ''' Same single-ID lookup as GetDataTable with a validated ORDER BY. Here the check runs before
    ''' the SQL string is assembled, so nothing is built for invalid text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                            ByVal guidProductTypeID As System.Guid) As clsDttbProductTypes

        Try

            CheckProductTypesOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID" & " ORDER BY " & strOrderBy
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDttbProductTypes
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Table GetDataSet"

    ''' <summary>
    ''' Reads the entire table, unfiltered and in server order, into a new dataset.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
                                      As clsDstbProductTypes

        Try

            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    ' Rows are loaded into the DataTable named tbProductTypes inside the dataset.
                    ' The adapter creates a table of that name if the dataset lacks one.
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function

#End Region
#Region "Table GetDataSetSort"

    ''' <summary>
    ''' Whole table sorted by the validated strOrderBy. With no WHERE clause, the sort text follows
    ''' the FROM clause directly.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
                                          As clsDstbProductTypes

        Try

            CheckProductTypesOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]" & " ORDER BY " & strOrderBy

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function

#End Region
#Region "Table GetDataSet Params"
    ''' <summary>
    ''' Dataset form of the parameter filter, but every condition uses '=' whatever the value type.
    ''' A String value here must match exactly rather than as a pattern.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                      As clsDstbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' There is no type test here. "@ProductTypeName" set to "Hard%" looks for the
                ' literal text "Hard%", whereas GetDataSetLike would treat % as a wildcard.
                listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region "Table GetDataSetSort Params"
    ''' <summary>
    ''' Exact-match parameter filter with a validated ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                          As clsDstbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")

            ' ORDER BY must follow WHERE in SQL, so the sort text is appended only after the
            ' conditions have been added.
            CheckProductTypesOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region "Table GetDataSetLike"
    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike, filling the tbProductTypes table of a
    ''' clsDstbProductTypes instead of a standalone table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                          As clsDstbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' All conditions are combined with AND; none of these methods can express an OR
            ' between two parameters.
            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region "Table GetDataSetLikeSort"
    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort: LIKE for String values, '=' otherwise, then the
    ''' validated ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                              ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                              As clsDstbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")

            ' The order text is checked only after the conditions are built, so a bad parameter
            ' name is reported before a bad ORDER BY.
            CheckProductTypesOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region "Table GetDataSet"
    ''' <summary>
    ''' Single-ID lookup returning a dataset; it runs the same query and binding as the Guid
    ''' overload of GetRecord.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ByVal guidProductTypeID As System.Guid) As clsDstbProductTypes

        Try

            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function

#End Region
#Region " GetRecord "
    ''' <summary>
    ''' Fetches the product type with the given ID into a dataset; the dataset's table holds no rows
    ''' when the ID is absent.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                     ByVal guidProductTypeID As System.Guid) As clsDstbProductTypes

        Try

            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
#Region "GetRecord"
    ''' <summary>
    ''' Exact-match lookup on any columns named by the parameters. It returns every matching row,
    ''' not just one, and returns the whole table when no parameters are passed.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                     As clsDstbProductTypes

        Try

            Dim listConditions As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strSql As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter contributes one equality condition, so passing @ProductTypeID
                ' alone reproduces the Guid overload's filter.
                listConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (listConditions.Count > 0) Then strSql &= " WHERE " & Microsoft.VisualBasic.Strings.Join(listConditions.ToArray(), " AND ")

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDstbProductTypes
                    sdaAdapter.Fill(dsDataSet, "tbProductTypes")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " _
                                                  & ex.Message, ex)
        End Try

    End Function
#End Region
End Class
