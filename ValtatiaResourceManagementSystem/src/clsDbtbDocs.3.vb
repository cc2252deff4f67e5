Option Strict On
Option Explicit On
Option Infer Off

Partial Friend NotInheritable Class clsDbtbDocs

#Region " Fields "

#End Region

#Region " Enumerations "

#End Region

#Region " Constructors "

#End Region

#Region " Finalizers "

#End Region

#Region " Methods "
#Region "Order by check"
    ''' <summary>
    ''' Checks that order by string holds only column names with optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">String used for ordering data.</param>
    ''' <returns>Checked order by string.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The order by text is joined into the SQL string instead of being passed as a parameter.
        ' Only a comma list of names gets through: each name is made of word characters, brackets
        ' and dots, with an optional ASC or DESC. "DocName DESC, [DocID]" passes, while "DocName;
        ' x" and "LEN(DocName)" fail.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Nothing, an empty string and whitespace alone all end here, because the pattern
            ' needs at least one name. Callers of the public methods receive this wrapped in their
            ' ApplicationException.
            Throw New ArgumentException("Invalid order by clause.", "strOrderBy")
        End If
        ' The text is returned as given, with its case and spacing kept. The check does not
        ' rewrite it.
        Return strOrderBy
    End Function
#End Region

#Region "Get data set"
    ''' <summary>
    ''' Gets data set of items.
    ''' </summary>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <returns>Data set filled with matching items.</returns>
    ''' <remarks>LIKE parameters are automaticaly detected and handled seted accordingly.</remarks>
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbDocs
        ' Builds a WHERE clause from the parameter names and runs it on a new connection opened
        ' from g_strConnectionString. With no parameters there is no WHERE, and every row of
        ' tbDocs comes back. The caller's SqlParameter objects are added to this command. A
        ' SqlParameter can belong to only one command's collection at a time, so each call needs
        ' fresh parameter objects.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            ' One condition per parameter, later joined with AND, so a row must match every
            ' parameter.
            Dim strParams As New List(Of String)
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name doubles as the column name, so it must be "@" followed by a
                ' tbDocs column. For example, "@DocName" filters [DocName]. This check runs inside
                ' Try, so the caller receives it wrapped again by the outer catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                'check if parameter value is string
                'if it is, let's add LIKE operator and wilcards
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every leading and trailing "@", so "@DocName" becomes "[DocName]
                    ' LIKE @DocName". The value itself is the pattern: any % or _ it holds act as
                    ' wildcards. Without them it matches only the whole text.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any non-string value, such as a Guid or a Boolean, is compared with =. A
                    ' DBNull value compared this way matches no rows when ANSI_NULLS is on.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'add where conditions
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Every failure reaches the caller as an ApplicationException with the first error
            ' kept as InnerException, and that includes the bad '@' name above. The prefix text is
            ' fixed and is the same whichever method failed.
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets data set of items.
    ''' </summary>
    ''' <param name="strOrderBy">String used for ordering data.</param>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <returns>Data set filled with matching items.</returns>
    ''' <remarks>LIKE parameters are automaticaly detected and handled seted accordingly.</remarks>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbDocs
        ' Same filtering as GetDataSetLike, followed by an ORDER BY built from strOrderBy.
        ' CheckOrderBy runs before the connection is opened, so a rejected order by string fails
        ' without a round trip. Its ArgumentException arrives wrapped in ApplicationException.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strParams As New List(Of String)
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same rule as in GetDataSetLike: the name after "@" is the column that is
                ' filtered.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                'check if parameter value is string
                'if it is, let's add LIKE operator and wilcards
                If TypeOf spParam.Value Is String Then
                    ' String values become LIKE patterns as given; any % and _ in them act as
                    ' wildcards.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are matched with =.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'add where conditions
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            'add order by clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets all items in one data set.
    ''' </summary>
    ''' <param name="guidDocID">Document unique ID.</param>
    ''' <returns>Data set filled with items.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataSet( _
            ByVal guidDocID As System.Guid) As clsDstbDocs
        ' Selects by DocID with a single parameter. On success it returns a new data set whose
        ' "tbDocs" table is empty when no document has that ID.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs] " & _
                "WHERE [DocID] = @DocID"

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddWithValue("@DocID", guidDocID)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets all items in one data set sorted by order by string.
    ''' </summary>
    ''' <param name="strOrderBy">String used for ordering data.</param>
    ''' <param name="guidDocID">Document unique ID.</param>
    ''' <returns>Data set filled with items ordered by order by string passed to function.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal guidDocID As System.Guid) As clsDstbDocs
        ' CheckOrderBy is called while the SQL string is built, before any connection is opened. A
        ' bad order by string therefore fails without touching the database.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs] " & _
                "WHERE [DocID] = @DocID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddWithValue("@DocID", guidDocID)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures, including a rejected order by string, come back as ApplicationException
            ' with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Get as dataset"
    ''' <summary>
    ''' Gets all items in one data set. Use when you need just one record and you 
    ''' dont want to waste resources instantiating new Data Row.
    ''' </summary>
    ''' <param name="guidDocID">Document unique ID.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord( _
            ByVal guidDocID As System.Guid) As clsDstbDocs
        ' Same query as GetDataSet with a Guid. On success it returns a data set, never Nothing,
        ' and its tbDocs table is empty when the ID is not found.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs] " & _
                "WHERE [DocID] = @DocID"

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddWithValue("@DocID", guidDocID)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets all items in one data set. Use when you need just one record and you 
    ''' dont want to waste resources instantiating new Data Row.
    ''' </summary>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbDocs
        ' Unlike GetRecordLike, every parameter is matched with =, strings included. A "%" in a
        ' value is therefore compared literally, not as a wildcard. Nothing limits the result to
        ' one row.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strParams As New List(Of String)
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name after "@" must be a tbDocs column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' "@DocName" with value "Report" gives "[DocName] = @DocName".
                strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'add where conditions
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetRecord: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets all items in one data set. Use when you need just one record and you 
    ''' dont want to waste resources instantiating new Data Row.
    ''' </summary>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <remarks>LIKE parameters are automaticaly detected and handled seted accordingly.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbDocs
        ' Same filtering as GetDataSetLike without sorting: strings filter with LIKE and other
        ' values with =. Several rows can come back.
        Try
            'initialize data set
            Dim dtsData As clsDstbDocs
            Dim strParams As New List(Of String)
            Dim strSQL As String

            'create sql string
            strSQL = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name after "@" must be a tbDocs column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                'check if parameter value is string
                'if it is, let's add LIKE operator and wilcards
                If TypeOf spParam.Value Is String Then
                    ' The string value is the LIKE pattern as given.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are matched with =.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'add where conditions
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            'create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()
                'create and initialize command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'create and initialize data adapter
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'initialize data set
                        dtsData = New clsDstbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtsData, "tbDocs")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return data set
            Return dtsData

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Get as row"
    ''' <summary>
    ''' Gets one item in the row object.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    ''' <returns>Row object filled with proper item.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDrtbDocs
        ' Stays Nothing when the query returns no rows, which is how callers learn that nothing
        ' was found.
        Dim dtrData As clsDrtbDocs = Nothing
        ' Runs on the caller's connection and does not open or close it here. SqlDataAdapter.Fill
        ' opens a closed connection for the call and closes it again, and it leaves an already
        ' open connection open. The query has no WHERE or ORDER BY, so the row returned is
        ' whichever one the server sends first.
        Try
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use table, so we can check whether row is returned
                    Using dtbData As New clsDttbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtbData)
                        'load row if available
                        If dtbData.Rows.Count > 0 Then _
                            dtrData = CType(dtbData.Rows(0), clsDrtbDocs)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data row
        Return dtrData
    End Function

    ''' <summary>
    ''' Gets one item in the row object.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <returns>Row object filled with proper item.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbDocs
        ' Stays Nothing when no row matches; when several rows match, only the first is kept.
        Dim dtrData As clsDrtbDocs = Nothing
        ' Filters on the caller's connection, which is handled the same way as in GetDataRow
        ' without parameters. Strings are compared with =, not LIKE.
        Try
            'create sql string
            Dim strParams As New List(Of String)
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name after "@" must be a tbDocs column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter becomes an equality condition, for example "[IsActive] =
                ' @IsActive".
                strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'add where conditions
            If strParams.Count > 0 Then strCmdText &= " WHERE " & Join(strParams.ToArray, " AND ")

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'add parameters
                scCommand.Parameters.AddRange(aspParams)
                'initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use table, so we can check whether row is returned
                    Using dtbData As New clsDttbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtbData)
                        'load row if available
                        If dtbData.Rows.Count > 0 Then _
                            dtrData = CType(dtbData.Rows(0), clsDrtbDocs)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data row
        Return dtrData
    End Function

    ''' <summary>
    ''' Gets one item in the row object.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    ''' <param name="aspParams">Colection of parameters to get items that match parameters.</param>
    ''' <returns>Row object filled with proper item.</returns>
    ''' <remarks>LIKE parameters are automaticaly detected and handled seted accordingly.</remarks>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbDocs
        ' Stays Nothing when no row matches; only the first of several matches is kept.
        Dim dtrData As clsDrtbDocs = Nothing
        ' String values filter with LIKE and other values with =, on the caller's connection.
        ' There is no ORDER BY, so the server decides which of several matching rows comes first.
        Try
            'create sql string
            Dim strParams As New List(Of String)
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'loop through parameter collection
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name after "@" must be a tbDocs column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                'check if parameter value is string
                'if it is, let's add LIKE operator and wilcards
                If TypeOf spParam.Value Is String Then
                    ' The string value is the LIKE pattern as given; any % and _ in it act as
                    ' wildcards.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are matched with =.
                    strParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'add where conditions
            If strParams.Count > 0 Then strCmdText &= " WHERE " & Join(strParams.ToArray, " AND ")

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'add parameters
                scCommand.Parameters.AddRange(aspParams)
                'initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use table, so we can check whether row is returned
                    Using dtbData As New clsDttbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtbData)
                        'load row if available
                        If dtbData.Rows.Count > 0 Then _
                            dtrData = CType(dtbData.Rows(0), clsDrtbDocs)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data row
        Return dtrData
    End Function
    ''' <summary>
    ''' Gets one item in the row object.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    ''' <param name="guidDocID">Document unique ID.</param>
    ''' <returns>Row object filled with proper item.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidDocID As System.Guid) As clsDrtbDocs
        ' Stays Nothing when no document has this ID.
        Dim dtrData As clsDrtbDocs = Nothing
        ' Looks up by DocID on the caller's connection; Fill opens and closes it again if it was
        ' closed.
        Try
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs] " & _
                "WHERE [DocID] = @DocID"

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'add parameters
                scCommand.Parameters.AddWithValue("@DocID", guidDocID)
                'initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use table, so we can check whether row is returned
                    Using dtbData As New clsDttbDocs
                        'perform fill
                        sdaDataAdapter.Fill(dtbData)
                        'load row if available
                        If dtbData.Rows.Count > 0 Then _
                            dtrData = CType(dtbData.Rows(0), clsDrtbDocs)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data row
        Return dtrData
    End Function
