Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Partial Friend NotInheritable Class clsDbtbDocs

  'The DataTable returned from this class' "Get" methods will usually need additional
  'columns to be added before it can be used by controls within forms. This is best
  'accomplished by inheriting a new class from the corresponding DataTable, and adding
  'the required columns in the new class' constructor.

#Region " Retrieval "

  ''' <summary>
  ''' ORDER BY cannot take a query parameter, so the caller's text is pasted straight into the SQL.
  ''' This pattern limits it to the four tbDocs columns, each optionally in brackets and optionally
  ''' followed by ASC or DESC, separated by commas, in any letter case. For example, "docname desc,
  ''' [DocID]" passes, while Nothing, an empty or blank string, "DocName;" or any other column or
  ''' expression throws.
  ''' </summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    'only columns of tbDocs, optionally bracketed, each with an optional sort direction
    If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?(DocID|DocName|DocData|IsActive)\]?(\s+(ASC|DESC))?(\s*,\s*\[?(DocID|DocName|DocData|IsActive)\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
      ' Every caller calls this inside its own Try block, so this ArgumentException reaches the
      ' caller wrapped in an ApplicationException, with the rejected sort text in the inner
      ' message.
      Throw New ArgumentException("Invalid sort order: " & strOrderBy)
    End If
    ' The text is returned exactly as given, so the caller's casing, brackets and spacing go into
    ' the SQL unchanged.
    Return strOrderBy
  End Function

#Region " Get one DataTable "

  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.
    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      ' Fill matches result columns to the typed table by name. The columns of clsDttbDocs must
      ' therefore keep the names DocID, DocName, DocData and IsActive; a column renamed only here
      ' would be added to the table as an extra column rather than filling the typed one.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the caller receives it wrapped a second time: an
          ' ApplicationException whose InnerException is this one.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The column name is taken from the parameter name, so a parameter named "@DocName"
        ' produces "[DocName] = @DocName". A name that is not a tbDocs column only fails when SQL
        ' Server runs the query, and then arrives wrapped like any other error.
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      ' With no filters, no WHERE clause is added and every row of tbDocs is returned. Filters are
      ' always combined with AND.
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' The same SqlParameter objects are attached to this command, and ADO.NET lets a parameter
        ' belong to only one collection at a time. Disposing the command does not detach them, so
        ' the caller must create new SqlParameter objects for every call instead of passing the
        ' same ones again.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDttbDocs()
          ' Fill opens the connection if it is closed and closes it again afterwards, but leaves
          ' an already open connection open. The caller therefore controls the connection's
          ' lifetime.
          sdaDataAdapter.Fill(stbTable)
          ' Returning inside the Using blocks disposes the adapter and command but not the table,
          ' which keeps its rows without them.
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      ' Every other failure, including a bad parameter name, an unknown column or a rejected sort
      ' order, surfaces as an ApplicationException with the original exception as InnerException.
      ' Callers must therefore catch that type, not SqlException.
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same as the filtered GetDataTable, plus an ORDER BY. strOrderBy is required, and Nothing or
  ''' blank throws, so use GetDataTable when no sort is wanted.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.
    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      ' The ORDER BY is appended after the WHERE clause, as SQL requires. The check runs after the
      ' parameter loop, so a bad parameter name is reported first. It also runs before any command
      ' exists, so a rejected sort order sends nothing to the server.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDttbDocs()
          sdaDataAdapter.Fill(stbTable)
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Differs from the filtered GetDataTable only in matching String values with LIKE instead of
  ''' "=".
  ''' </summary>
  Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' The choice depends on the runtime type of Value, not on SqlDbType. Any String value
            ' gets LIKE, so "%", "_" and "[" inside it act as wildcards even when no pattern was
            ' meant: "A_1" also matches "AB1". To match such a character literally, enclose it in
            ' brackets, as in "A[_]1".
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            ' Every non-String value gets "=", including DBNull.Value, and "= NULL" matches no row
            ' under SQL Server's default ANSI_NULLS setting.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      ' With no filters, no WHERE clause is added and every row of tbDocs is returned.
      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If
      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '***********************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '***********************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '***********************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitize in our application
          '***********************************************************
          Dim stbTable As New clsDttbDocs()

          '***********************************************************
          'Fill the data table, then return it to the calling method.
          '***********************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataTableLike, plus a required ORDER BY checked by CheckOrderBy.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string Of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) Or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) Or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, with the same wildcard rules as in GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If

      ' The ORDER BY goes after the WHERE clause. It is checked before the command is built, and a
      ' rejected sort order comes back wrapped in an ApplicationException.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '***********************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '***********************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '***********************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitize in our application
          '***********************************************************
          Dim stbTable As New clsDttbDocs()

          '***********************************************************
          'Fill the data table, then return it to the calling method.
          '***********************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Looks up by the primary key only, so the table holds one row, or none when no document has
  ''' that id. Callers must check Rows.Count before reading the first row.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDttbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' @DocID is filled below from a Guid, which ADO.NET sends as uniqueidentifier.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDttbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' An ORDER BY cannot change the order of a single row, but the sort text is still checked, so an
  ''' invalid strOrderBy throws here as well.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDttbDocs
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '********************************************************************************

    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' CheckOrderBy runs while the SQL string is built, before the command is created.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDttbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Get one DataSet "

  ''' <summary>
  ''' A call with only the connection binds to this overload rather than to the ParamArray one
  ''' below. It returns the same rows as that overload with no filters: all of tbDocs.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbDocs
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' No WHERE clause, so every row of tbDocs is loaded.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      ' Any failure reaches the caller as an ApplicationException with the original as
      ' InnerException.
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataSet with a required ORDER BY. Nothing or a blank string throws.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDstbDocs
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' The sort text is checked before the command is created, so a rejected sort order sends
      ' nothing to the server.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Filters are exact matches, built from the parameter names in the same way as in GetDataTable.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.

    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDstbDocs()
          ' Rows go into the data set's table named "tbDocs". If clsDstbDocs has no table by that
          ' name, Fill adds a new untyped one, so this name must match the typed table's name.
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as the filtered GetDataSet, plus a required ORDER BY.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.

    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If

      ' The ORDER BY is appended after the WHERE clause. The check runs after the parameter loop,
      ' so a bad parameter name is reported before a bad sort order.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDstbDocs()
          ' The table name "tbDocs" must match the typed table in clsDstbDocs for the rows to land
          ' there.
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataTableLike, except the rows are loaded into the data set's "tbDocs" table.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, so "%", "_" and "[" in them act as wildcards, as in
            ' GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            ' Non-String values, including DBNull.Value, get "=".
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If
      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataSetLike, plus a required ORDER BY.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string Of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) Or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) Or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************

    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, with the same wildcard rules as in GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If

      ' The ORDER BY goes after the WHERE clause. It is checked before the command is built, and a
      ' rejected sort order comes back wrapped in an ApplicationException.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Loads at most one row, by primary key. When no document has that id, the "tbDocs" table is
  ''' empty.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDstbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' The ORDER BY has no effect on a single row, but an invalid strOrderBy still throws.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDstbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' CheckOrderBy runs before the command is created, so a rejected sort order sends nothing to
      ' the server.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

End Class
