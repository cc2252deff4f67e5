' Writes one new row into the tbUsers table through six Insert overloads. All six share the same
' ten-column parameterized INSERT statement and the same rule that a missing argument is sent as
' DBNull. The overloads differ on two axes. The first is whether the UserID is generated here with
' Guid.NewGuid and returned, or supplied by the caller. The second is whether the method opens and
' closes its own connection from g_strConnectionString, uses a caller's open connection, or uses a
' caller's connection together with a SqlTransaction. Every overload rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original error
' as InnerException.
Partial Friend NotInheritable Class clsDbtbUsers
#Region " Insert Data "
    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    ''' <returns>
    '''     Newly created UserID.
    ''' </returns>
    '''--------------------------------------------------------------------
    Friend Shared Function Insert(ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?) As Guid

        ' Holds the key generated before the insert runs, so the caller learns the new UserID
        ' without a second query to read it back.
        Dim guidRetVal As Guid
        Dim strSQL As String

        ' The Try covers connecting, binding and executing, so SQL errors, connection errors and
        ' parameter conversion errors all reach the same wrapping Catch below.
        Try
            ' The column list and the VALUES list are matched by position, while each @ name is
            ' bound by name to a parameter added below; adding a column means extending both lists
            ' and adding a matching parameter, or SQL Server rejects the statement.
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' The key is created on the client before execution; if ExecuteNonQuery throws, this
            ' value is lost with the exception and never returned.
            guidRetVal = System.Guid.NewGuid()

            ' This overload owns its connection: it is built from g_strConnectionString and
            ' disposed by the Using even when the insert throws.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                With scConnection
                    ' The connection must be open before ExecuteNonQuery, which throws
                    ' InvalidOperationException on a closed connection.
                    .Open()
                    Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                        With scCommand
                            ' UserID is the one parameter that is never NULL, because a Guid
                            ' argument always holds a value.
                            .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidRetVal
                            ' A Nullable without a value is sent as DBNull.Value rather than
                            ' Nothing, because SqlClient treats a parameter whose Value is Nothing
                            ' as not supplied and the statement would fail for the missing
                            ' @RoleID.
                            If Not intRoleID.HasValue Then
                                .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                            Else
                                ' With a value, for example intRoleID = 3, the Nullable is boxed
                                ' to the Integer 3 and stored as int 3.
                                .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                            End If
                            ' Strings are tested with Is Nothing, so only Nothing becomes NULL;
                            ' any other string, including a zero-length one, is stored as given.
                            If strUsername Is Nothing Then
                                ' NVarChar parameters are added without a size, so SqlClient sizes
                                ' each one from its value; a value longer than the column makes
                                ' SQL Server raise a truncation error, which ends in the wrapping
                                ' Catch.
                                .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                            End If
                            If strPassword Is Nothing Then
                                .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                            End If
                            If strFirstName Is Nothing Then
                                .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                            End If
                            If strLastName Is Nothing Then
                                .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                            End If
                            If strPositionDescription Is Nothing Then
                                .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                            End If
                            ' IsActive maps to a Bit: True becomes 1, False becomes 0, and no
                            ' value becomes NULL, so the column can hold three states.
                            If Not blnIsActive.HasValue Then
                                .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                            Else
                                .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                            End If
                            ' SqlDbType.DateTime covers a narrower range than .NET DateTime and
                            ' rounds times to about 3 ms, so a value such as DateTime.MinValue
                            ' fails at execution and surfaces as the wrapped ApplicationException.
                            If Not dtCreatedDate.HasValue Then
                                .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                            Else
                                .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                            End If
                            ' ModifiedDate is taken as passed rather than stamped here, so a new
                            ' row carries whatever the caller supplies, or NULL when
                            ' dtModifiedDate has no value.
                            If Not dtModifiedDate.HasValue Then
                                .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                            Else
                                .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                            End If

                            ' The affected-row count is ignored; success is judged only by the
                            ' absence of an exception.
                            .ExecuteNonQuery()
                        End With
                    End Using
                    ' Close runs only when the insert succeeded; on an exception the enclosing
                    ' Using disposes and closes the connection instead.
                    .Close()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so it is not buried inside an
            ' ApplicationException; this Catch has to stay ahead of the general Exception handler,
            ' which would otherwise catch it first.
            Throw

        Catch ex As Exception
            ' Any other failure is wrapped with the method and table in the message and the
            ' original exception as InnerException, so callers looking for a SqlException must
            ' inspect InnerException.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

        ' Reached only when no exception was thrown, so the returned Guid is the key of the row
        ' the statement just inserted.
        Return guidRetVal

    End Function

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    '''--------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal guidUserID As Guid, _
     ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?)

        ' Same statement and mapping as the generating overload, except that the key comes from
        ' the caller through guidUserID.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' Each call opens its own connection and so runs outside any caller's transaction;
            ' several inserts that must succeed or fail together need the overloads that take a
            ' SqlTransaction.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                With scConnection
                    .Open()
                    Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                        With scCommand
                            ' guidUserID is bound without any check here; whether a repeated key
                            ' is rejected depends only on constraints defined on the UserID
                            ' column.
                            .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                            If Not intRoleID.HasValue Then
                                .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                            Else
                                ' For example, intRoleID = 7 is stored as 7, while an intRoleID
                                ' with no value takes the DBNull branch above.
                                .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                            End If
                            If strUsername Is Nothing Then
                                .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                            End If
                            If strPassword Is Nothing Then
                                .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                            End If
                            If strFirstName Is Nothing Then
                                .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                            End If
                            If strLastName Is Nothing Then
                                .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                            End If
                            If strPositionDescription Is Nothing Then
                                .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                            Else
                                ' strPositionDescription follows the same rule as the other
                                ' strings: Nothing becomes NULL, and any other value, however
                                ' long, is passed unchanged to the server.
                                .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                            End If
                            If Not blnIsActive.HasValue Then
                                .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                            Else
                                .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                            End If
                            If Not dtCreatedDate.HasValue Then
                                .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                            Else
                                .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                            End If
                            If Not dtModifiedDate.HasValue Then
                                .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                            Else
                                .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                            End If

                            ' The connection was opened fresh with no transaction, so the row is
                            ' committed by SQL Server's default autocommit as soon as this call
                            ' returns.
                            .ExecuteNonQuery()
                        End With
                    End Using
                    ' On a failed insert this line is skipped and the Using disposal closes the
                    ' connection instead.
                    .Close()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' All six overloads use the same "clsDbtbUsers.Insert" prefix, so the message alone
            ' does not show which overload failed; the stack trace of the wrapper does.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

    End Sub

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    ''' <returns>
    '''     Newly created UserID.
    ''' </returns>
    '''--------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?) As Guid

        ' The caller's connection is used as is: it must already be open, and this overload
        ' neither opens, closes nor disposes it, so its lifetime stays with the caller.
        Dim guidRetVal As Guid
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' Generated before binding so the same value is both inserted and returned.
            guidRetVal = System.Guid.NewGuid()

            ' This Using disposes only the command; scConnection stays open for the caller's later
            ' work.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                With scCommand
                    ' The freshly generated key is bound here, so it cannot collide with a key the
                    ' caller picked.
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidRetVal
                    If Not intRoleID.HasValue Then
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    End If
                    If strUsername Is Nothing Then
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                    End If
                    If strPassword Is Nothing Then
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                    End If
                    If strFirstName Is Nothing Then
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                    End If
                    If strLastName Is Nothing Then
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                    End If
                    If strPositionDescription Is Nothing Then
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                    End If
                    If Not blnIsActive.HasValue Then
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' A Boolean? with a value is boxed to its Boolean and sent as a bit, for
                        ' example False as 0.
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not dtCreatedDate.HasValue Then
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' If the caller's connection has a pending local transaction, SqlClient throws
                    ' here because this command has no Transaction set; in that case use the
                    ' overloads that take a SqlTransaction.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A closed scConnection also ends here, as an InvalidOperationException wrapped in the
            ' ApplicationException.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

        ' Returned only after ExecuteNonQuery completed without error on the caller's connection.
        Return guidRetVal

    End Function

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    '''--------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidUserID As Guid, _
     ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?)

        ' Combines a caller-owned connection with a caller-chosen key; the caller handles both
        ' opening the connection and making the key unique.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' The command is built on the caller's connection without a transaction, so the same
            ' rule about a pending local transaction applies as in the overload above.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                With scCommand
                    ' The key is inserted exactly as passed; this overload returns nothing because
                    ' the caller already holds it.
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    If Not intRoleID.HasValue Then
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    End If
                    If strUsername Is Nothing Then
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                    End If
                    If strPassword Is Nothing Then
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                    End If
                    If strFirstName Is Nothing Then
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                    End If
                    If strLastName Is Nothing Then
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                    End If
                    If strPositionDescription Is Nothing Then
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                    End If
                    If Not blnIsActive.HasValue Then
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not dtCreatedDate.HasValue Then
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' A CreatedDate with a value is sent as is, so any clock or time-zone
                        ' choice belongs to the caller.
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Runs on the caller's connection, which stays open afterwards whether the
                    ' insert succeeds or fails.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapping leaves scConnection untouched, so the caller can still use or close it
            ' after catching the error.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

    End Sub

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    ''' <returns>
    '''     Newly created UserID.
    ''' </returns>
    '''--------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?) As Guid

        ' Transactional form of the generating overload: the row is written inside the caller's
        ' transaction and the new key is returned.
        Dim guidRetVal As Guid
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' The key is returned even though the row is not yet committed; if the caller rolls
            ' back, the returned Guid names no row.
            guidRetVal = System.Guid.NewGuid()

            ' The three-argument constructor enlists the command in stTransaction, which must
            ' belong to scConnection; the row becomes permanent only when the caller commits.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    ' Bound like the other generated keys, so several inserts in one transaction
                    ' each get distinct keys without a round trip.
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidRetVal
                    If Not intRoleID.HasValue Then
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    End If
                    If strUsername Is Nothing Then
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                    End If
                    If strPassword Is Nothing Then
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                    End If
                    If strFirstName Is Nothing Then
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                    End If
                    If strLastName Is Nothing Then
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                    End If
                    If strPositionDescription Is Nothing Then
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                    End If
                    If Not blnIsActive.HasValue Then
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not dtCreatedDate.HasValue Then
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' A failure here does not make this method roll back stTransaction; after
                    ' catching the wrapped exception the caller decides whether to roll back or
                    ' continue.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The original exception, including any SqlException raised inside the transaction, is
            ' kept as InnerException for the caller's rollback decision.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

        ' The caller typically records this key before committing, since it is the only link to
        ' the uncommitted row.
        Return guidRetVal

    End Function

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     This method inserts a record into the "tbUsers" table.
    ''' </summary>
    '''--------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidUserID As Guid, _
     ByVal intRoleID As Integer?, _
     ByVal strUsername As String, _
     ByVal strPassword As String, _
     ByVal strFirstName As String, _
     ByVal strLastName As String, _
     ByVal strPositionDescription As String, _
     ByVal blnIsActive As Boolean?, _
     ByVal dtCreatedDate As DateTime?, _
     ByVal dtModifiedDate As DateTime?)

        ' Transactional form with a caller-supplied key, for callers that must know the UserID
        ' before the insert, for example to write related rows in the same transaction.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbUsers]" _
             & " (" _
             & "[UserID], " _
             & "[RoleID], " _
             & "[Username], " _
             & "[Password], " _
             & "[FirstName], " _
             & "[LastName], " _
             & "[PositionDescription], " _
             & "[IsActive], " _
             & "[CreatedDate], " _
             & "[ModifiedDate]" _
             & ") VALUES (" _
             & "@UserID, @RoleID, @Username, @Password, @FirstName, @LastName, @PositionDescription, @IsActive, @CreatedDate, @ModifiedDate)"

            ' The command joins stTransaction on scConnection; a transaction from another
            ' connection makes SqlClient throw here, and the error is wrapped below.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    ' The caller's key is bound unchanged; a repeated key fails only if a
                    ' constraint on UserID rejects it, and that failure leaves the transaction to
                    ' the caller.
                    .Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = guidUserID
                    If Not intRoleID.HasValue Then
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RoleID", SqlDbType.Int).Value = intRoleID
                    End If
                    If strUsername Is Nothing Then
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Username", SqlDbType.NVarChar).Value = strUsername
                    End If
                    If strPassword Is Nothing Then
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Password", SqlDbType.NVarChar).Value = strPassword
                    End If
                    If strFirstName Is Nothing Then
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FirstName", SqlDbType.NVarChar).Value = strFirstName
                    End If
                    If strLastName Is Nothing Then
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@LastName", SqlDbType.NVarChar).Value = strLastName
                    End If
                    If strPositionDescription Is Nothing Then
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@PositionDescription", SqlDbType.NVarChar).Value = strPositionDescription
                    End If
                    If Not blnIsActive.HasValue Then
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not dtCreatedDate.HasValue Then
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' Dates inside the transaction follow the same DateTime range and rounding
                        ' as in the other overloads.
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Nothing is committed here; the inserted row stays visible only inside
                    ' stTransaction until the caller commits it.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' As in every overload, only ThreadAbortException escapes unwrapped; every other error
            ' reaches the caller as an ApplicationException.
            Throw New ApplicationException("clsDbtbUsers.Insert: Error inserting record to table ""tbUsers"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
End Class
