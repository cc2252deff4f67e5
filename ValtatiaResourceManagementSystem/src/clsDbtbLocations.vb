' Reads and writes rows of the tbLocations table through ADO.NET SqlClient with parameterised SQL.
' The Insert overloads differ in who owns the connection and in who makes the LocationID key. A
' connection can be opened here from g_strConnectionString, or be the caller's open connection,
' alone or with a transaction. The key is either generated here and returned, or supplied by the
' caller. Update either rewrites every column of one row or only the columns named by caller-built
' parameters, and GetLocation reads active rows into a DataTable. Each method maps Nothing to
' DBNull the same way and wraps failures in an ApplicationException naming the method, while
' thread aborts pass through unwrapped.
Partial Friend NotInheritable Class clsDbtbLocations

#Region "Insert"

    ''' <summary>
    ''' Inserts one row on a short-lived connection of its own and returns the new key. The key is
    ''' made client-side with Guid.NewGuid before anything is sent, so the caller learns it without
    ''' reading the row back; if the insert fails the exception propagates and the key is never
    ''' returned.
    ''' </summary>
    Friend Shared Function Insert(ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean) As Guid

        Try

            ' The column list and the VALUES list must stay in the same order, and each @name here
            ' must match a parameter added below, or the server rejects the statement because a
            ' scalar variable is not declared.
            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            ' Assigning to the function name sets the return value early, so the same Guid can be
            ' bound to @LocationID below and handed back after the insert succeeds.
            Insert = Guid.NewGuid()

            ' The connection is opened, used and disposed inside this method, so the insert
            ' commits on its own and cannot join a caller's transaction.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection)
                    scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = Insert

                    ' Only Nothing becomes SQL NULL; an empty string is not Nothing and is stored
                    ' as an empty NVARCHAR value, so callers wanting NULL must pass Nothing.
                    If strLocationName Is Nothing Then
                        scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                    End If
                    ' StreetAddress2 is the only street field written; the statement has no other
                    ' street column.
                    If strStreetAddress2 Is Nothing Then
                        scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                    End If
                    If strSuburb Is Nothing Then
                        scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                    End If
                    ' State is free text here; nothing in this method limits it to a fixed set of
                    ' values before the insert.
                    If strState Is Nothing Then
                        scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                    End If
                    ' A Nullable without a value tests as Nothing and is sent as NULL; with a
                    ' value the boxed Int32 is sent, so 2000 is stored as PostCode 2000.
                    If intPostCode Is Nothing Then
                        scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                    End If
                    ' Latitude and longitude are tested separately, so a row can hold one
                    ' coordinate and NULL for the other.
                    If decLatitude Is Nothing Then
                        scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                    End If
                    If decLongitude Is Nothing Then
                        scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                    End If
                    ' IsActive is a plain Boolean, so it is never NULL: every inserted row is
                    ' marked either active (1) or inactive (0).
                    scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' The affected-row count is not checked; a constraint or duplicate-key failure
                    ' arrives as a SqlException and is wrapped by the catch below.
                    scmdInsert.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool; the enclosing Using still disposes it
                ' when an exception skips this line.
                scConnection.Close()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            ' Rethrown unchanged so an aborted thread is not reported as a data error; this catch
            ' must stay above the Exception catch, because the first matching catch wins.
            Throw

        Catch exApp As Exception

            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException and its error number while the message names the method and table.
            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Function

    ''' <summary>
    ''' Same as the generated-key overload, but the caller supplies LocationID, so the key is known
    ''' before the call; nothing here checks that the key is unused.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean)

        Try

            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            ' Opens its own connection, so this overload cannot add a row inside another
            ' connection's transaction; the insert commits by itself.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection)
                    scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID

                    If strLocationName Is Nothing Then
                        scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                    End If
                    If strStreetAddress2 Is Nothing Then
                        scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                    End If
                    If strSuburb Is Nothing Then
                        scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                    End If
                    If strState Is Nothing Then
                        scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                    End If
                    If intPostCode Is Nothing Then
                        scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                    End If
                    If decLatitude Is Nothing Then
                        scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                    End If
                    If decLongitude Is Nothing Then
                        scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                    End If
                    scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' With no explicit transaction, the single INSERT commits as soon as
                    ' ExecuteNonQuery returns.
                    scmdInsert.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts through a connection the caller owns: it must already be open, because no Open call
    ''' is made here, and it is left open afterwards so several statements can share it. The key is
    ''' generated and returned as in the self-contained overload.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean) As Guid

        Try

            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            Insert = Guid.NewGuid()

            ' Only the command is disposed here; the connection passed in is neither closed nor
            ' disposed. SqlClient requires a command on a connection with a pending local
            ' transaction to carry that transaction, so callers with one need the transaction
            ' overloads instead.
            Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection)
                scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = Insert

                If strLocationName Is Nothing Then
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                If intPostCode Is Nothing Then
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                End If
                scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                ' With no transaction on the command, the row is committed as soon as this call
                ' returns.
                scmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Function

    ''' <summary>
    ''' Caller-owned open connection and caller-supplied key; the connection's state is not changed
    ''' by this method.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean)

        Try

            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection)
                ' SqlClient binds parameters by name, so the order of these Add calls does not
                ' have to follow the column list in the SQL text.
                scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID

                If strLocationName Is Nothing Then
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                If intPostCode Is Nothing Then
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                End If
                scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                ' On failure the caller's connection stays open; only the command object is
                ' released by the Using block.
                scmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Sub

    ''' <summary>
    ''' Transaction-aware variant: the row is written inside stTransaction, so it becomes permanent
    ''' only when the caller commits and disappears on rollback. stTransaction must belong to
    ''' scConnection, which SqlClient checks when the command runs.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean) As Guid

        Try

            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            ' The returned Guid names a row that exists only if the caller later commits; after a
            ' rollback it refers to nothing in tbLocations.
            Insert = Guid.NewGuid()

            ' Passing the transaction to the constructor sets the command's Transaction property,
            ' which SqlClient requires for every command run on a connection with a pending local
            ' transaction.
            Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection, stTransaction)
                scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = Insert

                If strLocationName Is Nothing Then
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                If intPostCode Is Nothing Then
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                End If
                scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                ' If this fails, the error is wrapped and thrown but the transaction is not rolled
                ' back here; rolling back or continuing is left to the caller.
                scmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Function

    ''' <summary>
    ''' Caller-supplied key inside the caller's transaction, so other rows written in the same
    ''' transaction can use this LocationID and all of them are committed or rolled back together.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean)

        Try

            Const strINSERT_COMMAND As String = "INSERT INTO [tbLocations] ([LocationID], " & _
                "[LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], " & _
                "[Longitude], [IsActive]) VALUES (@LocationID, @LocationName, @StreetAddress2, " & _
                "@Suburb, @State, @PostCode, @Latitude, @Longitude, @IsActive)"

            Using scmdInsert As New SqlClient.SqlCommand(strINSERT_COMMAND, scConnection, stTransaction)
                scmdInsert.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID

                If strLocationName Is Nothing Then
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                If intPostCode Is Nothing Then
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                End If
                scmdInsert.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                ' As in every overload, the outcome is checked only by whether an exception is
                ' raised; the row count is ignored.
                scmdInsert.ExecuteNonQuery()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Insert: Error inserting record to table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Sub


#End Region

#Region "Update"

    ''' <summary>
    ''' Overwrites every data column of the row whose LocationID matches. A Nothing argument
    ''' therefore clears that column to NULL rather than leaving it unchanged; use the ParamArray
    ''' overload to change only some columns. If no row has that key, zero rows are affected and no
    ''' error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Nullable(Of Int32), _
        ByVal decLatitude As Nullable(Of Decimal), _
        ByVal decLongitude As Nullable(Of Decimal), _
        ByVal blnIsActive As Boolean)

        Try

            ' LocationID appears only in the WHERE clause, so the key itself is never changed by
            ' this statement.
            Const strUPDATE_COMMAND As String = "UPDATE [tbLocations] SET [LocationName] = @LocationName, " & _
                "[StreetAddress2] = @StreetAddress2, [Suburb] = @Suburb, [State] = @State, " & _
                "[PostCode] = @PostCode, [Latitude] = @Latitude, [Longitude] = @Longitude, " & _
                "[IsActive] = @IsActive WHERE [LocationID] = @LocationID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scmdUpdate As New SqlClient.SqlCommand(strUPDATE_COMMAND, scConnection)
                    ' The key is bound exactly as in Insert, but here it only selects which row is
                    ' changed.
                    scmdUpdate.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID

                    If strLocationName Is Nothing Then
                        scmdUpdate.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                    End If
                    If strStreetAddress2 Is Nothing Then
                        scmdUpdate.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                    End If
                    If strSuburb Is Nothing Then
                        scmdUpdate.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                    End If
                    If strState Is Nothing Then
                        scmdUpdate.Parameters.Add("@State", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                    End If
                    If intPostCode Is Nothing Then
                        scmdUpdate.Parameters.Add("@PostCode", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                    End If
                    If decLatitude Is Nothing Then
                        scmdUpdate.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude
                    End If
                    If decLongitude Is Nothing Then
                        scmdUpdate.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scmdUpdate.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                    End If
                    scmdUpdate.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' The affected-row count returned here is discarded, which is why a key that
                    ' matches no row goes unnoticed.
                    scmdUpdate.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Sub

    Friend Shared Sub Update(ByVal guidLocationID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim alstParamClauses As New Generic.List(Of String)
        Dim strUPDATE_COMMAND As String
        Try

            ' Names are checked before any connection is opened, so a bad name costs no round trip
            ' to the server.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This throw is inside the Try, so the outer catch wraps it; the caller sees the
                ' Update prefix followed by this message, with this exception as the inner one.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name is used twice, stripped of @ and bracketed as the column and
                ' unchanged as the placeholder, so it must match a tbLocations column exactly.
                alstParamClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is empty and the statement is not valid SQL;
            ' the server error then reaches the caller wrapped as an ApplicationException.
            strUPDATE_COMMAND = "UPDATE [tbLocations] SET " & String.Join(", ", alstParamClauses.ToArray) & _
                " WHERE [LocationID] = @LocationID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scmdUpdate As New SqlClient.SqlCommand(strUPDATE_COMMAND, scConnection)
                    scmdUpdate.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                    ' The caller's SqlParameter objects are added directly, with the SqlDbType and
                    ' Value the caller set. SqlClient refuses a parameter that already belongs to
                    ' another command's collection, so each call needs freshly built parameters.
                    scmdUpdate.Parameters.AddRange(aspParams)
                    scmdUpdate.ExecuteNonQuery()
                End Using
                ' Each call opens a fresh connection from g_strConnectionString, so this overload
                ' cannot take part in a caller's transaction either.
                scConnection.Close()
            End Using

        Catch exThreadAbort1 As Threading.ThreadAbortException

            Throw

        Catch exApp As Exception

            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & exApp.Message, exApp)

        End Try
    End Sub

#End Region

#Region "Drop-down Method"

    ''' <summary>
    ''' Gets the active locations for the site address drop-down of the jobs screen: LocationID,
    ''' LocationName, StreetAddress2, State and IsActive, sorted by state and then address, so the
    ''' screen can filter the list by the row's State.
    ''' </summary>
    ''' <returns>An untyped DataTable with the five columns above.</returns>
    Friend Shared Function GetLocation() As DataTable

        ' Suburb, PostCode and the coordinates are not selected. LocationName is not part of the
        ' sort, so rows sharing the same State and StreetAddress2 come back in no guaranteed
        ' order.
        Const strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [State], [IsActive] " & _
                                 "FROM [tbLocations] WHERE [IsActive] = @IsActive ORDER BY [State] ASC, [StreetAddress2] ASC"

        Dim dtLocations As DataTable

        Try
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The value is fixed at True, so inactive locations never appear in the result
                    ' and no caller can ask for them through this method.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = True
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The table is created inside the Using block, and any failure makes the
                        ' catch below throw, so the Return never hands back Nothing.
                        dtLocations = New DataTable("tbLocations")
                        ' Fill adds the selected columns from the result schema even when no rows
                        ' match, so an empty result is a DataTable with zero rows rather than an
                        ' error.
                        sdaAdapter.Fill(dtLocations)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown ahead of the general catch, as in the writers, so aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' Same wrapping as the writers: the message names this method and the table, and the
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsDbtbLocations.GetLocation: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)
        End Try

        ' The returned table is disconnected because its connection is already closed and
        ' disposed, so editing its rows does not change tbLocations.
        Return dtLocations

    End Function

#End Region

End Class
