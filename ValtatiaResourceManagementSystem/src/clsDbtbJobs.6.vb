Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobs

#Region "Methods Fill DataSet"

#Region "MMethods Fill SortBy DataSet"
    ''' <summary>
    ''' Create a DataSet of the data from the "tbJobs" table.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="strOrderBy">Order by Field Name</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDstbJobs
        ' dstbJobs is assigned only inside the Try, and any failure throws. The returned set is
        ' therefore always a filled one, holding zero rows rather than Nothing when nothing
        ' matches.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim strSelect As String             'The SQL Select statement.
        ' stTransaction must be the transaction pending on scConnection, or Nothing when there is
        ' none. A command on a connection with a pending local transaction but no Transaction set
        ' fails when executed.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        ' Fill opens the connection itself if it is closed and closes it again afterwards, so
        ' scConnection need not be open here. Rows go into the DataSet table named "tbJobs", which
        ' Fill creates if the DataSet has none.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        ' strOrderBy is placed into the statement as raw text, so it must already be a valid ORDER
        ' BY list for tbJobs, such as "[JobCode]" or "[JobName] DESC, [JobCode]". An empty or
        ' unknown name makes the query fail, and that failure surfaces as the wrapped
        ' ApplicationException below.
        Try

            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs] " & _
                        "ORDER BY " & strOrderBy

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function
#End Region

#Region "Methods Selects Records From Multiple Criteria Joined"
    ''' <summary>
    ''' Create a DataSet of the data from the "tbJobs" table matching
    ''' the supplied parameters.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        ' The same SqlParameter objects supply both the WHERE text and the command's values, so
        ' each name appears once in the SQL and once in the collection. A SqlParameter can belong
        ' to only one command's collection, so callers pass new parameter objects on each call.
        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so the caller receives it wrapped in a
                    ' second ApplicationException whose InnerException carries this message.
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                ' The column comes from the parameter name, so "@JobCode" trims to "JobCode" and
                ' gives "[JobCode] = @JobCode". Parameter names must therefore match tbJobs column
                ' names, or the server rejects the query with an invalid column error.
                aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                        "] = " & sprmParam.ParameterName)
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' Conditions are joined with AND in the order the parameters were passed. With no
                ' parameters, no WHERE is added and every row of tbJobs is returned.
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet of the data from the "tbJobs" table matching
    ''' the supplied parameters.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="strOrderBy">Order by Field Name</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        ' This combines the exact-match WHERE of GetDataSet with the ORDER BY of the first
        ' GetDataSetSort.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    ' Wrapped by the outer handler, so this message reaches the caller as
                    ' InnerException.
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                ' "@JobName" becomes "[JobName] = @JobName"; the parameter name doubles as the
                ' column name.
                aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                        "] = " & sprmParam.ParameterName)
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' ORDER BY is appended only after the optional WHERE, since SQL requires that
                ' order. strOrderBy goes in as raw text and must be a valid column list, such as
                ' "[JobCode] DESC".
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Add Order by
            strSelect = strSelect & " ORDER BY " & strOrderBy

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet of the data from the "tbJobs" table matching
    ''' the supplied parameters using wildcard matching for
    ''' strings.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        ' Conditions are built per parameter: String values give LIKE and every other type gives
        ' =, all joined with AND.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so it is rewrapped by the general handler below.
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                'Check for string parameters and do a wildcard search
                'for those.
                If TypeOf sprmParam.Value Is String Then
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                    ' value gets LIKE, so the caller puts any % or _ wildcards into the value; for
                    ' example, "Bridge%" matches every JobName starting with Bridge.
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & sprmParam.ParameterName)
                Else
                    ' Values that are not strings, such as numbers, Booleans and Guids, keep an
                    ' exact = match.
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] = " & sprmParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' With @IsActive = True and @JobName = "Bridge%", this yields WHERE [IsActive] =
                ' @IsActive AND [JobName] LIKE @JobName.
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet of the data from the "tbJobs" table matching
    ''' the supplied parameters using wildcard matching for
    ''' strings.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="strOrderBy">Order by Field Name</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        ' This combines the LIKE and = conditions of GetDataSetLike with a caller-supplied ORDER
        ' BY list.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    ' Rewrapped by the outer handler, so it reaches the caller as InnerException.
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                'Check for string parameters and do a wildcard search
                'for those.
                If TypeOf sprmParam.Value Is String Then
                    ' A String value means the caller supplies the % or _ wildcards; for example,
                    ' "North%" matches values starting with North.
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & sprmParam.ParameterName)
                Else
                    ' Every value that is not a String gets an exact = match.
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] = " & sprmParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' ORDER BY must follow the optional WHERE. strOrderBy is raw text and must name
                ' valid tbJobs columns.
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Sort
            strSelect = strSelect & " ORDER BY " & strOrderBy

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

