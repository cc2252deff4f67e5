Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbtbJobStatus

#Region " Retrieve Typed DataTable "

    ''' =====================================================================
    ''' <summary>
    ''' Retrieve Typed Data Table for all records from table tbJobStatus
    ''' where one or more fields are matched using the SQL Like syntax.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing 
    ''' the query parameters to use. The parameter name should match
    ''' the field name to query for. For example, 
    ''' @ColumnName = value. String values will be queried
    ''' using the SQL Like syntax, so wildcards may be used.
    ''' </param>
    ''' <returns>clsDttbJobStatus  containing the requested records.</returns>
    ''' <remarks>
    ''' This method builds a WHERE clause from the supplied parameters.
    ''' The parameter name, minus the leading @ sign, should match the 
    ''' field name to be queried. String values will be queried using
    ''' the SQL Like syntax, so wildcards may be used. All other values 
    ''' will be queried for an exact match on that field name. Multiple
    ''' parameters are joined using AND.
    ''' </remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
           As clsDttbJobStatus

        ' This is the same filter building as GetDataTableLike. The only additions are the ORDER
        ' BY and its check of strOrderBy.
        Try
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' String values will be checked using the SQL Like syntax,
            '' therefore wildcards may be used. All other values will
            '' be matched using the equality (=) operator. 
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                ' Each name is used twice: as written it is the placeholder, and with the @
                ' removed it is the column name. For that reason it must start with @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before any SQL is sent. The catch below wraps it, so the caller sees
                    ' it as the InnerException.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Only a String value selects LIKE, and then % and _ in the value act as
                ' wildcards. A literal % or _ has to be written by the caller in bracket form, for
                ' example "[%]". A value of any other type, DBNull.Value or Nothing takes the =
                ' branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes @ from both ends of the name. Example: "@JobStatusName" with a
                    ' String value gives "[JobStatusName] LIKE @JobStatusName".
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: "@IsActive" with a Boolean value gives "[IsActive] = @IsActive".
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause and every row of tbJobStatus is
            ' returned. The leading space is needed because the base statement ends without one.
            If strWhere.Count > 0 Then
                ' Example: two parameters give "... WHERE [JobStatusName] LIKE @JobStatusName AND
                ' [IsActive] = @IsActive", so a row must satisfy every condition.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    ' The caller's SqlParameter objects were added to the command as they are. An
                    ' instance that already belongs to another command's Parameters collection
                    ' makes AddRange throw.
                    Dim _Result As New clsDttbJobStatus
                    ' If the connection is closed, Fill opens it and closes it again afterwards;
                    ' an open connection is left open. When stTransaction is not Nothing, it must
                    ' belong to scConnection.
                    daTable.Fill(_Result)
                    ' The table is disconnected, so it stays usable after the command and adapter
                    ' are disposed on leaving the Using blocks.
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data error by the
            ' handler below.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException. This includes the exceptions thrown above for a bad parameter name.
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataTable: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieves a filtered and sorted set of records from the tbJobStatus
    ''' Table.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY phrase.
    ''' For example: "Column1 DESC, Column2".</param>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects
    ''' containing the query parameters to use. The parameter name should
    ''' match the column name to query, for example @ColumnName.
    ''' Strings values will be queried using the SQL Like syntax, so
    ''' wildcards may be used. All other parameter values will be queried
    ''' for an exact match on that column name (equality). Multiple parameters are
    ''' joined using AND.
    ''' </param>
    ''' <returns>clsDttbJobStatus  containing the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) _
           As clsDttbJobStatus

        ' Wraps all failures, including an invalid ORDER BY term raised while the statement is
        ' being built.
        Try
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' String values will be checked using the SQL Like syntax,
            '' therefore wildcards may be used. All other values will
            '' be matched using the equality (=) operator. 
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' String values use LIKE with wildcards, and all other values use =, as in
                ' GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause. This call throws if strOrderBy is Nothing,
            ' empty, or names a column outside tbJobStatus.
            strSQL &= " ORDER BY " & GetOrderByPhrase(strOrderBy)

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    ' Rows arrive in the order given by strOrderBy. With duplicate sort values,
                    ' the order among equal rows is not fixed.
                    Dim _Result As New clsDttbJobStatus
                    daTable.Fill(_Result)
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataTable: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Returns a populated and filled clsDttbJobStatus object.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="guidJobStatusID">
    ''' The database record to retrieve and fill on the object.</param>
    ''' <returns>clsDttbJobStatus  containing the requested database record
    ''' specified by the JobStatusID key.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared Function GetDataTable _
         (ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal guidJobStatusID As System.Guid) As clsDttbJobStatus

        ' The key is sent as a parameter rather than in the SQL text. An empty table is returned
        ' when no row has this JobStatusID.
        Try

            '' Create the Select statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus] " & _
                "WHERE [JobStatusID] = @JobStatusID"


            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                '' Add parameters.

                cmdSelect.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                ''Populate and return DataSet of returned record.

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDttbJobStatus
                    ' Fill adds the matching rows to the new typed table. The connection and
                    ' transaction rules are the same as for GetDataTableLike.
                    daTable.Fill(_Result)
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataTable: " & _
                                            "Error retrieving data from " & _
                                            "table ""tbJobStatus"": " & _
                                            ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Returns a filtered and sorted clsDttbJobStatus object.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY phrase.
    ''' For example: "Column1 DESC, Column2".</param>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="guidJobStatusID">
    ''' The database record to retrieve and fill on the object.</param>
    ''' <returns>clsDttbJobStatus  containing the requested database record
    ''' specified by the JobStatusID key.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared Function GetDataTableSort _
         (ByVal strOrderBy As String, _
          ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal guidJobStatusID As System.Guid) As clsDttbJobStatus

        ' A valid strOrderBy is still required, even though only rows with one JobStatusID are
        ' read. An empty or unknown term throws before the query is sent.
        Try

            '' Create the Select statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus] " & _
                "WHERE [JobStatusID] = @JobStatusID " & _
                "ORDER BY " & GetOrderByPhrase(strOrderBy)


            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                '' Add parameters.

                cmdSelect.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                ''Populate and return DataSet of returned record.

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDttbJobStatus
                    ' Fill adds the rows to the new typed table, in the order set by strOrderBy.
                    daTable.Fill(_Result)
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataTable: " & _
                                            "Error retrieving data from " & _
                                            "table ""tbJobStatus"": " & _
                                            ex.Message, ex)

        End Try

    End Function


#End Region

#Region " Retrieve Typed DataSet "

    ''' =====================================================================
    ''' <summary>
    ''' Returns a clsDstbJobStatus containing a DataTable for all 
    ''' records from table tbJobStatus
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <returns>clsDstbJobStatus  containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSet(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction) _
           As clsDstbJobStatus

        ' No filter is applied, so every row of tbJobStatus is read.
        Try

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"


            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The source table name sends the rows into the dataset's table named
                    ' tbJobStatus. Without it the adapter would use its default name "Table". If
                    ' the dataset has no table of that name, the adapter adds one.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Returns a sorted clsDstbJobStatus containing a data table
    ''' for all records from table tbJobStatus.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY phrase.
    ''' For example: "Column1 DESC, Column2".</param>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSetSort(ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction) _
           As clsDstbJobStatus

        ' This throws, wrapped, when strOrderBy is empty or names an unknown column, so this
        ' method cannot be used as an unsorted read.
        Try

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus] " & _
                "ORDER BY " & GetOrderByPhrase(strOrderBy)

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The rows go into the table named tbJobStatus, as in GetDataSet.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve DataSet for all records from table tbJobStatus
    ''' where one or more fields are matched exactly.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing 
    ''' the query parameters to use. The parameter name should match
    ''' the field name to query for. For example, 
    ''' @ColumnName = value. All parameters
    ''' will use the equality (=) operator. All parameters are joined using AND.
    ''' </param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSet(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter) _
           As clsDstbJobStatus

        Try
            ' Unlike the Like methods, every value here is matched with =, strings included.
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' All parameters will be queried for an exact match on the name
            '' (using the equality operator)
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                ' The name must start with @ because it serves as both the placeholder and,
                ' without the @, the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' With =, the characters % and _ in a String value are ordinary characters.
                ' Example: "@JobStatusName" gives "[JobStatusName] = @JobStatusName".
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                             "] = " & spParam.ParameterName)
            Next

            ' Passing no parameters returns every row, the same as the GetDataSet overload without
            ' a filter.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The rows go into the table named tbJobStatus, as in the other GetDataSet
                    ' overloads.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try


    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve Filtered and Sorted DataSet for all records from table tbJobStatus
    ''' where one or more fields are matched exactly.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY phrase.
    ''' For example: "Column1 DESC, Column2".</param>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing 
    ''' the query parameters to use. The parameter name should match
    ''' the field name to query for. For example, 
    ''' @ColumnName = value. All parameters
    ''' will use the equality (=) operator. All parameters are joined using AND.
    ''' </param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSetSort(ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter) _
           As clsDstbJobStatus

        Try
            ' This is the same exact-match filter as GetDataSet with parameters, followed by a
            ' checked ORDER BY.
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' All parameters will be queried for an exact match on the name
            '' (using the equality operator)
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                ' The name must start with @ because it serves as both the placeholder and the
                ' column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' All values use =, so a String value is matched literally.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                             "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If


            ' Appended after the WHERE clause. Throws if strOrderBy is empty or names a column
            ' outside tbJobStatus.
            strSQL &= " ORDER BY " & GetOrderByPhrase(strOrderBy)

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try


    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve DataSet for all records from table tbJobStatus
    ''' where one or more fields are matched using the SQL Like syntax.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing 
    ''' the query parameters to use. The parameter name should match
    ''' the field name to query for. For example, 
    ''' @ColumnName = value. String values will be queried
    ''' using the SQL Like syntax, so wildcards may be used. All other values
    ''' will use the equality (=) operator. All parameters are joined using AND.
    ''' </param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter) _
           As clsDstbJobStatus

        Try
            ' The filter rules are the same as GetDataTableLike, but the result is a dataset
            ' instead of a bare table.
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' String values will be checked using the SQL Like syntax,
            '' therefore wildcards may be used. All other values will
            '' be matched using the equality (=) operator. 
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                ' The name must start with @ because it serves as both the placeholder and the
                ' column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Only a String value uses LIKE with % and _ as wildcards. DBNull.Value, Nothing
                ' and values of other types use =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause and every row is returned.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The rows go into the table named tbJobStatus inside the dataset.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try


    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve Filtered and Sorted DataSet for all records from table tbJobStatus
    ''' where one or more fields are matched using the SQL Like syntax.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY phrase.
    ''' For example: "Column1 DESC, Column2".</param>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing 
    ''' the query parameters to use. The parameter name should match
    ''' the field name to query for. For example, 
    ''' @ColumnName = value. String values will be queried
    ''' using the SQL Like syntax, so wildcards may be used. All other values
    ''' will use the equality (=) operator. All parameters are joined using AND.
    ''' </param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared _
           Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlParameter) _
           As clsDstbJobStatus

        Try
            ' This is the same as GetDataSetLike, plus a checked ORDER BY appended after the WHERE
            ' clause.
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' String values will be checked using the SQL Like syntax,
            '' therefore wildcards may be used. All other values will
            '' be matched using the equality (=) operator. 
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' LIKE is chosen only for String values; every other value uses =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If


            ' Throws if strOrderBy is empty or names a column outside tbJobStatus.
            strSQL &= " ORDER BY " & GetOrderByPhrase(strOrderBy)

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try


    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Returns a populated and filled clsDstbJobStatus object.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="guidJobStatusID">
    ''' The database record to retrieve and fill on the object.</param>
    ''' <returns>clsDstbJobStatus containing a clsDttbJobStatus 
    ''' with the requested records.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared Function GetDataSet _
         (ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus

        ' The key is sent as a parameter. The result has an empty tbJobStatus table when no row
        ' has this JobStatusID.
        Try

            '' Create the Select statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus] " & _
                "WHERE [JobStatusID] = @JobStatusID"


            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                '' Add parameters.

                cmdSelect.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                ''Populate and return DataSet of returned record.

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The rows go into the table named tbJobStatus inside the dataset.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetDataSet: " & _
                                            "Error retrieving data from " & _
                                            "table ""tbJobStatus"": " & _
                                            ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve DataSet containing single record from tbJobStatus
    ''' using the Primary Key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="guidJobStatusID">The record to retrieve from the database.</param>
    ''' <returns>clsDstbJobStatus containing single clsDttbJobStatus 
    ''' with the requested record.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared Function GetRecord _
        (ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus

        ' This runs the same query as the GetDataSet overload that takes a Guid; only the prefix
        ' of the error message differs.
        Try

            '' Create the Select statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus] " & _
                "WHERE [JobStatusID] = @JobStatusID"

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                '' Add parameters.

                cmdSelect.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                ''Populate and return DataSet of returned record.

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The dataset's tbJobStatus table holds the matching row, or no rows when the
                    ' key is not found.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using


            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetRecord: " & _
                                            "Error retrieving data from " & _
                                            "table ""tbJobStatus"": " & _
                                            ex.Message, ex)

        End Try

    End Function


    ''' =====================================================================
    ''' <summary>
    ''' Retrieve DataSet containing single record from tbJobStatus
    ''' using the field name as the parameter name.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use.</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing).</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing the 
    ''' query parameters to use. The parameter name should match the field 
    ''' name to query for. For example, @ColumnName. 
    ''' Values will be queried using the equality (=) operator. 
    ''' All parameters will be joined using AND.</param>
    ''' <returns>clsDstbJobStatus containing single clsDttbJobStatus 
    ''' with the requested record.</returns>
    ''' <remarks></remarks>
    ''' =====================================================================
    Friend Overloads Shared Function GetRecord _
        (ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobStatus
        ' Note 1: "ParamArray" must be the last part of the signature declaration
        ' Note 2: "ParamArray x() As SqlParameter" is identical to 
        '         "ParamArray x As SqlParameter()" in usage, the difference is 
        '         simply coding style. The code can use either style.
        Try
            ' Nothing limits this to one row. The result holds every row that matches all
            ' conditions, and every row of the table when no parameters are passed.
            Dim strWhere As New List(Of String)

            '' Create the base SELECT statement.

            Dim strSQL As String = _
                "SELECT [JobStatusID], " & _
                       "[JobStatusName], " & _
                       "[IsActive] " & _
                "FROM [tbJobStatus]"

            '' If there are parameters, add them to the WHERE clause,
            '' and add the parameters to the Select command.

            ''---------------------------------------------------------------
            '' The parameter name must match the column (field) name.
            '' All values will be queried for an exact match on the name
            '' (using the equality operator)
            ''---------------------------------------------------------------

            For Each spParam As SqlParameter In aspParams
                ' The name must start with @ because it serves as both the placeholder and,
                ' without the @, the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' All values use =, so a String value is matched literally rather than as a LIKE
                ' pattern.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                             "] = " & spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is omitted.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            '' Create Command object.

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                'Add parameters to the Select command.

                cmdSelect.Parameters.AddRange(aspParams)

                ''Populate and return DataSet of matching records

                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim _Result As New clsDstbJobStatus
                    ' The rows go into the table named tbJobStatus inside the dataset.
                    daTable.Fill(_Result, "tbJobStatus")
                    Return _Result
                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New _
                System.ApplicationException("clsDbtbJobStatus.GetRecord: " & _
                 "Error retrieving data from table ""tbJobStatus"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' =====================================================================
    ''' <summary>
    ''' Builds the ORDER BY phrase from the columns of tbJobStatus named
    ''' in strOrderBy, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' =====================================================================
    Private Shared Function GetOrderByPhrase(ByVal strOrderBy As String) As String
        ' These must be the same columns the SELECT statements read. A column added to the table
        ' cannot be sorted on until it is listed here.
        Dim astrColumns() As String = {"JobStatusID", "JobStatusName", "IsActive"}
        Dim strTerms As New List(Of String)
        ' Nothing is treated as an empty string. An empty string splits into one empty term, and
        ' that term fails the match below, so every Sort method throws unless at least one column
        ' is named. A trailing comma also yields an empty term and throws.
        For Each strTerm As String In If(strOrderBy, "").Split(","c)
            ' Each term may carry an optional tbJobStatus prefix, optional brackets around the
            ' name, and ASC or DESC in any letter case. Anything else fails the match, such as an
            ' expression, a function call or extra words.
            Dim mTerm As Match = Regex.Match(strTerm, _
                "^\s*(?:\[?tbJobStatus\]?\.)?\[?(\w+)\]?(?:\s+(ASC|DESC))?\s*$", _
                RegexOptions.IgnoreCase)
            Dim strColumn As String = Nothing
            If mTerm.Success Then
                ' The output takes its spelling from astrColumns, not from the caller's text, so
                ' only these three column names can appear in the ORDER BY. The lookup ignores
                ' case.
                strColumn = Array.Find(astrColumns, Function(c) String.Equals(c, _
                    mTerm.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
            End If
            ' Reached both when the pattern fails and when the name is not one of the listed
            ' columns. The calling method catches this and wraps it in a second
            ' ApplicationException.
            If strColumn Is Nothing Then
                Throw New System.ApplicationException("Invalid ORDER BY term: " & strTerm)
            End If
            ' Example: "jobstatusname desc, [tbJobStatus].[IsActive]" becomes "[JobStatusName]
            ' DESC, [IsActive]". A term with no direction is emitted without one, and SQL Server
            ' then sorts it ascending.
            strTerms.Add("[" & strColumn & "]" & If(mTerm.Groups(2).Success, _
                " " & mTerm.Groups(2).Value.ToUpperInvariant(), ""))
        Next
        ' Terms keep the caller's order, which sets the sort priority.
        Return Join(strTerms.ToArray, ", ")
    End Function

#End Region

End Class
