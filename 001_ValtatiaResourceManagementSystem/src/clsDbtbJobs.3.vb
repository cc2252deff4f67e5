Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobs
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

    ''' <summary> Ensure the sort expression only names columns of the tbJobs table, each optionally followed by ASC or DESC. </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' This list mirrors the SELECT lists in this class; a column added to those queries cannot
        ' be sorted on until it is also added here.
        Dim astrColumns() As String = {"JobID", "JobCode", "JobName", "TenderNumber", "RegionName", "StateName", "Address1", "Address2", _
                                       "Northing", "Easting", "SalesManager", "ProjectManager", "ClientName", "ProductType", "JobStatus", _
                                       "IsLock", "IsActive", "CreatedBy", "CreatedDate", "ModifiedBy", "ModifiedDate"}
        ' Nothing is rejected here with the same exception type as any other bad expression,
        ' rather than failing in Split.
        If strOrderBy Is Nothing Then Throw New System.ApplicationException("Invalid sort expression.")
        ' Each comma-separated term is checked on its own, so an empty string, a leading or
        ' trailing comma, or ",," produces a term with no parts and is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term may hold a column name and at most one direction word, so "JobName DESC
            ' NULLS" (three parts) is rejected. A column name containing a space cannot be given.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Only a matching pair of enclosing brackets is stripped; "[JobName" keeps its bracket
            ' and fails the lookup, and "[]" becomes empty and fails too.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Matching ignores case, so "jobid" is accepted even though the list spells it
            ' "JobID".
            If Not Array.Exists(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase)) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            If astrParts.Length = 2 AndAlso Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    AndAlso Not String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The input is returned as given, not rebuilt, so its brackets, case and spacing reach the
        ' SQL unchanged; for example "jobname desc, [CreatedDate]" passes and is appended exactly
        ' like that.
        Return strOrderBy
    End Function

#End Region
End Class
