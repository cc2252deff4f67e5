Partial Friend NotInheritable Class clsDbtbJobStatus

#Region "Fill a DataSet Methods (clsDstbJobStatus)"


    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". Specify field/value pairs to
    ''' be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved. All
    ''' fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert new
    ''' records into the dataset.
    ''' </summary>
    ''' <param name="strOrderBy" type="string">
    ''' <para>
    ''' Contains field/direction pairs (field1 [ASC | DESC] [, field2 [ASC | DESC]]).
    ''' </para>
    ''' </param>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions>
    ''' <exception cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exception>
    ''' </exceptions>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDstbJobStatus

        ' Every SqlParameter in aspParams is attached to the command built below. A SqlParameter
        ' can belong to only one command's parameter collection, so pass new parameter objects on
        ' each call.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            ' Fill matches result columns to the typed table by name. The three names here must
            ' therefore stay the same as the columns of table "tbJobStatus" in clsDstbJobStatus.
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                ' The name does double duty. With its leading '@' it is the placeholder, and with
                ' the '@' trimmed it is the column name, so a name without '@' cannot serve as
                ' both.
                If Not parameter.ParameterName.StartsWith("@") Then
                    ' This is raised before any connection is opened. The general handler below
                    ' wraps it again, so callers see it as the InnerException of another
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' For example, "@IsActive" produces "[IsActive] = @IsActive". Trim removes every
                ' leading and trailing '@'. What remains must name a column of tbJobStatus, or SQL
                ' Server rejects the query when Fill runs.
                lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
            Next parameter
            ' With no parameters the query has no WHERE clause and returns every row of the table.
            If lst_strWhereFields.Count > 0 Then
                ' Clauses are joined with AND, so every pair must match. Two pairs give "WHERE
                ' [JobStatusName] = @JobStatusName AND [IsActive] = @IsActive". A parameter whose
                ' value is DBNull yields "= NULL", which matches no row under SQL Server's default
                ' null handling.
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Add ORDER BY clause.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetDataSetSort = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            ' This clause must stay ahead of the general handler so that a thread abort propagates
            ' as itself instead of being wrapped in ApplicationException.
            Throw
        Catch excp As Exception
            ' Every other failure, including the argument checks above, is rethrown as
            ' ApplicationException, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". Specify field/value pairs.
    ''' All fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert new
    ''' records into the dataset.
    ''' </summary>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions>
    ''' <exception cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exception>
    ''' </exceptions>
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDstbJobStatus

        ' No ORDER BY is added here, so rows arrive in whatever order SQL Server returns them. The
        ' same one-collection rule for SqlParameter objects applies to aspParams.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' Only String values are compared with LIKE; Guid, Boolean and DBNull values fall
                ' back to equality. The caller supplies any wildcards. For example, "Act%" for
                ' @JobStatusName matches names beginning with "Act", while a value with no % or _
                ' behaves much like equality.
                If TypeOf parameter.Value Is System.String Then
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next parameter
            ' An empty aspParams leaves the query unfiltered, so the whole table is loaded.
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetDataSetLike = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            ' This clause is kept ahead of the general handler so a thread abort is not wrapped.
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". Specify field/value pairs to
    ''' be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved. All
    ''' fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert new
    ''' records into the dataset.
    ''' </summary>
    ''' <param name="strOrderBy" type="string">
    ''' <para>
    ''' Contains field/direction pairs (field1 [ASC | DESC] [, field2 [ASC | DESC]]).
    ''' </para>
    ''' </param>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions>
    ''' <exception cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exception>
    ''' </exceptions>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDstbJobStatus

        ' This combines the LIKE rules with a required sort. ValidateOrderBy runs before the
        ' connection opens, so a bad sort string fails without a database call.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' String values use LIKE with caller-supplied wildcards; all other values use
                ' equality.
                If TypeOf parameter.Value Is System.String Then
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next parameter
            ' With no parameters, the whole table is returned in the requested order.
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Add ORDER BY clause.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetDataSetLikeSort = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". The key(s) are passed to
    ''' this method. All fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert
    ''' new records into the dataset.
    ''' </summary>
    ''' <param name="guidJobStatusID" type="System.Guid">
    ''' <para>
    ''' A System.Guid object to define the value needed to retrieve match the clsDstbJobStatus
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Overloads Shared Function GetDataSet(ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus

        ' AddWithValue infers a uniqueidentifier parameter from the Guid. The data set holds every
        ' row with this JobStatusID and is empty when there is none.
        Try

            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetDataSet = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". The key(s) are passed to
    ''' this method. All fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert
    ''' new records into the dataset.
    ''' </summary>
    ''' <param name="strOrderBy" type="string">
    ''' <para>
    ''' Contains field/direction pairs (field1 [ASC | DESC] [, field2 [ASC | DESC]]).
    ''' </para>
    ''' </param>
    ''' <param name="guidJobStatusID" type="System.Guid">
    ''' <para>
    ''' A System.Guid object to define the value needed to retrieve match the clsDstbJobStatus
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus

        ' Here ValidateOrderBy runs after the connection has been opened. An invalid sort string
        ' therefore fails while the connection is open, and the Using block closes it on the way
        ' out.
        Try

            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID ORDER BY " & ValidateOrderBy(strOrderBy)
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetDataSetSort = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Checks that an ORDER BY list only names columns of table "tbJobStatus" with an optional direction.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' This list must stay in step with the columns named in the SELECT statements of this
        ' class, or valid sorts will be rejected.
        Dim astrFields As String() = {"JobStatusID", "JobStatusName", "IsActive"}
        ' An empty or missing strOrderBy splits into one empty part with no tokens, so it is
        ' rejected. Every sorting overload therefore needs at least one column. A trailing comma,
        ' as in "JobStatusName,", is rejected the same way.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Only spaces and tabs separate a column from its direction. A line break inside a
            ' part leaves a single token that matches no column, so that part fails.
            Dim astrTokens As String() = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part must be exactly one column, optionally followed by ASC or DESC. Column and
            ' direction are both compared without regard to case, and brackets around the column
            ' are ignored for the check. For example, "[JobStatusName] desc, IsActive" passes,
            ' while "JobStatusName DESC NULLS" fails because it has three tokens.
            If astrTokens.Length < 1 OrElse astrTokens.Length > 2 OrElse
               Not astrFields.Contains(astrTokens(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse
               (astrTokens.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(astrTokens(1).ToUpperInvariant())) Then
                ' Callers in this class call this inside their Try blocks, so this
                ' ArgumentException reaches their callers wrapped in ApplicationException.
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next strPart
        ' The caller's text is returned unchanged, brackets and casing included, and is appended
        ' to the query exactly as given.
        Return strOrderBy
    End Function

#End Region

#Region "Fill a Record Methods (clsDstbJobStatus)"


    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". The key(s) are passed to
    ''' this method. All fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert
    ''' new records into the dataset.
    ''' </summary>
    ''' <param name="guidJobStatusID" type="System.Guid">
    ''' <para>
    ''' A System.Guid object to define the value needed to retrieve match the clsDstbJobStatus
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Overloads Shared Function GetRecord(ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus

        ' Despite its name, this returns the same data set as GetDataSet for this key, not a
        ' single row. Read the first row of table "tbJobStatus" to get the record.
        Try

            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetRecord = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". Specify field/value pairs to
    ''' be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved. All
    ''' fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert new
    ''' records into the dataset.
    ''' </summary>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions>
    ''' <exception cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exception>
    ''' </exceptions>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDstbJobStatus

        ' All matching rows are returned, not just one, and with no parameters that means the
        ' whole table. The same one-collection rule for SqlParameter objects applies.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                ' The '@' prefix is required because the trimmed name becomes the column name in
                ' the WHERE clause.
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
            Next parameter
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetRecord = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet (clsDstbJobStatus) with records from table "tbJobStatus". Specify field/value pairs to
    ''' be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved. All
    ''' fields are inserted into the dataset. A Fill method on the DataAdapter is used to insert new
    ''' records into the dataset.
    ''' </summary>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions>
    ''' <exception cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exception>
    ''' </exceptions>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDstbJobStatus

        ' This is the LIKE counterpart of GetRecord; it also returns every matching row, in no
        ' fixed order.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' Wildcards must come with the string value; a Guid or Boolean value is matched by
                ' equality.
                If TypeOf parameter.Value Is System.String Then
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next parameter
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Create a new SqlConnection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the SqlConnection.
                scConnection.Open()

                ' Create a new SqlCommand object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a new SqlDataAdapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Create a new dataset to hold the records.
                        Dim dstData As New clsDstbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dstData, "tbJobStatus")

                        ' Return the instantiated dataset.
                        GetRecordLike = dstData

                    End Using
                End Using

                ' Close the SqlConnection.
                scConnection.Close()

            End Using

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

#End Region

#Region "Fill a DataRow Methods (clsDbtbJobStatus.clsDrtbJobStatus)"


    ''' <summary>
    ''' Fills a clsDttbJobStatus with records from table "tbJobStatus" and returns the first row. All fields are retrieved.
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlConnection">
    ''' <para>
    ''' An instance of a System.Data.SqlClient.SqlConnection object.
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDbtbJobStatus.clsDrtbJobStatus

        ' Declare the clsDrtbJobStatus.
        Dim drRecord As clsDbtbJobStatus.clsDrtbJobStatus = Nothing

        ' The caller owns scConnection, and this method never disposes it. Fill opens a closed
        ' connection for the call and closes it again, and it leaves an already open connection
        ' open.
        Try

            ' Create a new SqlCommand object.
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' With neither WHERE nor ORDER BY, which row comes first is not fixed, so repeated
            ' calls may return different rows. The returned row stays readable after the Using
            ' block, because disposing a DataTable does not remove its rows.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create a new SqlDataAdapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsDttbJobStatus.
                    Using dttTable As New clsDbtbJobStatus.clsDttbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dttTable)

                        ' Copy first DataRow to return.
                        If dttTable.Rows.Count > 0 Then drRecord = dttTable.Rows(0)

                    End Using
                End Using
            End Using

            ' Return the instantiated datarow.
            Return drRecord

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a clsDttbJobStatus with records from table "tbJobStatus" and returns the first row. Specify field/value
    ''' pairs to be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved.
    ''' All fields are retrieved.
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlConnection">
    ''' <para>
    ''' An instance of a System.Data.SqlClient.SqlConnection object.
    ''' </para>
    ''' </param>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDbtbJobStatus.clsDrtbJobStatus

        ' Declare the clsDrtbJobStatus.
        Dim drRecord As clsDbtbJobStatus.clsDrtbJobStatus = Nothing

        ' Returns Nothing when no row matches. With several matches, the row returned is not fixed
        ' because no ORDER BY is used.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' Each parameter is attached to a command on the caller's connection, and a
            ' SqlParameter can belong to only one command's collection.
            For Each parameter As SqlClient.SqlParameter In aspParams

                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
            Next parameter
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Create a new SqlCommand object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsDttbJobStatus.
                    Using dttTable As New clsDbtbJobStatus.clsDttbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dttTable)

                        ' Copy first DataRow to return.
                        If dttTable.Rows.Count > 0 Then drRecord = dttTable.Rows(0)

                    End Using
                End Using
            End Using

            ' Return the instantiated datarow.
            Return drRecord

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a clsDttbJobStatus with records from table "tbJobStatus" and returns the first row. Specify field/value
    ''' pairs to be used in a WHERE clause. If an empty array is passed (no pairs), then the entire table is retrieved.
    ''' All fields are retrieved.
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlConnection">
    ''' <para>
    ''' An instance of a System.Data.SqlClient.SqlConnection object.
    ''' </para>
    ''' </param>
    ''' <param name="aspParams" type="System.Data.SqlClient.SqlParameter()">
    ''' <para>
    ''' An Array of SqlParameter objects containing field/value pairs.
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDbtbJobStatus.clsDrtbJobStatus

        ' Declare the clsDrtbJobStatus.
        Dim drRecord As clsDbtbJobStatus.clsDrtbJobStatus = Nothing

        ' Returns Nothing when nothing matches. String values match with LIKE, so a broad pattern
        ' can match several rows, and which of them is returned is not fixed.
        Try

            ' Builds WHERE clause of SELECT statement.
            Dim lst_strWhereFields As New List(Of String)()
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each parameter As SqlClient.SqlParameter In aspParams

                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' The caller supplies any wildcards; non-string values are compared with equality.
                If TypeOf parameter.Value Is System.String Then
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst_strWhereFields.Add("[" & parameter.ParameterName.Trim({"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next parameter
            If lst_strWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lst_strWhereFields.ToArray, " AND ")
            End If


            ' Create a new SqlCommand object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsDttbJobStatus.
                    Using dttTable As New clsDbtbJobStatus.clsDttbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dttTable)

                        ' Copy first DataRow to return.
                        If dttTable.Rows.Count > 0 Then drRecord = dttTable.Rows(0)

                    End Using
                End Using
            End Using

            ' Return the instantiated datarow.
            Return drRecord

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills a clsDttbJobStatus with records from table "tbJobStatus" and returns the first row. The key(s) are
    ''' passed to this method. All fields are retrieved.
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlConnection">
    ''' <para>
    ''' An instance of a System.Data.SqlClient.SqlConnection object.
    ''' </para>
    ''' </param>
    ''' <param name="guidJobStatusID" type="System.Guid">
    ''' <para>
    ''' A System.Guid object to define the value needed to retrieve match the clsDstbJobStatus
    ''' </para>
    ''' </param>
    ''' <exceptions cref="System.ApplicationException">
    ''' Thrown when a SqlException or another Exception has been thrown. 
    ''' The original exception is included.
    ''' </exceptions>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidJobStatusID As System.Guid) As clsDbtbJobStatus.clsDrtbJobStatus

        ' Declare the clsDrtbJobStatus.
        Dim drRecord As clsDbtbJobStatus.clsDrtbJobStatus = Nothing

        ' Returns Nothing when no row has this key. Otherwise it returns the first row loaded, as
        ' a clsDrtbJobStatus tied to the table it was filled into.
        Try

            ' Create a new SqlCommand object.
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            ' The connection state is left as the caller passed it, since Fill restores a closed
            ' connection after reading.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)

                ' Create a new SqlDataAdapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsDttbJobStatus.
                    Using dttTable As New clsDbtbJobStatus.clsDttbJobStatus

                        ' Fill the DataAdapter.
                        sdaDataAdapter.Fill(dttTable)

                        ' Copy first DataRow to return.
                        If dttTable.Rows.Count > 0 Then drRecord = dttTable.Rows(0)

                    End Using
                End Using
            End Using

            ' Return the instantiated datarow.
            Return drRecord

        Catch saExcp As Threading.ThreadAbortException
            Throw
        Catch excp As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " & excp.Message, excp)
        End Try
    End Function


#End Region

End Class
