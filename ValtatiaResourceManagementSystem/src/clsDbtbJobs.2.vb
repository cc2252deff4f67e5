Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobs

    ' Return a table of Jobss (as a clsDttbJobs object),
    ' with the row that matches the given JobID.

    Friend Shared Function GetDataTable(ByVal guidJobID As System.Guid) As clsDttbJobs
        Dim dttbJobss As clsDttbJobs = Nothing
        Try
            ' This column list is repeated in every method of this class. A change to the columns
            ' of tbJobs has to be made in each copy, or the overloads will return different
            ' columns.
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " WHERE [JobID] = @JobID"
            Using cnn As New SqlConnection(g_strConnectionString)
                ' Each call opens its own connection from g_strConnectionString and releases it at
                ' End Using, so no connection is shared between calls.
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so the value
                    ' is compared as a uniqueidentifier rather than as text.
                    cmd.Parameters.AddWithValue("@JobID", guidJobID)
                    Using dad As New SqlDataAdapter(cmd)
                        ' The table is created just before Fill, and every failure throws. A
                        ' normal return is therefore never Nothing, and a JobID with no match
                        ' gives an empty table.
                        dttbJobss = New clsDttbJobs
                        dad.Fill(dttbJobss)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is passed as the inner exception, so the underlying
            ' SqlException and its details stay reachable by the caller.
            Throw New ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dttbJobss
    End Function

    ' Return a table of Jobss (as a clsDttbJobs object),
    ' with the row that matches the given JobID, sorted per the given order by clause (not including the words  ORDER BY ).

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidJobID As System.Guid) As clsDttbJobs
        Dim dttbJobss As clsDttbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " WHERE [JobID] = @JobID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@JobID", guidJobID)
                    Using dad As New SqlDataAdapter(cmd)
                        dttbJobss = New clsDttbJobs
                        dad.Fill(dttbJobss)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dttbJobss
    End Function

    ' Return the complete Jobss table (as a clsDttbJobs object),
    ' sorted per the given order by clause (not including the words  ORDER BY ).

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbJobs
        Dim dttbJobss As clsDttbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using dad As New SqlDataAdapter(cmd)
                        dttbJobss = New clsDttbJobs
                        dad.Fill(dttbJobss)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataTableSort: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dttbJobss
    End Function

    ' Return the complete Jobss table (as a clsDstbJobs object).

    Friend Shared Function GetDataSet() As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Using cnn As New SqlConnection(g_strConnectionString)
                ' Because the connection is already open, Fill leaves it open afterwards. The
                ' Using block closes and disposes it even when Fill throws.
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        ' Fill loads the rows into the data set's table named "tbJobs". If that
                        ' name did not match a table in the data set, Fill would add a separate
                        ' untyped table and the typed one would stay empty.
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ''' <summary>
    ''' Return the complete Jobss table (as a clsDstbJobs object), sorted per the given order by
    ''' clause (not including the words ORDER BY).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ' Return the Jobss table (as a clsDstbJobs object),
    ' with the rows that match the given Where clause (not including the word  WHERE).

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim aslstWhere As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' This check runs inside the Try before any connection is opened. A bad name
                ' therefore fails without reaching the database, and the caller gets it wrapped in
                ' an ApplicationException. A Nothing element in the array also fails here, with a
                ' NullReferenceException wrapped the same way.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name serves as both the column name and the placeholder, so
                ' "@JobCode" becomes "[JobCode] = @JobCode". Trim removes every leading and
                ' trailing "@", so "@@JobCode" also maps to [JobCode].
                aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row in tbJobs is returned.
            ' With several parameters, the conditions are joined with AND, so a row must match all
            ' of them.
            If aslstWhere.Count > 0 Then strSQL += " WHERE " & Join(aslstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' AddRange puts the caller's own SqlParameter objects into this command's
                    ' collection. Those instances cannot be added to another command's collection
                    ' unless they are removed first, so each call needs fresh parameters.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ' Return the Jobss table (as a clsDstbJobs object),
    ' with the rows that match the given Where clause (not including the word  WHERE).
    ' The table rows are sorted per the given order by clause (not including the words  ORDER BY ).

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim aslstWhere As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aslstWhere.Count > 0 Then strSQL += " WHERE " & Join(aslstWhere.ToArray, " AND ")
            ' ORDER BY has to follow the WHERE clause in the statement, so these two steps cannot
            ' be swapped.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ' Return the Jobss table (as a clsDstbJobs object),
    ' where string values are compared using the Like operator
    ' with the rows that match the given Where clause (not including the word  WHERE).

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim aslstWhere As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' LIKE or = is chosen by the runtime type of Value, not by SqlDbType. A string
                ' value is always compared with LIKE, so any "%" or "_" inside it acts as a
                ' wildcard. For example, "Bridge%" matches every name that starts with Bridge.
                ' Nothing, DBNull and every non-string value take the = branch.
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslstWhere.Count > 0 Then strSQL += " WHERE " & Join(aslstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ' Return a sorted Jobss table (as a clsDstbJobs object),
    ' where string values are compared using the Like operator
    ' with the rows that match the given Where clause (not including the word  WHERE).
    ' The table rows are sorted per the given order by clause (not including the words  ORDER BY ).

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim aslstWhere As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as in GetDataSetLike: a string value is matched with LIKE, any other
                ' value with =.
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslstWhere.Count > 0 Then strSQL += " WHERE " & Join(aslstWhere.ToArray, " AND ")
            ' The sort applies to all rows that pass the LIKE and = conditions above.
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ''' <summary>
    ''' Return the rows whose JobID matches, as a clsDstbJobs data set rather than a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidJobID As System.Guid) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " WHERE [JobID] = @JobID"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@JobID", guidJobID)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ''' <summary>
    ''' Return the rows whose JobID matches, as a clsDstbJobs data set, sorted per the given order
    ''' by clause (not including the words ORDER BY).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidJobID As System.Guid) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " WHERE [JobID] = @JobID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@JobID", guidJobID)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ''' <summary>
    ''' Same query and result as GetDataSet(Guid); only the operation named in the error message
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidJobID As System.Guid) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]" & _
                                   " WHERE [JobID] = @JobID"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@JobID", guidJobID)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetRecord: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ''' <summary>
    ''' Return every row that matches all the given parameters, not just one row. An empty array
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Dim dsTable As clsDstbJobs = Nothing
        Try
            Dim aslstWhere As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                   " [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing]," & _
                                   " [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy]," & _
                                   " [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aslstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aslstWhere.Count > 0 Then strSQL += " WHERE " & Join(aslstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlDataAdapter(cmd)
                        dsTable = New clsDstbJobs
                        dad.Fill(dsTable, "tbJobs")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobs.GetRecord: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try
        Return dsTable
    End Function

    ' Reject an order by clause that could end the statement or carry further SQL.

    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Only a comma list of column names, each optionally followed by ASC or DESC, passes, and
        ' it is placed after ORDER BY unchanged, so a misspelt column is sent to SQL Server and
        ' fails there. Nothing passes this check and concatenates as an empty string, which leaves
        ' a bare ORDER BY that the server rejects.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid order by clause.")
        End If
        Return strOrderBy
    End Function


#Region " Methods that return DataRows or schemas "

    ''' <summary> Search on tbJobs table in the database using the specified parameters and return the data set found. </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs
        Try
            Dim dstReturn As clsDstbJobs
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                ' The text after '@' becomes the column name in the WHERE clause, so every
                ' parameter must be named after a tbJobs column: "@JobName" gives "[JobName] LIKE
                ' @JobName". Trim removes '@' from both ends of the name. This throw is inside the
                ' Try, so callers receive it wrapped by the Catch below.
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    ' A String value is compared with LIKE, so % and _ in the value act as
                    ' wildcards; "J%" matches every value starting with J, and a value with no
                    ' wildcard behaves like an exact match.
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Any other value type, such as Guid, Boolean or Date, is compared with =. A
                    ' DBNull.Value here yields "= @Name", which matches no row under SQL Server's
                    ' default ANSI_NULLS behaviour.
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter; with no
            ' parameters there is no WHERE clause and every row in tbJobs is returned.
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Create and open the connection object
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                ' This method opens its own connection from the global connection string instead
                ' of taking one, so it runs outside any connection or transaction the caller
                ' holds.
                scConnection.Open()

                'Create and setup the command object
                Using cocCommand As New SqlCommand(strSQL, scConnection)
                    ' A SqlParameter can belong to only one SqlParameterCollection at a time, so
                    ' the same parameter objects cannot be passed to a second call; callers need
                    ' new ones for each call.
                    cocCommand.Parameters.AddRange(aspParams)

                    'Create and setup the data adapter object
                    Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                        ' Filling under the name "tbJobs" targets the typed table of that name in
                        ' clsDstbJobs; with a name that matches no table, Fill would add a
                        ' separate untyped table instead.
                        dstReturn = New clsDstbJobs()

                        'Fill the data set
                        sdaDataAdapter.Fill(dstReturn, "tbJobs")
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

            Return dstReturn
        Catch exThread As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an abort keeps its own type and is not
            ' reported as a data error by the Catch below.
            Throw
        Catch exError As Exception
            ' Every other failure, including the parameter-name check, is rethrown as an
            ' ApplicationException with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbtbJobs.GetRecord: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Return the first DataRow found in the tbJobs table. </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrtbJobs
        ' The caller owns scConnection: it is neither opened nor closed here. SqlDataAdapter.Fill
        ' opens it for the fill only if it is closed, and leaves an already open connection open.
        Try
            ' Nothing is what callers receive when no row exists.
            Dim drtReturn As clsDrtbJobs = Nothing

            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    ' The table is disposed at the end of this block, but the returned row keeps
                    ' its reference to it through its Table property.
                    Using dttData As New clsDttbJobs()

                        'Fill the data table
                        sdaDataAdapter.Fill(dttData)

                        'Return the first row in the table
                        If dttData.Rows.Count > 0 Then drtReturn = CType(dttData.Rows(0), clsDrtbJobs)
                    End Using
                End Using
            End Using

            ' Without an ORDER BY, SQL Server guarantees no row order, so which row is first is
            ' not defined; every row is read into the table before row 0 is taken.
            Return drtReturn
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on tbJobs table in the database using the specified parameters and return the first DataRow found. </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrtbJobs
        ' As in the other overloads, scConnection is opened by Fill only when it is closed and is
        ' never closed here if it was already open.
        Try
            Dim drtReturn As clsDrtbJobs = Nothing
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Unlike the Like variants, every value is compared with =, so a String value must
                ' match exactly and % or _ in it are literal characters.
                sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                ' The parameters stay attached to this command's collection, so the same objects
                ' cannot be reused in another call.
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Using dttData As New clsDttbJobs()

                        'Fill the data table
                        sdaDataAdapter.Fill(dttData)

                        'Return the first row in the table
                        If dttData.Rows.Count > 0 Then drtReturn = CType(dttData.Rows(0), clsDrtbJobs)
                    End Using
                End Using
            End Using

            ' Only row 0 of the matches is returned; with several matches and no ORDER BY, which
            ' one that is, is not defined.
            Return drtReturn
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on tbJobs table in the database using the specified parameters and return the first DataRow found. </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrtbJobs
        Try
            Dim drtReturn As clsDrtbJobs = Nothing
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    ' String values use LIKE here, so wildcards in the value widen the match; the
                    ' first matching row is returned.
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                ' The same parameter objects cannot be passed to a second call, since each can
                ' belong to only one command's collection.
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Using dttData As New clsDttbJobs()

                        'Fill the data table
                        sdaDataAdapter.Fill(dttData)

                        'Return the first row in the table
                        If dttData.Rows.Count > 0 Then drtReturn = CType(dttData.Rows(0), clsDrtbJobs)
                    End Using
                End Using
            End Using

            ' Nothing when no row matches the patterns.
            Return drtReturn
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on tbJobs table in the database using the unique index and return the first DataRow found. </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidJobID As Guid) As clsDrtbJobs
        Try
            Dim drtReturn As clsDrtbJobs = Nothing
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs] " & _
                "WHERE [JobID] = @JobID"

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                ' AddWithValue infers uniqueidentifier from the Guid, matching the JobID column.
                ' The WHERE clause is fixed here, so no caller-supplied names reach the SQL.
                cocCommand.Parameters.AddWithValue("@JobID", guidJobID)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Using dttData As New clsDttbJobs()

                        'Fill the data table
                        sdaDataAdapter.Fill(dttData)

                        'Return the first row in the table
                        If dttData.Rows.Count > 0 Then drtReturn = CType(dttData.Rows(0), clsDrtbJobs)
                    End Using
                End Using
            End Using

            ' Nothing when no job has this JobID.
            Return drtReturn
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Return all of the data in the tbJobs table. </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDttbJobs
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    ' The table is not in a Using block because it is returned; the caller owns it
                    ' and is responsible for disposing it.
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    ' Returning from inside the Using blocks disposes the adapter and command
                    ' before the caller receives the table; the table itself stays usable.
                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Return all of the data in the tbJobs table in sorted order. </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
                            As clsDttbJobs
        Try
            ' CheckOrderBy runs while the SQL string is built, so an invalid sort expression
            ' throws before any database call and is wrapped by the Catch below.
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on the tbJobs table in the database using the specified parameters. </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbJobs
        Try
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Every value is compared with =, including strings, so this overload never does
                ' pattern matching.
                sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                ' Callers must supply new parameter objects for each call, because each can belong
                ' to only one command's collection.
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on the tbJobs table in the database using the specified parameters and return the dataset in sorted Order. </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDttbJobs
        Try
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Strings are compared with =, so the rows are filtered exactly and then sorted.
                sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            ' The WHERE clause has to be appended before the ORDER BY below; the other order is
            ' not valid SQL.
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Add the sort expression to the sql command
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on the tbJobs table in the database using the specified parameters. </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbJobs
        Try
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    ' String values use LIKE, so % and _ act as wildcards; other types are
                    ' compared with =.
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)

                End If
            Next
            ' With no parameters there is no WHERE clause and the whole table is returned.
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary> Search on the tbJobs table in the database using the specified parameters and return the dataset in sorted order. </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDttbJobs
        Try
            Dim sqlParams As List(Of String) = New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs]"

            'Define the WHERE clause
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    ' String values use LIKE here as in GetDataTableLike; the sort is applied
                    ' after this filtering.
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    sqlParams.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)

                End If
            Next
            ' The WHERE clause must come before the ORDER BY appended next, or the statement is
            ' invalid.
            If sqlParams.Count > 0 Then strSQL += " WHERE " & Join(sqlParams.ToArray(), " AND ")
            'Add the sort expression to the sql command
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)
            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                cocCommand.Parameters.AddRange(aspParams)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary> Search on the tbJobs table in the database using the unique index. </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidJobID As Guid) As clsDttbJobs
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[JobID], " & _
                    "[JobCode], " & _
                    "[JobName], " & _
                    "[TenderNumber], " & _
                    "[RegionName], " & _
                    "[StateName], " & _
                    "[Address1], " & _
                    "[Address2], " & _
                    "[Northing], " & _
                    "[Easting], " & _
                    "[SalesManager], " & _
                    "[ProjectManager], " & _
                    "[ClientName], " & _
                    "[ProductType], " & _
                    "[JobStatus], " & _
                    "[IsLock], " & _
                    "[IsActive], " & _
                    "[CreatedBy], " & _
                    "[CreatedDate], " & _
                    "[ModifiedBy], " & _
                    "[ModifiedDate] " & _
                "FROM [tbJobs] " & _
                "WHERE [JobID] = @JobID"

            'Create and setup the command object
            Using cocCommand As New SqlCommand(strSQL, scConnection)
                ' The Guid is sent as uniqueidentifier; the table is empty, not Nothing, when no
                ' job has this JobID.
                cocCommand.Parameters.AddWithValue("@JobID", guidJobID)

                'Create and setup the data adapter object
                Using sdaDataAdapter As New SqlDataAdapter(cocCommand)
                    Dim dttData As New clsDttbJobs()

                    'Fill the data table
                    sdaDataAdapter.Fill(dttData)

                    Return dttData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " & exError.Message, exError)
        End Try
    End Function