#End Region

#Region "Get as table"
    ''' <summary>
    ''' Gets all items in one table.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    Friend Overloads Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDttbDocs
        ' Assigned only inside Try. Every catch path throws, so the Return below always has a
        ' table.
        Dim dttData As clsDttbDocs
        ' Reads every row of tbDocs on the caller's connection. When tbDocs has no rows, an empty
        ' table comes back, not Nothing.
        Try
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs]"

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'create and initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'initialize data table
                    dttData = New clsDttbDocs
                    'perform fill
                    sdaDataAdapter.Fill(dttData)
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' Failures come back as ApplicationException with the first error as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data table
        Return dttData
    End Function

    ''' <summary>
    ''' Gets all items in one table sorted by order by string.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used for reading data.</param>
    ''' <param name="strOrderBy">String used for ordering data in table.</param>
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsDttbDocs
        ' Assigned only inside Try. Every catch path throws, so the Return below always has a
        ' table.
        Dim dttData As clsDttbDocs
        ' CheckOrderBy runs before the command is built, so a bad order by string fails before any
        ' query is sent.
        Try
            'create sql string
            Dim strCmdText As String = _
                "SELECT [DocID], " & _
                    "[DocName], " & _
                    "[DocData], " & _
                    "[IsActive] " & _
                "FROM [tbDocs] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'initialize command
            Using scCommand As New SqlClient.SqlCommand(strCmdText, scConnection)
                'create and initialize data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'initialize data table
                    dttData = New clsDttbDocs
                    'perform fill
                    sdaDataAdapter.Fill(dttData)
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'response.redirect threw exception
            Throw
        Catch ex As Exception
            ' A rejected order by string also arrives here wrapped in ApplicationException, with
            ' the ArgumentException as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

        'return data table
        Return dttData
    End Function

#End Region

#End Region

#Region " Event handlers "

#End Region

End Class