#End Region

#Region "Methods Select Record From Primary Key"
    ''' <summary>
    ''' Create a DataSet containing the records in the "tbJobs" 
    ''' table matching the primary key field
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="guidJobID">The Job ID.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal guidJobID As Guid) As clsDstbJobs

        ' Returns the row whose primary key equals guidJobID, so the set holds at most one row.
        ' AddWithValue sends the Guid as a uniqueidentifier value.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        ' ThreadAbortException is caught first and rethrown unchanged, so an abort is not
        ' disguised as an ApplicationException. The general handler keeps the original error as
        ' InnerException.
        Try

            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs] " & _
                        "WHERE [JobID] = @JobID"

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add the parameters for the SqlCommand object.
                scmdSelect.Parameters.AddWithValue("@JobID", guidJobID)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetDataSet: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet containing the record in the "tbJobs" table 
    ''' matching the primary key field
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="guidJobID">The Job ID.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal guidJobID As Guid) As clsDstbJobs

        ' This runs the same query as the Guid overload of GetDataSet. Only the method name in the
        ' error message differs.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs] " & _
                        "WHERE [JobID] = @JobID"

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add the parameters for the SqlCommand object.
                scmdSelect.Parameters.AddWithValue("@JobID", guidJobID)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetRecord: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet containing the records in the "tbJobs" table
    ''' matching the supplied parameters.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        ' This builds its conditions exactly as the parameter overload of GetDataSet does: one
        ' "[name] = @name" per parameter, joined with AND, and no WHERE for an empty list.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller sees it as the InnerException of the
                    ' wrapped error.
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                ' "@JobStatus" becomes "[JobStatus] = @JobStatus", so parameter names must match
                ' tbJobs columns.
                aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                        "] = " & sprmParam.ParameterName)
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' With no conditions, every row of tbJobs is returned.
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetRecord: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

    ''' <summary>
    ''' Create a DataSet containing the records in the "tbJobs" table
    ''' matching the supplied parameters using wildcard matching for
    ''' strings.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="aspParams">0 or more SqlParameter objects providing
    ''' the search criteria.</param>
    ''' <returns>A clsDstbJobs DataSet.</returns>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobs

        ' This follows the same rules as GetDataSetLike: String values use LIKE with
        ' caller-supplied wildcards, and every other value type uses =.
        Dim dstbJobs As clsDstbJobs           'A clsDstbJobs DataSet.
        Dim aliWhere As New List(Of String) 'A List Of the WHERE conditions.
        Dim sprmParam As SqlParameter       'A SqlParameter object.
        Dim strSelect As String             'The SQL Select statement.
        Dim scmdSelect As SqlCommand        'A SqlCommand object.
        Dim sdaAdapter As SqlDataAdapter    'A SqlDataAdapter object.

        Try
            'Build the SELECT statement.
            strSelect = "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] " & _
                        "FROM [tbJobs]"

            'Loop through the parameters and build the list of conditons.
            For Each sprmParam In aspParams
                'Verify each parameter has a name.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            sprmParam.ParameterName)
                End If
                'Check for string parameters and do a wildcard search
                'for those.
                If TypeOf sprmParam.Value Is String Then
                    ' Only the runtime type of Value decides LIKE; a String with no wildcard still
                    ' goes through LIKE.
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & sprmParam.ParameterName)
                Else
                    aliWhere.Add("[" & sprmParam.ParameterName.Trim("@"c) & _
                            "] = " & sprmParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the SELECT sql.
            If aliWhere.Count > 0 Then
                ' Conditions are joined with AND in parameter order, and no parameters means every
                ' row.
                strSelect &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            'Create a SqlCommand object for the select statement using the
            'supplied database connection.
            scmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdSelect
                'Add all of the parameters provided to find the records requested.
                scmdSelect.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter for the select command.
                sdaAdapter = New SqlDataAdapter(scmdSelect)

                'Make the data adapter a disposable object.
                Using sdaAdapter
                    'Create a new dataset.
                    dstbJobs = New clsDstbJobs

                    'Fill the dataset with the data from the tbJobs table.
                    sdaAdapter.Fill(dstbJobs, "tbJobs")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.GetRecord: " & _
                    "Error retrieving data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try

        'Return the dataset.
        Return dstbJobs
    End Function

#End Region

#End Region

#Region "Methods Delete Record From Table"

    ''' <summary>
    ''' Deletes the record in the "tbJobs" table matching
    ''' the primary key field.
    ''' </summary>
    ''' <param name="guidJobID">The Job ID.</param>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Sub Delete(ByVal guidJobID As Guid)
        ' This overload opens its own connection from g_strConnectionString and sets no
        ' transaction. The delete therefore takes effect at once and is not part of any caller's
        ' transaction.
        Dim strDelete As String         'The SQL DELETE statement.
        ' Using disposes the connection even when Open or the delete throws, so the explicit Close
        ' is reached only on success.
        Dim scnConnection As SqlConnection  'The SqlConnection used to write to the database.
        Dim scmdDelete As SqlCommand    'The SqlCommand object to update the database.

        ' Deleting a JobID that does not exist affects zero rows and raises no error, because the
        ' row count from ExecuteNonQuery is not checked.
        Try

            'Build the DELETE sql statement.
            strDelete = "DELETE FROM [tbJobs] " & _
                    "WHERE [JobID] = @JobID"

            'Create a database connection object using the connection string
            'defined in the declarations module.
            scnConnection = New SqlConnection(g_strConnectionString)

            'Make the database connection a disposable object. This ensures the 
            'connection will be properly closed.
            Using scnConnection
                'Open the database connection.
                scnConnection.Open()

                'Build the delete command.
                scmdDelete = New SqlCommand(strDelete, scnConnection)

                'Make the delete command a disposable object.
                Using scmdDelete
                    ' The Guid is sent as a uniqueidentifier value, matched against the primary
                    ' key, so at most one row is removed.
                    scmdDelete.Parameters.AddWithValue("@JobID", guidJobID)

                    'Execute the query.
                    scmdDelete.ExecuteNonQuery()

                End Using

                'Close database connection.
                scnConnection.Close()

            End Using

        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.Delete: " & _
                    "Error deleting data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record in the "tbJobs" table matching
    ''' the primary key field.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="guidJobID">The Job ID.</param>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                ByVal guidJobID As Guid)

        ' scConnection must already be open, because ExecuteNonQuery, unlike Fill, does not open
        ' it.
        Dim strSQL As String           'The SQL DELETE statement.
        Dim scmdDelete As SqlCommand   'A SqlCommand object.

        ' No transaction is set on this command. If one is pending on scConnection, the command
        ' fails and surfaces as the wrapped ApplicationException.
        Try
            'Build the DELETE sql statement.
            strSQL = "DELETE FROM [tbJobs] " & _
                    "WHERE [JobID] = @JobID"

            'Create a SqlCommand object for the delete statement using the
            'supplied database connection.
            scmdDelete = New SqlCommand(strSQL, scConnection)

            'Make the command a disposable object.
            Using scmdDelete
                'Add the parameters for the SqlCommand object.
                scmdDelete.Parameters.AddWithValue("@JobID", guidJobID)

                'Execute the command.
                scmdDelete.ExecuteNonQuery()
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.Delete: " & _
                    "Error deleting data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record in the "tbJobs" table matching
    ''' the primary key field.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection.</param>
    ''' <param name="stTransaction">The active SqlTransaction.</param>
    ''' <param name="guidJobID">The Job ID.</param>
    ''' <remarks>Throws an ApplicationException containing the error message.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal guidJobID As Guid)

        ' The delete runs inside stTransaction, so it is undone if the caller rolls back.
        ' scConnection must already be open, and zero matching rows is not an error.
        Dim strSQL As String           'The SQL DELETE statement.
        Dim scmdDelete As SqlCommand   'A SqlCommand object.

        ' Errors keep the original exception as InnerException, except a thread abort, which
        ' passes through unchanged.
        Try
            'Build the DELETE sql statement.
            strSQL = "DELETE FROM [tbJobs] " & _
                    "WHERE [JobID] = @JobID"

            'Create a SqlCommand object for the delete statement using the
            'supplied database connection.
            scmdDelete = New SqlCommand(strSQL, scConnection, stTransaction)

            'Make the command a disposable object.
            Using scmdDelete
                'Add the parameters for the SqlCommand object.
                scmdDelete.Parameters.AddWithValue("@JobID", guidJobID)

                'Execute the command.
                scmdDelete.ExecuteNonQuery()
            End Using
        Catch eTh As Threading.ThreadAbortException
            'Re-throw a thread abort exception.
            Throw
        Catch eEx As Exception
            'Pass on any errors as an application exception.
            Throw New ApplicationException("clsDbtbJobs.Delete: " & _
                    "Error deleting data from table ""tbJobs"": " & _
                    eEx.Message, eEx)
        End Try
    End Sub
#End Region

End Class
