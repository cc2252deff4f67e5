' Reads rows of the tbUsers table into typed DataTable or DataSet objects, always selecting the
' same ten columns. The filtered methods turn each supplied SqlParameter into a WHERE condition on
' the column named by that parameter (its name without the '@') and join the conditions with AND.
' The Like variants use LIKE instead of = when the parameter value is a String. The Sort variants
' append caller text after ORDER BY only once ValidateOrderByClause has accepted it. Any failure,
' including those validation errors, is rethrown as an ApplicationException naming the table, and
' every method works on a connection the caller supplies and owns.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbUsers


#Region " Persistence Methods - Custom "

    '*****************************************************************************************************************
    'Function Name      : GetDataTable
    'Purpose            : Returns a DataTable from the table "tbUsers"
    'Parameters         : Connection
    'Returns            : DataTable
    'Date Created       : 3/5/2012 
    'Date Last Modified :    
    '                   :    
    '*****************************************************************************************************************
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers

        ' Everything inside the Try lands in the generic Catch and is rewrapped, including the
        ' ApplicationException raised below for a badly named parameter, so callers find the
        ' specific message in InnerException.
        Try

            ' Holds one condition per parameter, joined with AND below, so a row is returned only
            ' if it satisfies every supplied filter.
            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            ' Each parameter name doubles as the column name, so a parameter @RoleID filters
            ' [RoleID]. A name that is not a tbUsers column makes the query fail when Fill runs,
            ' and that failure surfaces as a wrapped SqlException.
            For Each spParam As SqlParameter In aspParams
                ' The '@' prefix is required because the same name is also written into the SQL as
                ' the placeholder; without it the text would name a column rather than a
                ' parameter.
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For @RoleID and @IsActive the loop
                ' yields "[RoleID] = @RoleID" and "[IsActive] = @IsActive".
                strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE is omitted and the whole table is returned.
            If (strWhereClause.Count > 0) Then
                ' Example: the two conditions above become " WHERE [RoleID] = @RoleID AND
                ' [IsActive] = @IsActive".
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If


            ' The connection belongs to the caller and is not disposed here; only the command and
            ' the adapter are released by these Using blocks.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The same parameter objects whose names built the WHERE text now supply the
                ' values. A SqlParameter already held by another command's collection makes
                ' AddRange throw, so callers pass fresh parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open. A query that matches nothing yields an empty
                    ' table rather than Nothing.
                    sdaAdapter.Fill(dt)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command before the table reaches the caller.
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the table name and keeps the original exception as
            ' InnerException for diagnosis.
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Filters the same way as the ParamArray GetDataTable, then sorts by strOrderBy, which must
    ''' pass ValidateOrderByClause. The sort text comes first in the signature because a ParamArray
    ''' must be the last parameter.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If
            ' Validation runs before the text is appended, because strOrderBy is concatenated into
            ' the SQL rather than passed as a parameter. A rejected value throws, and no query
            ' runs.
            ValidateOrderByClause(strOrderBy)
            ' ORDER BY is appended after the WHERE, so the clauses stay in the order SQL requires.
            ' For example, "LastName, FirstName" sorts by surname and then by given name.
            strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like the ParamArray GetDataTable, except that string-valued parameters are compared
    ''' with LIKE, so the caller puts any wildcards in the value itself.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String use LIKE; Guid, Boolean, date, DBNull
                ' and Nothing values take the equality branch. A Username value of "adm%" matches
                ' every username starting with "adm", while a value with no wildcard behaves much
                ' like an exact match.
                If (TypeOf spParam.Value Is String) Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If


            ' Checked after the WHERE is built but before anything else is appended, so an invalid
            ' sort throws before the command is created.
            ValidateOrderByClause(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function


    '*****************************************************************************************************************
    'Function Name      : GetDataTable
    'Purpose            : Returns a DataTable from the table "tbUsers"
    'Parameters         : Connection and Primary Key Value(s)
    'Returns            : DataTable
    'Date Created       : 3/5/2012 
    'Date Last Modified :    
    '                   :    
    '*****************************************************************************************************************
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal guidUserID As Guid) As clsDttbUsers

        ' In this fixed-key lookup the SQL text is constant and only the Guid travels as a
        ' parameter, so no parameter-name checks are needed.
        Try
            Dim strSelect As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                      "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                      "FROM [tbUsers] " & _
                                      "WHERE [UserID] = @UserID"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' AddWithValue sends the value typed as uniqueidentifier, inferred from the Guid.
                scCommand.Parameters.AddWithValue("@UserID", guidUserID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    ' An unknown UserID produces an empty table, not an exception.
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Performs the same lookup by UserID as the Guid GetDataTable overload, with strOrderBy
    ''' appended after the WHERE.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal guidUserID As Guid) As clsDttbUsers

        Try
            ' Validated before use because strOrderBy is concatenated straight into the SQL; a
            ' rejected clause throws into the Catch below and is rewrapped there.
            ValidateOrderByClause(strOrderBy)
            Dim strSelect As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                      "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                      "FROM [tbUsers] " & _
                                      "WHERE [UserID] = @UserID " & _
                                      "ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddWithValue("@UserID", guidUserID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDttbUsers
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataTable: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function