#End Region


#Region "Methods"

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDttbJobs"/>.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <returns>A <see cref="clsDttbJobs"/> object.</returns>
    ''' <remarks>Retrieve records based on primary key field/s.</remarks>
    Friend Shared Function GetDataTableSort _
     (ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal guidJobID As Guid) _
     As clsDttbJobs
        ' ThreadAbortException is rethrown unchanged below. Every other failure, including a
        ' rejected sort string, comes back as an ApplicationException with the original as
        ' InnerException. The result holds every row with this JobID, in strOrderBy order.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs] " & _
                         "WHERE [JobID] = @JobID " & _
                         "ORDER BY " + CheckOrderBy(strOrderBy)

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the parameter type from the Guid, so @JobID is sent as a
                ' uniqueidentifier.
                cmdTemp.Parameters.AddWithValue("@JobID", guidJobID)

                ' Fill opens a closed connection itself and closes it again afterwards, and it
                ' leaves an already open connection open. Zero matching rows give an empty table,
                ' not an exception or Nothing.
                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataTable object for the data being retrieved.
                    Dim dtTemp As New clsDttbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dtTemp)

                    ' Return the new DataTable object.
                    Return dtTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataTable: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieves all records in the table.</remarks>
    Friend Shared Function GetDataSet _
     (ByVal scConnection As SqlClient.SqlConnection) As clsDstbJobs
        ' There is no filter and no ORDER BY, so every row comes back in whatever order the server
        ' chooses.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' The name "tbJobs" decides which table in clsDstbJobs receives the rows. Fill
                ' adds a new untyped table when the set holds no table of that name.
                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieves all records in the table.</remarks>
    Friend Shared Function GetDataSetSort _
     (ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDstbJobs
        ' This is the same full read as GetDataSet, ordered by strOrderBy. A sort string that
        ' fails CheckOrderBy stops the call before any query runs.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs] " & _
                         "ORDER BY " + CheckOrderBy(strOrderBy)

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Parameters will be explicitly ANDed in the WHERE clause.</remarks>
    Friend Shared Function GetDataSet _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' Filters here are equality only. For pattern matching on string values, GetDataSetLike
        ' builds LIKE conditions instead.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            ' Fill matches result columns to the typed table by name. A column renamed or aliased
            ' here would be added as an extra column instead of filling the typed one.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    ' This is raised on the first unprefixed name, inside the Try, so it reaches
                    ' the caller wrapped in a second ApplicationException. No SQL has been sent at
                    ' this point.
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' The column name is the parameter name with '@' trimmed from both ends, placed
                ' verbatim inside brackets. Only the leading '@' is checked, so the rest of the
                ' name must spell a tbJobs column exactly. Example: "@JobCode" becomes "[JobCode]
                ' = @JobCode".
                alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                   + "] = " + sqlParameter.ParameterName)
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                ' With no parameters the list stays empty, no WHERE is added, and every row in
                ' tbJobs is returned. With several parameters, all of them must match, because
                ' they are joined by AND.
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' AddRange attaches the caller's own SqlParameter objects. A parameter already held by
            ' another command's collection is rejected, and that error is wrapped like the rest.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Parameters will be explicitly ANDed in the WHERE clause.</remarks>
    Friend Shared Function GetDataSetSort _
     (ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' This works like the filtered GetDataSet, but ORDER BY is added last, after any WHERE
        ' clause.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    ' The whole call is rejected when any one name lacks '@', even if the others
                    ' are valid.
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' The parameter name doubles as the column name, so "@JobStatus" filters
                ' [JobStatus]. A name that is not a tbJobs column fails at the server, not here.
                alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                   + "] = " + sqlParameter.ParameterName)
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                ' An empty parameter array leaves the statement unfiltered, so the whole table is
                ' returned in sorted order.
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' The WHERE clause must be appended before ORDER BY, because SQL Server rejects the
            ' statement if the two are swapped. An invalid sort string throws here, before any
            ' command is created.
            strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' The parameters are added only after the statement text is complete. Their names must
            ' match the placeholders built into the WHERE clause above.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Parameters will be explicitly ANDed in the WHERE clause.</remarks>
    Friend Shared Function GetDataSetLike _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' String parameters become LIKE conditions and all others become "=". No ORDER BY is
        ' added.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' Only a String value gets LIKE. Nothing, DBNull and every other type fall through
                ' to "=". The caller supplies any % or _ wildcards, and a string without them
                ' matches only the whole value. Example: "@JobName" holding "North%" yields
                ' "[JobName] LIKE @JobName".
                If TypeOf (sqlParameter.Value) Is String Then
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] LIKE " + sqlParameter.ParameterName)
                Else
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] = " + sqlParameter.ParameterName)
                End If
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' The WHERE text and the parameter names come from the same loop, so each placeholder
            ' has a matching parameter.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Parameters will be explicitly ANDed in the WHERE clause.</remarks>
    Friend Shared Function GetDataSetLikeSort _
     (ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' Conditions are built as in GetDataSetLike, then ORDER BY is appended after the WHERE
        ' clause.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' This uses the same string-versus-other split as GetDataSetLike: a numeric,
                ' Boolean or Guid filter stays an exact match, while strings use LIKE.
                If TypeOf (sqlParameter.Value) Is String Then
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] LIKE " + sqlParameter.ParameterName)
                Else
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] = " + sqlParameter.ParameterName)
                End If
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' WHERE must already be in place before ORDER BY is added. A rejected sort string
            ' stops the call here, before the parameters are attached to any command.
            strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' By this point the statement is complete, with any WHERE followed by ORDER BY.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="guidJobID">A <see cref="Guid"/> value.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieve records based on primary key field/s.</remarks>
    Friend Shared Function GetDataSet _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal guidJobID As Guid) As clsDstbJobs
        ' Only rows whose JobID equals guidJobID are returned. With no match the set holds an
        ' empty table, and Nothing is never returned.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs] " & _
                         "WHERE [JobID] = @JobID"

            ' The key is bound as a parameter rather than placed in the SQL text.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.Parameters.AddWithValue("@JobID", guidJobID)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="guidJobID">A <see cref="Guid"/> value.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieve records based on primary key field/s.</remarks>
    Friend Shared Function GetDataSetSort _
     (ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal guidJobID As Guid) As clsDstbJobs
        ' This is the key lookup of the GetDataSet overload, plus ORDER BY. The sort string is
        ' checked before the command is built.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs] " & _
                         "WHERE [JobID] = @JobID " & _
                         "ORDER BY " + CheckOrderBy(strOrderBy)

            ' Only the sort string is concatenated into the statement, while the key goes in as
            ' @JobID.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.Parameters.AddWithValue("@JobID", guidJobID)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetDataSet: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="guidJobID">A <see cref="Guid"/> value.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieve a single record.</remarks>
    Friend Shared Function GetRecord _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal guidJobID As Guid) As clsDstbJobs
        ' Every row with this JobID is filled into the set. Nothing here limits the count to one,
        ' and zero matches give an empty table rather than Nothing.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs] " & _
                         "WHERE [JobID] = @JobID"

            ' The lookup is by key only, and any row with this JobID is included.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.Parameters.AddWithValue("@JobID", guidJobID)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetRecord: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Retrieve a single record.</remarks>
    Friend Shared Function GetRecord _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' This is the same equality filter as the parameter form of GetDataSet. No TOP or row
        ' limit is applied, so every matching row is returned, and no parameters returns the whole
        ' table.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' As in GetDataSet, the name after '@' is taken as the column name.
                alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                   + "] = " + sqlParameter.ParameterName)
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                ' An empty parameter array gives no WHERE, so every row is returned.
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' The parameters are attached only after every name has passed the '@' check.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetRecord: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDstbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="aspParams">A array of <see cref="SqlClient.SqlParameter"/> objects.</param>
    ''' <returns>A <see cref="clsDstbJobs"/> object.</returns>
    ''' <remarks>Parameters will be explicitly ANDed in the WHERE clause.
    ''' Retrieve a single record.</remarks>
    Friend Shared Function GetRecordLike _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbJobs
        ' This builds the same LIKE or "=" conditions as GetDataSetLike. Every matching row is
        ' returned, not only the first.
        Try
            ' Instantiate a new DataAdapter to retrieve the data from the table.
            Dim alsWhereClause As New List(Of String)
            Dim strSQL As String = _
                         "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                                "[RegionName], [StateName], [Address1], [Address2], " & _
                                "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                                "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                                "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                                "[ModifiedDate] " & _
                         "FROM [tbJobs]"

            ' Check if any parameter was passed in
            For Each sqlParameter As SqlClient.SqlParameter In aspParams
                ' If a parameter was passed in, all parameters must have a name.
                If Not (sqlParameter.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " + _
                                sqlParameter.ParameterName))
                End If

                ' Strings are matched with LIKE and everything else with "=". Wildcards come only
                ' from the value the caller passes.
                If TypeOf (sqlParameter.Value) Is String Then
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] LIKE " + sqlParameter.ParameterName)
                Else
                    alsWhereClause.Add("[" + sqlParameter.ParameterName.Trim("@"c) _
                                       + "] = " + sqlParameter.ParameterName)
                End If
            Next

            ' If any parameters were given, add the 'WHERE' keyword and the 'AND'ed 
            ' parameters to the SQL statement.
            If alsWhereClause.Count > 0 Then
                strSQL += " WHERE " + Join(alsWhereClause.ToArray, " AND ")
            End If

            ' The same parameter objects used to build the conditions are attached here.
            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters to the command object
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataSet object for the data being retrieved.
                    Dim dsTemp As New clsDstbJobs

                    ' Retrieve the data from the data source.
                    daTemp.Fill(dsTemp, "tbJobs")

                    ' Return the new DataSet object.
                    Return dsTemp
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw (New ApplicationException("clsDbtbJobs.GetRecord: Error retrieving " & _
                                            "data from table ""tbJobs"": " & exp.Message, exp))
        End Try
    End Function

    ''' <summary>
    '''     Retrieves data into a <see cref="clsDbtbJobs.clsDrtbJobs"/>.
    ''' </summary>
    ''' <param name="scConnection">A valid, open <see cref="SqlClient.SqlConnection"/> object.</param>
    ''' <param name="stTransaction">A valid <see cref="SqlClient.SqlTransaction"/> object.</param>
    ''' <returns>A <see cref="clsDrtbJobs"/> object.</returns>
    Friend Shared Function GetDataRow _
     (ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction) As clsDrtbJobs

        ' The Data Row to retrieve
        Dim drowTemp As clsDrtbJobs = Nothing
        ' The SQL string
        Dim strSQL As String

        ' There is no WHERE or ORDER BY, so the whole table is read and the first row the server
        ' sends is returned. Which row that is is not fixed. Nothing is returned when the table is
        ' empty. stTransaction must belong to scConnection, because SqlClient refuses to run a
        ' command whose transaction comes from another connection.
        Try
            ' Create the SQL string
            strSQL = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], " & _
                            "[RegionName], [StateName], [Address1], [Address2], " & _
                            "[Northing], [Easting], [SalesManager], [ProjectManager], " & _
                            "[ClientName], [ProductType], [JobStatus], [IsLock], " & _
                            "[IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], " & _
                            "[ModifiedDate] " & _
                     "FROM [tbJobs]"

            ' Create a new Command object
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Create a new Dataadapter for retrieving the record
                Using daoTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create a new DataTable object for the record being retrieved.
                    Using dttbTemp As New clsDttbJobs

                        ' Retrieve the record
                        daoTemp.Fill(dttbTemp)

                        ' If no records are returned, Nothing is returned
                        If Not (dttbTemp.Rows.Count = 0) Then
                            ' Return the Data Row that was retrieved
                            drowTemp = CType(dttbTemp.Rows(0), clsDrtbJobs)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Ignore 'Thread was being aborted' exception - this is generated by ASP.NET when 
            ' redirecting to a new page in Response.Redirect(...)
            Throw
        Catch exp As Exception
            ' Return an 'ApplicationException' to the calling script
            Throw New ApplicationException( _
                 "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " & _
                 exp.Message, exp)
        End Try

        ' Return the new Data Row object
        Return drowTemp
    End Function
