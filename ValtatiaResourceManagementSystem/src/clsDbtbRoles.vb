' Reads and writes rows of the [tbRoles] table, with columns RoleID, RoleName and RoleDescription,
' through parameterized ADO.NET commands. Each operation comes in up to three forms: one opens its
' own SqlConnection from g_strConnectionString, one runs on a connection the caller already
' opened, and one also enlists in the caller's SqlTransaction. Variable-column updates and lookups
' turn each SqlParameter's name, minus its leading '@', into a column name. Reads fill a
' clsDttbRoles table and hand back either the whole table or its first row cast to clsDrtbRoles.
' Every failure except ThreadAbortException is rethrown as an ApplicationException that carries
' the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbRoles

#Region " Insert Methods "

    ''' <summary>
    ''' Inserts record to database.
    ''' </summary>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Insert(
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Inserts one role row on a connection this method opens and disposes itself, so each call
        ' runs as its own statement outside any caller transaction. The caller supplies the RoleID
        ' value.
        Try

            Dim strSql As String

            ' The column list and the VALUES list are in the same order, and each @name matches a
            ' parameter added below.
            strSql = "INSERT INTO [tbRoles] " & _
              "([RoleID], [RoleName], [RoleDescription]) " & _
              "VALUES (@RoleID, @RoleName, @RoleDescription)"

            ' The Using block disposes the connection even when Open or ExecuteNonQuery throws, so
            ' an early exit leaves no connection open.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' open connection to database.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The type is set to Int explicitly, so SqlClient does not have to infer it
                    ' from the value.
                    scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    ' ADO.NET treats a parameter whose Value is Nothing as not supplied, so a
                    ' missing name is sent as DBNull and stored as SQL NULL.
                    If strRoleName Is Nothing Then
                        scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' No size is given, so SqlClient sizes the NVarChar parameter from the
                        ' length of the string.
                        scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                    End If
                    scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                    ' execute sql.
                    scCommand.ExecuteNonQuery()
                End Using

                ' close connection.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' ThreadAbortException is caught first and rethrown unchanged. Every other error,
            ' including a duplicate-key or constraint failure from the server, reaches this
            ' handler and is wrapped with the method and table name, and the original stays in
            ' InnerException.
            Throw New ApplicationException("clsDbtbRoles.Insert: " & _
                                           "Error inserting record to table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record to database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Insert(
      ByVal scConnection As SqlConnection, _
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Same insert, but on a connection the caller supplies. This method neither opens nor
        ' closes that connection, so the caller must open it first and owns its lifetime, which
        ' lets several calls share one connection.
        Try

            Dim strSql As String

            strSql = "INSERT INTO [tbRoles] " & _
              "([RoleID], [RoleName], [RoleDescription]) " & _
              "VALUES (@RoleID, @RoleName, @RoleDescription)"

            ' No transaction is attached. If the caller's connection has a pending local
            ' transaction, ExecuteNonQuery throws, and that case needs the transaction overload
            ' below.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                If strRoleName Is Nothing Then
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                End If
                scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' The wrapped message is identical for all three Insert overloads, so the stack trace,
            ' not the text, shows which overload failed.
            Throw New ApplicationException("clsDbtbRoles.Insert: " & _
                                           "Error inserting record to table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record to database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">a System.Data.SqlClient.SqlTransaction object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Insert(
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Same insert, but run inside the caller's transaction on that transaction's connection.
        ' Commit or rollback is left to the caller, so the row only persists if the caller
        ' commits.
        Try

            Dim strSql As String

            strSql = "INSERT INTO [tbRoles] " & _
              "([RoleID], [RoleName], [RoleDescription]) " & _
              "VALUES (@RoleID, @RoleName, @RoleDescription)"

            ' Passing the transaction to the command enlists the insert in it. SqlClient requires
            ' this whenever the connection has a pending local transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                If strRoleName Is Nothing Then
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                End If
                scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' This method does not roll back on failure; the caller's transaction stays as it was
            ' and the caller decides what to do.
            Throw New ApplicationException("clsDbtbRoles.Insert: " & _
                                           "Error inserting record to table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

#End Region


#Region " Update Methods "

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Update(
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Overwrites both text columns of the row whose RoleID matches, on a connection this
        ' method opens itself. The affected-row count from ExecuteNonQuery is discarded, so an
        ' unknown RoleID updates nothing and raises no error.
        Try

            Dim strSql As String

            ' Both columns are always assigned, so this overload cannot leave one of them
            ' unchanged; the ParamArray overload below does that.
            strSql = "UPDATE [tbRoles] SET " & _
              "[RoleName] = @RoleName, " & _
              "[RoleDescription] = @RoleDescription " & _
              "WHERE [RoleID] = @RoleID"

            Using scConnection As New SqlConnection(g_strConnectionString)

                ' open connection to database.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    If strRoleName Is Nothing Then
                        ' Here Nothing means "set RoleName to NULL", not "leave RoleName as it
                        ' is".
                        scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                    End If
                    scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                    ' execute sql.
                    scCommand.ExecuteNonQuery()
                End Using

                ' close connection.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' The caller receives an ApplicationException whose message begins with the method and
            ' table name, followed by the original message.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    Friend Shared Sub Update(ByVal intRoleID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Collects one "[Column] = @Column" fragment per caller-supplied parameter for the SET
        ' clause.
        Dim alColumns As New Generic.List(Of String)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            ' Each parameter's name doubles as the column name, so the name without its '@' must
            ' match a column of tbRoles exactly.
            For Each spParam In aspParams

                ' Check to make sure parameter name starts with an at symbol.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the caller sees it wrapped again by the
                    ' general handler as "clsDbtbRoles.Update: Error updating record in table
                    ' "tbRoles": Parameter name missing leading '@'. ...".
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' TrimStart removes only leading '@' characters, so for example "@RoleName"
                ' becomes the fragment "[RoleName] = @RoleName".
                alColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & _
                  "] = " & spParam.ParameterName)
            Next

            ' With parameters @RoleName and @RoleDescription the statement reads "UPDATE [tbRoles]
            ' SET [RoleName] = @RoleName, [RoleDescription] = @RoleDescription WHERE [RoleID] =
            ' @RoleID". With no parameters the SET list is empty, and the server rejects the
            ' statement; that error is wrapped below.
            strSql = "UPDATE [tbRoles] SET " _
              & String.Join(", ", alColumns.ToArray) _
              & " WHERE [RoleID] = @RoleID"

            ' A new connection is opened for this single statement, as in the fixed-column
            ' overload.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    ' The caller's SqlParameter objects are added as they are, so their type, size
                    ' and value, including DBNull for NULL, come from the caller.
                    scCommand.Parameters.AddRange(aspParams)

                    ' execute sql.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' Errors in building the statement and errors from the server end up in the same
            ' wrapped exception.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Update(
      ByVal scConnection As SqlConnection, _
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Fixed-column update on the caller's already open connection. The connection is left open
        ' afterwards for the caller to reuse or close.
        Try

            Dim strSql As String

            strSql = "UPDATE [tbRoles] SET " & _
              "[RoleName] = @RoleName, " & _
              "[RoleDescription] = @RoleDescription " & _
              "WHERE [RoleID] = @RoleID"

            ' No transaction is attached, so this overload cannot be used on a connection that has
            ' a pending local transaction.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                If strRoleName Is Nothing Then
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                End If
                scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' Wrapped the same way as the other Update overloads.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal intRoleID As Integer, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Variable-column update on the caller's open connection. It builds the SET list from the
        ' parameter names exactly as the self-connecting ParamArray overload does.
        Dim alColumns As New Generic.List(Of String)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' Check to make sure parameter name starts with an at symbol.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                alColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & _
                  "] = " & spParam.ParameterName)
            Next

            ' For example, the single parameter @RoleDescription gives "UPDATE [tbRoles] SET
            ' [RoleDescription] = @RoleDescription WHERE [RoleID] = @RoleID".
            strSql = "UPDATE [tbRoles] SET " _
              & String.Join(", ", alColumns.ToArray) _
              & " WHERE [RoleID] = @RoleID"

            ' The command uses the caller's connection and is disposed here, but the connection
            ' itself stays open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                scCommand.Parameters.AddRange(aspParams)

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' A missing '@' on any parameter also arrives here and is wrapped a second time.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">a System.Data.SqlClient.SqlTransaction object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <param name="strRoleName">a System.String value.</param>
    ''' <param name="strRoleDescription">a System.String value.</param>
    Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intRoleID As Integer, _
      ByVal strRoleName As String, _
      ByVal strRoleDescription As String)

        ' Fixed-column update enlisted in the caller's transaction, so the change becomes
        ' permanent only when the caller commits.
        Try

            Dim strSql As String

            strSql = "UPDATE [tbRoles] SET " & _
              "[RoleName] = @RoleName, " & _
              "[RoleDescription] = @RoleDescription " & _
              "WHERE [RoleID] = @RoleID"

            ' The transaction must belong to scConnection; SqlClient rejects a command whose
            ' transaction is tied to a different connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                If strRoleName Is Nothing Then
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RoleName", SqlDbType.NVarChar).Value = strRoleName
                End If
                scCommand.Parameters.Add("@RoleDescription", SqlDbType.NVarChar).Value = strRoleDescription

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' No rollback happens here; the caller's transaction is left for the caller to commit
            ' or roll back.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in database.
    ''' </summary>
    ''' <param name="scConnection">an open System.Data.SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">a System.Data.SqlClient.SqlTransaction object.</param>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal intRoleID As Integer, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' Variable-column update inside the caller's transaction. This combines the name-to-column
        ' rule of the ParamArray overloads with the enlistment of the transaction overloads.
        Dim alColumns As New Generic.List(Of String)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' Check to make sure parameter name starts with an at symbol.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                alColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & _
                  "] = " & spParam.ParameterName)
            Next

            ' The WHERE clause always targets @RoleID, which this method adds itself just below.
            strSql = "UPDATE [tbRoles] SET " _
              & String.Join(", ", alColumns.ToArray) _
              & " WHERE [RoleID] = @RoleID"

            ' Enlisting the command lets several updates and inserts on the same transaction
            ' commit or roll back together.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                scCommand.Parameters.AddRange(aspParams)

                ' execute sql.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' Same wrapped message as every Update overload.
            Throw New ApplicationException("clsDbtbRoles.Update: " & _
                                           "Error updating record in table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

    End Sub

#End Region


#Region " Get Data Row Methods "

    ''' <summary>
    ''' Retrieves a matching record from the database.
    ''' </summary>
    ''' <returns>A Roles object, populated with the retrieved data. If no match is found, returns Nothing.</returns>
    Friend Overloads Shared Function GetDataRow() As clsDrtbRoles

        ' Reads the whole table and returns its first row, or Nothing when the table is empty. The
        ' query has no WHERE and no ORDER BY, so the server decides which row comes first.
        Dim drtbRoles As clsDrtbRoles = Nothing

        Try

            Dim strSql As String

            ' The column list matches the three columns the typed table is filled with.
            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The adapter runs the command and fills the table. Fill opens and closes the
                    ' connection only when it is not already open; here it is already open.
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' The cast below succeeds only if this table's rows are clsDrtbRoles
                        ' instances; otherwise CType throws InvalidCastException, which is wrapped
                        ' below.
                        Using dttbRoles As New clsDbtbRoles.clsDttbRoles
                            sdaDataAdapter.Fill(dttbRoles)
                            ' With zero rows, drtbRoles keeps its initial Nothing.
                            If dttbRoles.Rows.Count > 0 Then
                                drtbRoles = CType(dttbRoles.Rows(0), clsDrtbRoles)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        ' The returned row may be Nothing, so callers must check it before reading columns.
        Return drtbRoles

    End Function

    ''' <summary>
    ''' Retrieves a matching record from the database.
    ''' </summary>
    ''' <returns>A Roles object, populated with the retrieved data. If no match is found, returns Nothing.</returns>
    Friend Overloads Shared Function GetDataRow( _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrtbRoles

        ' Returns the first row whose columns equal every supplied parameter. Each parameter's
        ' name without the '@' is used as the column name.
        Dim drtbRoles As clsDrtbRoles = Nothing

        Try

            Dim alColumns As New Generic.List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles]"

            For Each spParam In aspParams

                ' Check to make sure parameter name starts with an at symbol.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so "@RoleName" gives "[RoleName] =
                ' @RoleName".
                alColumns.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)

            Next

            ' Conditions are joined with AND. For example, @RoleName and @RoleDescription give
            ' "WHERE [RoleName] = @RoleName AND [RoleDescription] = @RoleDescription". With no
            ' parameters there is no WHERE, and the result matches the parameterless overload.
            If alColumns.Count > 0 Then
                strSql += " WHERE " & Join(alColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The same parameter objects supply the values for the conditions built above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dttbRoles As New clsDbtbRoles.clsDttbRoles
                            sdaDataAdapter.Fill(dttbRoles)
                            If dttbRoles.Rows.Count > 0 Then
                                ' Only the first match is returned, even when several rows satisfy
                                ' the conditions.
                                drtbRoles = CType(dttbRoles.Rows(0), clsDrtbRoles)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        Return drtbRoles

    End Function

    ''' <summary>
    ''' Retrieves a collection of records from the database. This method might be useful to determine
    ''' the rethrieve only those records whose text components are LIKE specified values.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike( _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrtbRoles

        ' Like the ParamArray GetDataRow, but a String value is compared with LIKE, so the
        ' caller's value can carry SQL wildcards. Other values are compared with equality.
        Dim drtbRoles As clsDrtbRoles = Nothing

        Try

            Dim alColumns As New Generic.List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles]"

            For Each spParam In aspParams

                ' Check to make sure parameter name starts with an at symbol.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value. For example, @RoleName = "Adm%"
                ' gives "[RoleName] LIKE @RoleName", while an Integer @RoleID, DBNull or Nothing
                ' gives "=".
                If TypeOf spParam.Value Is String Then
                    alColumns.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    alColumns.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] = " & spParam.ParameterName)
                End If
            Next

            If alColumns.Count > 0 Then
                strSql += " WHERE " & Join(alColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The parameter values are sent unchanged; this method adds no wildcards, so a
                    ' string without % or _ matches exactly, as with equality.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dttbRoles As New clsDbtbRoles.clsDttbRoles
                            sdaDataAdapter.Fill(dttbRoles)
                            If dttbRoles.Rows.Count > 0 Then
                                drtbRoles = CType(dttbRoles.Rows(0), clsDrtbRoles)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        Return drtbRoles

    End Function

    ''' <summary>
    ''' Retrieves a matching record from the database.
    ''' </summary>
    ''' <param name="intRoleID">a System.Int32 value.</param>
    ''' <returns>A Roles object, populated with the retrieved data. If no match is found, returns Nothing.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal intRoleID As Integer) As clsDrtbRoles

        ' Looks up the single role with the given RoleID and returns Nothing when no row has it.
        Dim drtbRoles As clsDrtbRoles = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles] " & _
                     "WHERE [RoleID] = @RoleID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' AddWithValue infers the parameter type from the value; an Integer gives
                    ' SqlDbType.Int.
                    scCommand.Parameters.AddWithValue("@RoleID", intRoleID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dttbRoles As New clsDbtbRoles.clsDttbRoles
                            sdaDataAdapter.Fill(dttbRoles)
                            ' Only the first filled row is taken.
                            If dttbRoles.Rows.Count > 0 Then
                                drtbRoles = CType(dttbRoles.Rows(0), clsDrtbRoles)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        Return drtbRoles

    End Function

    ''' <summary>
    ''' Retrieves all records from the database. This method is not recommended
    ''' as it retrieves the entire table and might have an adverse impact on database and
    ''' application performance.
    ''' </summary>
    ''' <returns>A DataTable object, populated with the data rows retrieved from the database.
    ''' If no matching records are found, returns an empty DataTable.</returns>
    Friend Overloads Shared Function GetDataTable() As clsDttbRoles

        ' Returns every row of the table in a new clsDttbRoles, which is empty but not Nothing
        ' when the table holds no rows.
        Dim dttbRoles As clsDttbRoles
        Try

            Dim strSql As String

            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' The table is created outside any Using because it is handed to the
                        ' caller; disposing it is the caller's concern.
                        dttbRoles = New clsDbtbRoles.clsDttbRoles
                        sdaDataAdapter.Fill(dttbRoles)
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        ' Reached only when Fill succeeded, since every failure path above throws.
        Return dttbRoles

    End Function

    ''' <summary>
    ''' Retrieves all records from the database, based on sort order.
    ''' This method is not recommended as it retrieves the entire table and 
    ''' might have an adverse impact on database and application performance.
    ''' </summary>
    ''' <param name="strOrderBy">Database table field(s) by which to sort.</param>
    ''' <returns>A DataTable object, populated with the data rows retrieved from the database.
    ''' If no matching records are found, returns an empty DataTable.</returns>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbRoles

        ' Returns every row sorted by a caller-given ORDER BY list, after checking that list
        ' against a column-name pattern.
        Dim dttbRoles As clsDttbRoles
        Try

            ' The pattern accepts names in optional brackets, each optionally followed by ASC or
            ' DESC in any letter case and separated by commas. "RoleName DESC, [RoleID] asc"
            ' passes; "RoleName + 1" or an empty string fails. A Nothing value makes Regex.IsMatch
            ' throw ArgumentNullException, which is wrapped below.
            Dim strSql As String

            ' Only column names with an optional sort direction may be used.
            If Not Regex.IsMatch(strOrderBy, _
              "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
              RegexOptions.IgnoreCase) Then
                ' This throw is inside the Try, so the caller receives it wrapped again by the
                ' general handler below.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The sort list is concatenated into the SQL because column names in ORDER BY cannot
            ' be passed as parameters; the check above is what restricts its content. A
            ' well-formed name that is not a column passes the check and fails on the server.
            strSql = "SELECT [RoleID], [RoleName], [RoleDescription] " & _
                     "FROM [tbRoles] " & _
                     "ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' As in GetDataTable, the new table is returned to the caller rather than
                        ' disposed here.
                        dttbRoles = New clsDbtbRoles.clsDttbRoles
                        sdaDataAdapter.Fill(dttbRoles)
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Do nothing

            Throw

        Catch Ex As Exception

            ' The message names GetDataTable, so failures of the sorted and unsorted reads share
            ' one text.
            Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                                           "Error retrieving data from table ""tbRoles"": " & _
                                           Ex.Message, Ex)

        End Try

        ' The rows arrive in the order the server returned for the ORDER BY clause.
        Return dttbRoles

    End Function

#End Region

End Class
