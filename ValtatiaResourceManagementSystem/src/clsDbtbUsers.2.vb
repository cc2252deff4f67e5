'---------------------------------------------------------------------------------------
' File:			clsDbtbUsers.vb
' Description:	Data access methods for the tbUsers table.
'---------------------------------------------------------------------------------------


Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Data access methods for the tbUsers table.
''' </summary>
Partial Friend NotInheritable Class clsDbtbUsers


#Region " Update methods"

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus all other fields from the table.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal guidUserID As Guid, _
        ByVal intRoleID As Integer?, _
        ByVal strUsername As String, _
        ByVal strPassword As String, _
        ByVal strFirstName As String, _
        ByVal strLastName As String, _
        ByVal strPositionDescription As String, _
        ByVal blnIsActive As Boolean?, _
        ByVal dtCreatedDate As Date?, _
        ByVal dtModifiedDate As Date?)


        ' Every column in the SET list is overwritten, so a Nothing argument writes NULL
        ' instead of keeping the stored value. Use a parameter-array overload to change only
        ' some columns.
        Try
            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET [RoleID] = @RoleID, [Username] = @Username, [Password] = @Password, [FirstName] = @FirstName, [LastName] = @LastName, [PositionDescription] = @PositionDescription, [IsActive] = @IsActive, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate " _
                & "WHERE [UserID] = @UserID"

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                conDB.Open()

                ' If no row has this UserID, the update affects zero rows and no error is
                ' raised, since the row count from ExecuteNonQuery is not checked.
                Using cmdDB As New SqlCommand(strSQL, conDB)

                    '--- Set column and where parameters
                    cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    ' Nothing is mapped to DBNull.Value because a parameter whose Value is
                    ' Nothing counts as not supplied, not as NULL, and the command would fail.
                    If (Not intRoleID.HasValue) Then
                        cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    End If
                    If (strUsername Is Nothing) Then
                        cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                    End If
                    If (strPassword Is Nothing) Then
                        cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                    End If
                    If (strFirstName Is Nothing) Then
                        cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                    End If
                    If (strLastName Is Nothing) Then
                        cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                    End If
                    If (strPositionDescription Is Nothing) Then
                        cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                    End If
                    If (Not blnIsActive.HasValue) Then
                        cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If (Not dtCreatedDate.HasValue) Then
                        cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' SqlDbType.DateTime only holds dates from 1753 onward. An earlier
                        ' value such as Date.MinValue fails at execution and reaches the
                        ' caller as the wrapped ApplicationException.
                        cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If (Not dtModifiedDate.HasValue) Then
                        cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    '--- execute query
                    cmdDB.ExecuteNonQuery()

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus array of fields to be updated.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal guidUserID As Guid, _
        ByVal ParamArray aspParams() As SqlParameter)


        Dim lstSQL As New List(Of String)

        Try
            ' With an empty array the SET list is empty and the server rejects the statement,
            ' so at least one parameter is required. These same SqlParameter objects are added
            ' to the command below. A parameter already held by another command's collection
            ' cannot be added again, so pass fresh instances on each call.
            For Each spParam As SqlParameter In aspParams

                ' This check runs before any connection is opened. Because it sits inside the
                ' Try, its exception is rewrapped, giving a message like "clsDbtbUsers.Update:
                ' Error updating record in table "tbUsers": Parameter name missing leading
                ' '@'. Parameter: FirstName".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@FirstName" becomes "[FirstName] = @FirstName", so each parameter
                ' name must match a tbUsers column exactly. @UserID is bound separately as the
                ' key and should not be among aspParams.
                lstSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET " & String.Join(", ", lstSQL.ToArray()) _
                & " WHERE [UserID] = @UserID"

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                ' Opened before the command is built. The Using closes it even when
                ' ExecuteNonQuery throws.
                conDB.Open()

                Using cmdDB As New SqlCommand(strSQL, conDB)

                    '--- Fill in the key parameter
                    cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                    '--- Set column and where parameters
                    cmdDB.Parameters.AddRange(aspParams)

                    '--- execute query
                    cmdDB.ExecuteNonQuery()

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus all other fields from the table.
    '               Requires an existing connection object instead of creating a new one.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal guidUserID As Guid, _
        ByVal intRoleID As Integer?, _
        ByVal strUsername As String, _
        ByVal strPassword As String, _
        ByVal strFirstName As String, _
        ByVal strLastName As String, _
        ByVal strPositionDescription As String, _
        ByVal blnIsActive As Boolean?, _
        ByVal dtCreatedDate As Date?, _
        ByVal dtModifiedDate As Date?)


        ' The caller owns scConnection: it must already be open, and this method never opens,
        ' closes or disposes it. If a local transaction is pending on that connection,
        ' SqlClient refuses a command that does not carry it, so use the transaction overload
        ' instead.
        Try
            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET [RoleID] = @RoleID, [Username] = @Username, [Password] = @Password, [FirstName] = @FirstName, [LastName] = @LastName, [PositionDescription] = @PositionDescription, [IsActive] = @IsActive, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate " _
                & "WHERE [UserID] = @UserID"

            '--- Set up command object
            Using cmdDB As New SqlCommand(strSQL, scConnection)

                '--- Set column and where parameters
                cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                ' As in the overload that opens its own connection, Nothing becomes
                ' DBNull.Value so that the column is set to NULL.
                If (Not intRoleID.HasValue) Then
                    cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                End If
                If (strUsername Is Nothing) Then
                    cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                End If
                If (strPassword Is Nothing) Then
                    cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                End If
                If (strFirstName Is Nothing) Then
                    cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                End If
                If (strLastName Is Nothing) Then
                    cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                End If
                If (strPositionDescription Is Nothing) Then
                    cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                End If
                If (Not blnIsActive.HasValue) Then
                    cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If (Not dtCreatedDate.HasValue) Then
                    cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If (Not dtModifiedDate.HasValue) Then
                    cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                '--- execute query
                cmdDB.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged for the same reason as above. Every other exception is
            ' wrapped with the original kept as InnerException.
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus array of fields to be updated.
    '               Requires an existing connection object instead of creating a new one.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal guidUserID As Guid, _
        ByVal ParamArray aspParams() As SqlParameter)


        Dim lstSQL As New List(Of String)

        ' The same rules apply as in the other parameter-array overloads. Names need a leading
        ' '@' and must match column names, and at least one parameter is required.
        ' scConnection must already be open and is left open.
        Try
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@IsActive" becomes "[IsActive] = @IsActive". The key is bound
                ' separately below.
                lstSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET " & String.Join(", ", lstSQL.ToArray()) _
                & " WHERE [UserID] = @UserID"

            '--- Set up command object
            Using cmdDB As New SqlCommand(strSQL, scConnection)

                '--- Fill in the key parameter
                cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                '--- Set column and where parameters
                cmdDB.Parameters.AddRange(aspParams)

                '--- execute query
                cmdDB.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus all other fields from the table.
    '               Requires an existing database transaction object.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidUserID As Guid, _
        ByVal intRoleID As Integer?, _
        ByVal strUsername As String, _
        ByVal strPassword As String, _
        ByVal strFirstName As String, _
        ByVal strLastName As String, _
        ByVal strPositionDescription As String, _
        ByVal blnIsActive As Boolean?, _
        ByVal dtCreatedDate As Date?, _
        ByVal dtModifiedDate As Date?)


        ' stTransaction must belong to scConnection. The update joins that transaction and is
        ' not committed here. If it fails, rolling back is left to the caller, who receives
        ' the wrapped exception.
        Try
            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET [RoleID] = @RoleID, [Username] = @Username, [Password] = @Password, [FirstName] = @FirstName, [LastName] = @LastName, [PositionDescription] = @PositionDescription, [IsActive] = @IsActive, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate " _
                & "WHERE [UserID] = @UserID"

            '--- Set up command object
            Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)

                '--- Set column and where parameters
                cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                ' Nothing is again mapped to DBNull.Value, and every column is overwritten
                ' inside the transaction.
                If (Not intRoleID.HasValue) Then
                    cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                End If
                If (strUsername Is Nothing) Then
                    cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                End If
                If (strPassword Is Nothing) Then
                    cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                End If
                If (strFirstName Is Nothing) Then
                    cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                End If
                If (strLastName Is Nothing) Then
                    cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                End If
                If (strPositionDescription Is Nothing) Then
                    cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                End If
                If (Not blnIsActive.HasValue) Then
                    cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If (Not dtCreatedDate.HasValue) Then
                    cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If (Not dtModifiedDate.HasValue) Then
                    cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                '--- execute query
                cmdDB.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

    '---------------------------------------------------------------------------------------
    ' Method:		Update
    ' Type:			Sub
    ' Description:	Updates a record in the table using the specified settings.
    ' Parameters:   Key field plus array of fields to be updated.
    '               Requires an existing database transaction object.
    ' Returns:		None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidUserID As Guid, _
        ByVal ParamArray aspParams() As SqlParameter)


        Dim lstSQL As New List(Of String)

        ' The column list is built as in the other parameter-array overloads. The command runs
        ' inside stTransaction, so the change is visible to other connections only after the
        ' caller commits.
        Try
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@Password" becomes "[Password] = @Password". The key is bound
                ' separately below.
                lstSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            '--- Build SQL command statement
            Dim strSQL As String _
                = "UPDATE [tbUsers] " _
                & "SET " & String.Join(", ", lstSQL.ToArray()) _
                & " WHERE [UserID] = @UserID"

            '--- Set up command object
            Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)

                '--- Fill in the key parameter
                cmdDB.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID

                '--- Set column and where parameters
                cmdDB.Parameters.AddRange(aspParams)

                '--- execute query
                cmdDB.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '--- report clean ex.message
            Throw (New System.ApplicationException("clsDbtbUsers.Update: Error updating record in table ""tbUsers"": " & ex.Message, ex))
        End Try


    End Sub

#End Region


#Region " Convenience methods"

    '---------------------------------------------------------------------------------------
    ' Method:		GetDataRow
    ' Type:			DataRow
    ' Description:	Returns a DataRow containing data from the first record in the database
    '               table.  Returns Nothing if no records returned by the database query.
    ' Parameters:   None.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow() As clsDrtbUsers


        '--- initialize the default value for the return datarow object
        Dim drtbUsers As clsDrtbUsers = Nothing


        ' There is no WHERE or ORDER BY. Fill loads every row, and the row returned is
        ' whichever the server sent first, not a defined one.
        Try
            '--- Build SQL command statement
            Dim strSQL As String _
                = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " _
                & "FROM [tbUsers]"

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                conDB.Open()

                Using cmdDB As New SqlCommand(strSQL, conDB)

                    '--- Set up the adapter object to fill the data table
                    '    with the query's returned data
                    Using sdaDB As New SqlDataAdapter(cmdDB)

                        Using dttbUsers As New clsDttbUsers

                            ' Fill on a connection that is already open leaves it open. The
                            ' Close below and the Using release it.
                            sdaDB.Fill(dttbUsers)

                            '--- If any records, set up the first one as the return datarow object
                            If dttbUsers.Rows.Count > 0 Then
                                ' Only the first row is kept, and Nothing is returned when the
                                ' table is empty.
                                drtbUsers = dttbUsers.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New System.ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & ex.Message, ex))
        End Try


        '--- return value
        Return drtbUsers


    End Function

    '---------------------------------------------------------------------------------------
    ' Method:		GetDataRow
    ' Type:			DataRow
    ' Description:	Returns a DataRow containing data from the first record in the database
    '               table.  Returns Nothing if no records returned by the database query.
    '               Sets filter criteria based on passed-in parameters.
    ' Parameters:   Array containing column name and value fields.  Column names should 
    '               be passed to the parameter with a prefixing '@' and are assumed to 
    '               be an implied equality comparison.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbUsers


        '--- initialize the default value for the return datarow object
        Dim drtbUsers As clsDrtbUsers = Nothing


        ' Each parameter adds one equality test, joined with AND. With no parameters there is
        ' no WHERE clause, so this behaves like the parameterless overload.
        Try
            '--- initialize list of type String to hold the comparisons to be appended to the WHERE clause
            Dim lstSQL As New List(Of String)

            '--- Build SQL command statement
            Dim strSQL As String _
                = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " _
                & "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: parameters "@Username" and "@IsActive" produce "WHERE [Username] =
                ' @Username AND [IsActive] = @IsActive". A parameter with DBNull.Value gives
                ' "= NULL", which matches no row under ANSI NULL comparison.
                lstSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            '--- If list has values, add them to the SQL statement.
            If lstSQL.Count > 0 Then
                ' Join is the Visual Basic string function, giving the same result as
                ' String.Join in the Update overloads.
                strSQL &= " WHERE " & Join(lstSQL.ToArray(), " AND ")
            End If

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                conDB.Open()

                Using cmdDB As New SqlCommand(strSQL, conDB)


                    '--- Add parameters to the where clause, based on previously set
                    '    string list and array of parameters
                    cmdDB.Parameters.AddRange(aspParams)


                    '--- Set up the adapter object to fill the data table
                    '    with the query's returned data
                    Using sdaDB As New SqlDataAdapter(cmdDB)

                        Using dttbUsers As New clsDttbUsers

                            sdaDB.Fill(dttbUsers)

                            '--- If any records, set up the first one as the return datarow object
                            If dttbUsers.Rows.Count > 0 Then
                                ' Without ORDER BY, when several rows match the filter, which
                                ' one comes first is not defined.
                                drtbUsers = dttbUsers.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New System.ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & ex.Message, ex))
        End Try


        '--- return value
        Return drtbUsers


    End Function

    '---------------------------------------------------------------------------------------
    ' Method:		GetDataRowLike
    ' Type:			DataRow
    ' Description:	Returns a DataRow containing data from the first record in the database
    '               table.  Returns Nothing if no records returned by the database query.
    '               Sets filter criteria based on passed-in parameters.
    ' Parameters:   Array containing column name and value fields.  Column names should 
    '               be passed to the parameter with a prefixing '@'.  String values are
    '               compared with LIKE, all other values with equality.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbUsers


        '--- initialize the default value for the return datarow object
        Dim drtbUsers As clsDrtbUsers = Nothing


        Try
            '--- initialize list of type String to hold the comparisons to be appended to the WHERE clause
            Dim lstSQL As New List(Of String)

            '--- Build SQL command statement
            Dim strSQL As String _
                = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " _
                & "FROM [tbUsers]"

            For Each spParam As SqlParameter In aspParams

                ' Checked before any connection is opened. The exception is rewrapped by the
                ' general handler with the GetDataRow prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice is made from Value when this string is built, so Value must be
                ' set before the call. Strings use LIKE, so the caller supplies any % or _
                ' wildcards, and a string with neither matches much as equality would.
                ' Example: @LastName with value "Sm%" gives "[LastName] LIKE @LastName".
                If TypeOf (spParam.Value) Is String Then
                    lstSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, use "=". A NULL compared this
                    ' way matches no row under ANSI NULL comparison.
                    lstSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            '--- If list has values, add them to the SQL statement.
            If lstSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstSQL.ToArray(), " AND ")
            End If

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                conDB.Open()

                Using cmdDB As New SqlCommand(strSQL, conDB)


                    '--- Add parameters to the where clause, based on previously set
                    '    string list and array of parameters
                    cmdDB.Parameters.AddRange(aspParams)


                    '--- Set up the adapter object to fill the data table
                    '    with the query's returned data
                    Using sdaDB As New SqlDataAdapter(cmdDB)

                        Using dttbUsers As New clsDttbUsers

                            sdaDB.Fill(dttbUsers)

                            '--- If any records, set up the first one as the return datarow object
                            If dttbUsers.Rows.Count > 0 Then
                                drtbUsers = dttbUsers.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New System.ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & ex.Message, ex))
        End Try


        '--- return value
        Return drtbUsers


    End Function

    '---------------------------------------------------------------------------------------
    ' Method:		GetDataRow
    ' Type:			DataRow
    ' Description:	Returns a DataRow containing data from the specified record the database
    '               table.  Returns Nothing if no records returned by the database query.
    '               Sets filter criteria based on passed-in parameters.
    ' Parameters:   The unique identifier of the record to find.
    '---------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow(ByVal guidUserID As Guid) As clsDrtbUsers


        '--- initialize the default value for the return datarow object
        Dim drtbUsers As clsDrtbUsers = Nothing


        Try
            '--- Build SQL command statement
            Dim strSQL As String _
                = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " _
                & "FROM [tbUsers] WHERE [UserID] = @UserID"

            '--- Set up database connection and command objects
            Using conDB As New SqlConnection(g_strConnectionString)

                conDB.Open()

                Using cmdDB As New SqlCommand(strSQL, conDB)

                    ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument.
                    cmdDB.Parameters.AddWithValue("@UserID", guidUserID)

                    '--- Set up the adapter object to fill the data table
                    '    with the query's returned data
                    Using sdaDB As New SqlDataAdapter(cmdDB)

                        Using dttbUsers As New clsDttbUsers

                            sdaDB.Fill(dttbUsers)

                            '--- If any records, set up the first one as the return datarow object
                            If dttbUsers.Rows.Count > 0 Then
                                ' Nothing is returned when no row has this UserID.
                                drtbUsers = dttbUsers.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                conDB.Close()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New System.ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & ex.Message, ex))
        End Try


        '--- return value
        Return drtbUsers


    End Function

#End Region


End Class