#End Region


#Region "GetDataRow"

  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDrtbJobs

    ' Stays Nothing unless Fill returns at least one row. That is how the caller tells "not
    ' found" apart from an error, since errors throw.
    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        ' Every parameter must be named "@Column". The check runs before any SQL is sent, so a
        ' bad name never reaches the server.
        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        ' The parameter name doubles as the column name, so "@JobCode" becomes "[JobCode] =
        ' @JobCode". Trim strips '@' from both ends. A name that is not a column of tbJobs fails
        ' on the server and comes back wrapped in the ApplicationException below.
        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      ' Filters combine with AND only. An empty ParamArray adds no WHERE, so every row is read
      ' and the first one returned.
      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' When a transaction is passed, the connection must be open and the transaction must
      ' belong to it. If the connection has a pending transaction and stTransaction is Nothing,
      ' SqlClient refuses to run the command.
      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        ' A SqlParameter can sit in only one command's collection at a time, so callers should
        ' pass new parameter objects on each call.
        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          ' The returned row keeps its reference to this table after the Using block ends, so
          ' the caller can still read its columns.
          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            ' Only the first matching row is returned, and Nothing when none match. With no
            ' ORDER BY, which row comes first when several match is up to the server.
            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      ' A thread abort is rethrown unchanged, so it is not wrapped in the ApplicationException
      ' below and keeps its type for callers that test for it.
      Throw

    Catch exError As Exception

      ' The original exception is kept as InnerException. Its message is appended so the table
      ' name and the server's text show together.
      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

  ''' <summary>
  ''' Same as GetDataRow, except that string parameters filter by pattern.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDrtbJobs

    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        ' The operator depends on the value type. A String value uses LIKE, and the caller
        ' supplies any wildcards: "J1%" matches "J100" and "J150". Any other value, DBNull
        ' included, uses "=". Under default ANSI_NULLS, "=" never matches NULL columns.
        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

  ''' <summary>
  ''' Looks up a single job by its key. AddWithValue with a Guid sends the value as
  ''' uniqueidentifier.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDrtbJobs

    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

#End Region

#Region "GetDataTable"
  ''' <summary>
  ''' Returns every row in tbJobs, in whatever order the server produces. It returns an empty
  ''' table, not Nothing, when there are no rows.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobs.clsDttbJobs

    ' Left unassigned until Fill is reached. If anything throws first, the Catch rethrows, so an
    ' unassigned table is never returned.
    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns every row in tbJobs, sorted by the caller's ORDER BY text, e.g. "[JobCode] DESC".
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      ' This runs inside the Try, so its ApplicationException is caught and wrapped again with
      ' the "Error retrieving data" prefix.
      CheckOrderBy(strOrderBy)

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Same filtering as the parameter version of GetDataRow, but returns all matches. With no
  ''' parameters it returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Exact-match filter plus a sort. The clause is validated before the SQL is built.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' ORDER BY must follow WHERE in T-SQL, so this is appended after the filter text.
      strCmd &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns all rows where string parameters match by LIKE and other parameters match by
  ''' equality.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' The LIKE/equality filter of GetDataTableLike, followed by the caller's ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strCmd &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns a table holding the job with this JobID, or no rows if there is none.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Key lookup with an ORDER BY appended after the JobID filter.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function
#End Region

#Region "GetDataSet"

  ''' <summary>
  ''' Fills the typed dataset with every row of tbJobs.
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbJobs

    Dim dstJobs As clsDstbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dstJobs = New clsDstbJobs
          ' Rows go into the dataset table named "tbJobs". If the dataset has no table by that
          ' name, Fill adds one.
          dapAdapter.Fill(dstJobs, "tbJobs")

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try

    Return dstJobs

  End Function

#End Region

End Class