#End Region

#Region " Fill Data Set Methods - Custom "

    '*****************************************************************************************************************
    'Function Name      : GetDataSet
    'Purpose            : Returns a DataSet from the table "tbUsers"
    'Parameters         : Connection 
    'Returns            : DataSet
    'Date Created       : 3/5/2012 
    'Date Last Modified :    
    '                   :    
    '*****************************************************************************************************************
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbUsers

        Try
            ' Unfiltered read of every row in tbUsers. A call that passes only a connection binds
            ' to this overload rather than the ParamArray one, and both send the same SQL.
            Dim strSelect As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                      "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                      "FROM [tbUsers]"


            Using scCommand As New SqlCommand(strSelect, scConnection)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    ' Rows go into the DataTable named "tbUsers" inside the returned DataSet; Fill
                    ' creates that table if the DataSet has none by that name, and callers read it
                    ' through Tables("tbUsers").
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Unfiltered read of all rows, sorted by the validated strOrderBy.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDstbUsers

        Try
            ' Validation comes before the SQL is built. A Nothing or empty strOrderBy is rejected,
            ' so every call to a Sort method needs a sort expression.
            ValidateOrderByClause(strOrderBy)
            Dim strSelect As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                      "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                      "FROM [tbUsers] " & _
                                      "ORDER BY " & strOrderBy


            Using scCommand As New SqlCommand(strSelect, scConnection)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of the ParamArray GetDataTable: it builds the WHERE the same way and
    ''' places the result in the "tbUsers" table of a new DataSet.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The WHERE text holds only bracketed column names and placeholders; the values
                ' themselves travel in the parameters added to the command below.
                strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies equality filters plus a validated ORDER BY and returns the result as a DataSet.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If
            ' The WHERE must be complete before ORDER BY is appended, which is why the validation
            ' and the append sit after the loop.
            ValidateOrderByClause(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: string values are compared with LIKE, all other
    ''' values with =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: @LastName = "S%" and @IsActive = True give "[LastName] LIKE @LastName
                ' AND [IsActive] = @IsActive".
                If (TypeOf spParam.Value Is String) Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies LIKE filters and a validated sort, and returns the result as a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                   "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams
                If (Not (spParam.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhereClause.Count > 0) Then
                strSql &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If
            ' An invalid order clause throws here, after the WHERE text is built but before any
            ' command exists.
            ValidateOrderByClause(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function


    '*****************************************************************************************************************
    'Function Name      : GetDataSet
    'Purpose            : Returns a DataSet from the table "tbUsers"
    'Parameters         : Connection and Primary Key Value(s)
    'Returns            : DataSet
    'Date Created       : 3/5/2012 
    'Date Last Modified :    
    '                   :    
    '*****************************************************************************************************************
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidUserID As Guid) As clsDstbUsers

        ' Looks up a row by UserID and returns it as a DataSet; the SQL is constant, so no
        ' validation is needed.
        Try
            Dim strSelect As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], " & _
                                      "[PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                      "FROM [tbUsers] " & _
                                      "WHERE [UserID] = @UserID"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddWithValue("@UserID", guidUserID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDstbUsers
                    ' A Guid that matches nothing leaves the tbUsers table in the DataSet empty.
                    sdaAdapter.Fill(ds, "tbUsers")
                    Return ds
                End Using
            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            'This is expected behaviour, no error, so do not handle the exception,
            'All ASP.NET applications will throw this exception as a normal part of response
            'processing.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(("clsDbtbUsers.GetDataSet: Error retrieving data from table """ & "tbUsers" & """: " & ex.Message), ex)
        End Try

    End Function

    'Accepts only a list of column names, each optionally followed by ASC or DESC
    Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
        ' A term is either a bracketed name (any characters except ']') or a run of word
        ' characters. It may be followed by dotted parts, as in [tbUsers].[LastName], and then by
        ' whitespace and ASC or DESC. Because \w also covers digits, a bare number such as 2 also
        ' counts as a term.
        Const strTerm As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The Nothing check comes first because Regex.IsMatch rejects a null input with
        ' ArgumentNullException. The pattern is anchored at both ends and needs at least one term,
        ' so an empty string fails, and IgnoreCase lets "desc" pass. "LastName, FirstName DESC"
        ' passes, while "LastName + 1" fails because '+' matches no part of the pattern outside
        ' brackets.
        If (strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", RegexOptions.IgnoreCase)) Then
            ' Every call to this method sits inside a caller's Try, so callers receive this
            ' exception wrapped in the table-level ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
