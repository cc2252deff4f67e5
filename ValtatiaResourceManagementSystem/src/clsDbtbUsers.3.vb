' Reads the tbUsers table through ADO.NET and returns either a clsDttbUsers table or a
' clsDstbUsers data set filled with the same ten columns. Each method builds one SELECT string,
' opens its own connection from mdlDeclaration.g_strConnectionString, fills the result through a
' SqlDataAdapter and closes the connection before returning, so no connection or state is shared
' between calls. The variants differ only in how the statement ends: no filter, caller-supplied
' ORDER BY text, a match on UserID, or a WHERE clause built from the names of SqlParameter
' objects, where the Like variants compare string values with LIKE. Every error other than a
' thread abort reaches the caller as an ApplicationException that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbUsers
#Region "'GenerateDAL' Members"
    ''' <summary>
    ''' Returns every row of tbUsers in a new clsDttbUsers, in whatever order the server produces;
    ''' an empty table gives an empty result, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDttbUsers
        ' Assigned only inside the innermost Using, so reaching the Return means Fill ran on this
        ' instance.
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            ' A new connection is opened for each call; the Using blocks dispose the connection,
            ' command and adapter even when Fill throws.
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                ' Closes before the Using ends; disposal also closes it, so exception paths still
                ' release the connection.
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' The abort is rethrown as it is rather than wrapped, so callers and the runtime still
            ' see a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Keeps the original exception as InnerException and puts its message after the table
            ' name, so the server error text stays visible.
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' strOrderBy is appended verbatim after ORDER BY, so the caller passes the SQL sort list
    ''' itself, for example "[LastName], [FirstName] DESC"; an empty string leaves a bare ORDER BY,
    ''' which the server rejects and which comes back wrapped in an ApplicationException.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                ' The parameter name is both the SQL placeholder and, without its @, the column
                ' name, so a name without @ cannot serve as a placeholder.
                If Not spmThis.ParameterName.StartsWith("@") Then
                    ' This exception is thrown inside the Try, so the Catch below wraps it in a
                    ' second ApplicationException before the caller sees it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                ' Trim removes @ from both ends, so "@Username" becomes the column "[Username]"
                ' while the placeholder stays "@Username".
                lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
            Next
            ' Join puts " AND " between the conditions, so every parameter must match for a row to
            ' be returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The caller's SqlParameter objects are attached directly; ADO.NET refuses a
                    ' parameter that already belongs to another command's collection, so each call
                    ' needs fresh parameter instances.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' Same filter as the ParamArray GetDataTable, followed by the caller's sort text; with no
    ''' parameters it sorts the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                If Not spmThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
            ' that clause order.
            strSQL &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                If Not spmThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on DbType, so Nothing, DBNull
                ' and non-string values all fall to the "=" branch.
                If TypeOf spmThis.Value Is String Then
                    lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] LIKE " & spmThis.ParameterName)
                Else
                    lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' Combines the LIKE and equality filter of GetDataTableLike with the caller's ORDER BY text,
    ''' appended after the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                If Not spmThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                If TypeOf spmThis.Value Is String Then
                    lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] LIKE " & spmThis.ParameterName)
                Else
                    lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' With no parameters the statement becomes "SELECT ... FROM [tbUsers] ORDER BY " plus
            ' the sort text.
            strSQL &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' As in the other filtered variants, the parameter objects move into this
                    ' command's collection, so they cannot be reused in a later call.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' Returns the rows whose UserID equals the given Guid; an unknown Guid gives an empty table,
    ''' not an error.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal guidUserID As Guid) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID"
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' AddWithValue infers the SQL type from the Guid, so the comparison is made
                    ' against a uniqueidentifier value.
                    cmd.Parameters.AddWithValue("@UserID", guidUserID)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' Same UserID filter as GetDataTable(Guid), with the caller's sort text appended after the
    ''' fixed WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidUserID As Guid) As clsDttbUsers
        Dim dttbDbtb As clsDttbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@UserID", guidUserID)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dttbDbtb = New clsDttbUsers
                        'load data
                        adp.Fill(dttbDbtb)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dttbDbtb
    End Function

    ''' <summary>
    ''' Returns all rows in a new clsDstbUsers. Fill is given the name "tbUsers", so the rows go
    ''' into the data set table of that name, and the adapter creates that table if the data set has
    ''' none by that name.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDstbUsers
        Dim dtstDbtb As clsDstbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dtstDbtb = New clsDstbUsers
                        'load data
                        adp.Fill(dtstDbtb, "tbUsers")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Same wrapping as the table methods, with GetDataSet named in the message.
            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dtstDbtb
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableSort; strOrderBy is again inserted as raw SQL.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbUsers
        Dim dtstDbtb As clsDstbUsers
        Try
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dtstDbtb = New clsDstbUsers
                        'load data
                        adp.Fill(dtstDbtb, "tbUsers")
                    End Using
                End Using
                ' The adapter has already finished reading, so closing here does not affect the
                ' filled data set.
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dtstDbtb
    End Function

    ''' <summary>
    ''' Data set counterpart of the ParamArray GetDataTable: each parameter adds an equality
    ''' condition named after it, and an empty array returns all rows.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers
        Dim dtstDbtb As clsDstbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                If Not spmThis.ParameterName.StartsWith("@") Then
                    ' Caught and wrapped again by the Catch below, so the missing-@ message
                    ' appears as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                ' Column names come from the parameter names. For example, "@LastName" gives
                ' "[LastName] = @LastName".
                lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' Parameters are added after the SQL text is built; their names must match the
                    ' placeholders written into the WHERE clause.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dtstDbtb = New clsDstbUsers
                        'load data
                        adp.Fill(dtstDbtb, "tbUsers")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        Return dtstDbtb
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableSort with parameters: equality WHERE clause first, then
    ''' the caller's ORDER BY text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbUsers
        Dim dtstDbtb As clsDstbUsers
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"
            For Each spmThis As SqlParameter In aspParams
                If Not spmThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
                End If
                lstWhere.Add("[" & spmThis.ParameterName.Trim(CChar("@")) & "] = " & spmThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Placed after the WHERE clause, which SQL requires. With no parameters the sort
            ' applies to the whole table.
            strSQL &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The caller's parameter objects become owned by this command, so each call
                    ' needs new instances.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        'objects
                        dtstDbtb = New clsDstbUsers
                        'load data
                        adp.Fill(dtstDbtb, "tbUsers")
                    End Using
                End Using
                ' Closed before the Using ends; disposal would close it anyway if an exception
                ' left the block early.
                cnn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' Rethrown unwrapped so a thread abort is not reported as a data error.
            Throw

        Catch ex As Exception
            ' Wraps any other failure, including the missing-@ error thrown above, with the table
            ' name and the original message.
            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & ex.Message, ex)

        End Try
        ' Only reached after a successful Fill, so the data set returned is always a new, filled
        ' instance.
        Return dtstDbtb
    End Function
#End Region
End Class
