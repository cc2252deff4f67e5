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
        ' Only these four tokens are rejected. Any other text is placed after ORDER BY unchanged,
        ' so a misspelt column or direction is sent to SQL Server and fails there. Nothing passes
        ' this check and concatenates as an empty string, which leaves a bare ORDER BY that the
        ' server rejects.
        If strOrderBy IsNot Nothing AndAlso (strOrderBy.Contains(";") OrElse strOrderBy.Contains("'") OrElse strOrderBy.Contains("--") OrElse strOrderBy.Contains("/*")) Then
            Throw New ApplicationException("Invalid order by clause.")
        End If
        Return strOrderBy
    End Function

End Class
