' This class contains data access logic for the table tbProductTypes
Partial Friend NotInheritable Class clsDbtbProductTypes

#Region " Methods "

    ' Checks that a sort clause holds only column names, commas and sort
    ' directions
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is returned unchanged and an empty string matches the pattern, so neither is
        ' rejected here. Only letters, digits, underscores, square brackets, whitespace, commas
        ' and dots pass. For example, "[ProductTypeName] DESC, [IsActive]" is accepted, while any
        ' text with a semicolon, quote, dash or parenthesis throws.
        If strOrderBy IsNot Nothing AndAlso _
         Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]*$") Then
            ' Every caller builds its SQL inside its Try block, so callers receive this exception
            ' wrapped in a second ApplicationException, with this one as the inner exception.
            Throw New ApplicationException("Invalid sort clause: " + strOrderBy)
        End If
        ' The check looks only at characters and does not check that the names are columns of
        ' tbProductTypes. An unknown column passes here and fails only when the server runs the
        ' query.
        Return strOrderBy
    End Function

    ' Method for retrieving data in the form of a DataTable
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The Catch clauses are tested in order, so the ThreadAbortException clause must stay
        ' ahead of the general one. An abort is rethrown unwrapped, and every other error becomes
        ' an ApplicationException with the original as its inner exception. There is no ORDER BY,
        ' so the row order is not guaranteed.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and it leaves an open connection open. The connection is never disposed
                    ' here, so it stays the caller's to manage. Returning inside the Using blocks
                    ' disposes the command and the adapter but not the returned table.
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable sorted by
    ' specifed columns
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the unfiltered GetDataTable but appends a sort clause. CheckOrderBy runs
        ' inside the Try, so a rejected clause reaches the caller wrapped.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The parameter names double as column names. The rules are on the loop below.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            ' The WHERE text and the command's parameters both come from this one array, so every
            ' placeholder written here has a matching parameter. A SqlParameter can belong to only
            ' one command's collection, so callers should not pass the same parameter objects to a
            ' second call.
            For Each spSqlParameter In aspParams
                ' This check runs before any SQL is sent, and an empty name also fails it. Like
                ' every other failure in the Try block, the caller sees it as the wrapped
                ' ApplicationException.
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed. For example, "@ProductTypeName" gives "[ProductTypeName] =
                ' @ProductTypeName". Each parameter name must therefore match a column of
                ' tbProductTypes exactly.
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            ' With no parameters the WHERE clause is left off and every row comes back. The
            ' conditions are joined with AND, so a row must meet all of them. For example, two
            ' parameters give "WHERE [ProductTypeName] = @ProductTypeName AND [IsActive] =
            ' @IsActive".
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause sorted by specified columns
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This combines the equality filters of the parameterised GetDataTable with a checked sort
        ' clause. The same naming rules apply.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            ' As above, the WHERE text and the command's parameters come from this one array, so
            ' the placeholders and parameters line up.
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' SQL requires ORDER BY to follow the WHERE clause, so it is appended only after the
            ' conditions are in place.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)


            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    Friend Shared Function GetDataTableLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the parameterised GetDataTable, except that string values are matched
        ' with LIKE.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' value gives LIKE, and anything else, including Nothing and DBNull, gives "=".
                ' Wildcards must be part of the value itself. For example, "Wid%" matches names
                ' that start with "Wid", and a value with no wildcard characters matches only that
                ' text.
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    ' A DBNull value gives "[Column] = @Column". Under the default ANSI null
                    ' handling this matches no row, so a null filter returns an empty result, not
                    ' the rows that hold nulls. The same applies to every equality filter in this
                    ' class.
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause with the LIKE clause instead of =
    ' for string columns sorted
    Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This applies the LIKE and equality rules of GetDataTableLike, then appends the checked
        ' sort clause after the conditions.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended last.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause specifically for single valued primary key tables
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal guidProductTypeID As Guid _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The ID is sent as a parameter, and AddWithValue infers the SQL type from the Guid. An ID
        ' with no matching row gives an empty table, not an error.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddWithValue( _
                 "@ProductTypeID", guidProductTypeID)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause specifically for single valued primary key tables sorted
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal guidProductTypeID As Guid _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the ID lookup above, with the checked sort clause placed after the WHERE
        ' condition.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddWithValue( _
                 "@ProductTypeID", guidProductTypeID)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDstbProductTypes
        ' This is the unfiltered query returned as a data set, with no guaranteed row order.
        ' Thread aborts pass through, and other errors are wrapped as in the DataTable methods.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    ' The rows go into the data set's table named tbProductTypes. If the data set
                    ' holds no table of that name, Fill creates a new one, so this name must match
                    ' the table the data set already holds.
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet sorted by
    ' specifed columns
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDstbProductTypes
        ' This is the unfiltered data set query with the checked sort clause appended.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' The parameter names become column names, joined with AND. With no parameters, every row
        ' is returned.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    ' If the data set has no table of this name, Fill adds a new one.
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause sorted by specified columns
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsDstbProductTypes
        ' These are the equality filters of GetDataSet with parameters, followed by the checked
        ' sort clause.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' This stays after the WHERE clause, because SQL requires that order.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    Friend Shared Function GetDataSetLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' String values are matched with LIKE, and all other values, including DBNull, with "=".
        ' The caller supplies any wildcards.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    ' sorted by specified columns
    Friend Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' This applies the LIKE and equality rules of GetDataSetLike, followed by the checked sort
        ' clause.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must come after the conditions, so it is appended last.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

#End Region

End Class
