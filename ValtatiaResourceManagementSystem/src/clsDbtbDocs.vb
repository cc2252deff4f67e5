' Handles inserts, updates and reads for the tbDocs table in SQL Server, where each row holds a
' Guid key, a name, binary document data and an active flag. Each operation comes in overloads
' that differ only in who owns the connection. The shortest forms open and close their own
' connection from g_strConnectionString. The SqlConnection forms run on an open connection the
' caller supplies, and the SqlConnection plus SqlTransaction forms run inside the caller's
' transaction. Update and read also have ParamArray forms that build the SET or WHERE list from
' the parameter names. Every method wraps failures in an ApplicationException that keeps the
' original as inner exception, except thread aborts, which pass through unchanged.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbDocs

#Region " Data insert methods "

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Function Insert(strDocName As String, abytDocData() As Byte, blnIsActive As Boolean) As Guid

        ' The Try covers building the statement, opening the connection and executing, so a
        ' failure at any of those steps reaches the wrapping Catch below.
        Try

            ' Columns and VALUES placeholders match by position, and each placeholder needs a
            ' same-named parameter added below, or the server reports it as not supplied.
            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            ' The key is generated on the client before the insert, so the caller gets the new
            ' row's ID as the return value without a second query.
            Dim guidDocID As Guid = Guid.NewGuid()

            ' The connection is created and owned here; End Using disposes it, which also closes
            ' it when ExecuteNonQuery throws and the explicit Close is skipped.
            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    ' Parameters are matched by name, so the order in which they are added does
                    ' not have to follow the SQL text.
                    cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                    ' No size is given, so the length comes from the string value; passing Nothing
                    ' rather than DBNull.Value leaves the parameter without a value, and the
                    ' server rejects the insert as missing @DocName.
                    cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                    ' The byte array is sent whole in one command; an empty array stores zero
                    ' bytes, which is not the same as NULL.
                    cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                    cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' The affected-row count is ignored; a key or constraint violation surfaces as
                    ' a SqlException, which the Catch below wraps.
                    cmCommand.ExecuteNonQuery()
                End Using
                ' Runs only on the success path; disposal at End Using closes the connection when
                ' an exception skips this line.
                cnConnect.Close()
            End Using

            ' Reached only after ExecuteNonQuery completes, so a caller that receives a Guid knows
            ' the row was written.
            Return guidDocID

        Catch thrdAbort As Threading.ThreadAbortException
            ' Thread aborts are rethrown as-is so they are not turned into an ApplicationException
            ' like every other error.
            Throw

        Catch excError As Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException details behind the combined message.
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Insert(guidDocID As Guid, strDocName As String, abytDocData() As Byte, _
        blnIsActive As Boolean)

        Try

            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            ' Same per-call connection pattern as the first overload: opened here, closed by Close
            ' on success and by disposal on failure.
            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    ' The caller's Guid is written unchanged and nothing here checks for an
                    ' existing row, so a repeated key is handled only by whatever constraints the
                    ' table itself defines.
                    cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                    cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                    cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                    cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Function Insert(scConnection As SqlConnection, strDocName As String, _
        abytDocData() As Byte, blnIsActive As Boolean) As Guid

        Try

            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            Dim guidDocID As Guid = Guid.NewGuid()

            ' The command runs on the caller's connection, which must already be open; this
            ' overload neither opens nor closes it, so several statements can share one
            ' connection. ADO.NET refuses to run a command without its Transaction set while the
            ' connection has a pending local transaction, so the transaction overloads are needed
            ' in that case.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

            ' The connection is left open for the caller to reuse or close.
            Return guidDocID

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Insert(scConnection As SqlConnection, guidDocID As Guid, strDocName As String, _
        abytDocData() As Byte, blnIsActive As Boolean)

        Try

            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            ' Combines the caller-chosen Guid of the second overload with the caller-owned open
            ' connection of the third.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, _
        strDocName As String, abytDocData() As Byte, blnIsActive As Boolean) As Guid

        Try

            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            Dim guidDocID As Guid = Guid.NewGuid()

            ' Passing the transaction ties the insert to it, so the row becomes permanent only
            ' when the caller commits and is undone on rollback; the transaction must belong to
            ' scConnection or execution throws.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

            ' The Guid is returned before the caller commits, so it names a row that will not
            ' exist if the transaction is later rolled back.
            Return guidDocID

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Inserts record to table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, _
        guidDocID As Guid, strDocName As String, abytDocData() As Byte, blnIsActive As Boolean)

        Try

            Dim strSQL As String = "INSERT INTO [tbDocs] ([DocID], [DocName], [DocData], [IsActive]) " & _
                                   "VALUES (@DocID, @DocName, @DocData, @IsActive)"

            ' Lets the caller fix the ID in advance and use it in other statements of the same
            ' transaction before commit.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Insert: Error inserting record to table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region " Data update methods "

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(guidDocID As Guid, strDocName As String, abytDocData() As Byte, _
        blnIsActive As Boolean)

        Try

            ' All three data columns are overwritten together, so a caller changing only the name
            ' must still pass the current DocData and IsActive, or use a ParamArray overload.
            Dim strSQL As String = "UPDATE [tbDocs] SET [DocName] = @DocName, [DocData] = @DocData, " & _
                                   "[IsActive] = @IsActive WHERE [DocID] = @DocID"

            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                    cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                    cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                    cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' A DocID matching no row updates zero rows without any error, because the
                    ' returned count is ignored, so callers cannot tell an update from a miss.
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(guidDocID As Guid, ParamArray aspParams() As SqlParameter)

        ' Collects one "[Column] = @Column" fragment per supplied parameter for the SET list.
        Dim aList = New List(Of String)

        Try

            ' Each parameter name doubles as the column name, so it must be spelled exactly like a
            ' tbDocs column; for example @DocName and @IsActive give "UPDATE [tbDocs] SET
            ' [DocName] = @DocName, [IsActive] = @IsActive WHERE [DocID] = @DocID".
            For Each spParam In aspParams
                ' The name check runs before the database is touched; its ApplicationException is
                ' caught by the Catch below and wrapped again, so its text ends up inside the
                ' outer message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' TrimStart removes only the leading @ characters, turning "@DocData" into the
                ' bracketed column name DocData.
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [tbDocs] SET " & String.Join(", ", aList.ToArray()) _
                & " WHERE [DocID] = @DocID"
            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    ' The row key always comes from guidDocID, not from aspParams.
                    cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                    ' AddRange attaches the caller's own SqlParameter objects. A parameter can sit
                    ' in only one parameter collection at a time, so reusing the same instances on
                    ' another command needs new parameter objects.
                    cmCommand.Parameters.AddRange(aspParams)
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlConnection, guidDocID As Guid, strDocName As String, _
        abytDocData() As Byte, blnIsActive As Boolean)

        Try

            Dim strSQL As String = "UPDATE [tbDocs] SET [DocName] = @DocName, [DocData] = @DocData, " & _
                                   "[IsActive] = @IsActive WHERE [DocID] = @DocID"

            ' Full-row update on the caller's open connection, which stays open afterwards; an
            ' unknown DocID again updates nothing without error.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlConnection, guidDocID As Guid, _
        ParamArray aspParams() As SqlParameter)

        Dim aList = New List(Of String)

        Try

            ' Builds the same SET list and name check as the connection-owning ParamArray
            ' overload, before the command is created.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [tbDocs] SET " & String.Join(", ", aList.ToArray()) _
                & " WHERE [DocID] = @DocID"

            ' Runs on the caller's connection, which must already be open and is not closed here.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, _
        guidDocID As Guid, strDocName As String, abytDocData() As Byte, blnIsActive As Boolean)

        Try

            Dim strSQL As String = "UPDATE [tbDocs] SET [DocName] = @DocName, [DocData] = @DocData, " & _
                                   "[IsActive] = @IsActive WHERE [DocID] = @DocID"

            ' Enlisted in the caller's transaction, so the new values are undone if the caller
            ' rolls back.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.Add("@DocName", SqlDbType.NVarChar).Value = strDocName
                cmCommand.Parameters.Add("@DocData", SqlDbType.Image).Value = abytDocData
                cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates record in table tbDocs.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, _
        guidDocID As Guid, ParamArray aspParams() As SqlParameter)

        Dim aList = New List(Of String)

        Try

            ' Same SET-list construction as the other ParamArray updates; a name without @ aborts
            ' before anything is sent.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [tbDocs] SET " & String.Join(", ", aList.ToArray()) _
                & " WHERE [DocID] = @DocID"

            ' Executed on the caller's connection and transaction; neither is committed, rolled
            ' back or closed here.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.Parameters.Add("@DocID", SqlDbType.UniqueIdentifier).Value = guidDocID
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbtbDocs.Update: Error updating record in table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region " Data read methods "

    ''' <summary>
    ''' Reads record from table tbDocs. If record does not exist, returns nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrtbDocs

        ' Assigning the function name sets the default result, so an empty table falls through and
        ' returns Nothing instead of raising.
        GetDataRow = Nothing

        Try

            ' There is no WHERE and no ORDER BY: every row, DocData included, is loaded into
            ' memory, and the server's row order decides which one comes back.
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    ' The connection is already open, so Fill uses it as-is and leaves it open for
                    ' the Close below.
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Filled into the typed table clsDttbDocs so its rows can be cast to
                        ' clsDrtbDocs below.
                        Using dtTable As New clsDttbDocs
                            daAdapter.Fill(dtTable)
                            If (dtTable.Rows.Count > 0) Then
                                ' Only the first row is returned and the rest are dropped; CType
                                ' throws InvalidCastException if the table yields another row
                                ' type, and the Catch wraps that too.
                                GetDataRow = CType(dtTable.Rows(0), clsDrtbDocs)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                "clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Reads record from table tbDocs. If record does not exist, returns nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrtbDocs

        GetDataRow = Nothing

        Try

            Dim aList = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

            ' Each parameter becomes an equality test and the tests are joined with AND, so all
            ' must match; for example @DocName = "Spec" and @IsActive = True yield "WHERE
            ' [DocName] = @DocName AND [IsActive] = @IsActive".
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Trim strips @ from both ends of the name, unlike the TrimStart used by the
                ' Update methods.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is appended, so the call behaves like the parameterless
            ' overload and returns the first row of the whole table.
            If (aList.Count > 0) Then
                ' Join here is the Visual Basic Strings.Join, which has the same effect as
                ' String.Join.
                strSQL += " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    ' Values travel as parameters; only the names are spliced into the SQL text.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTable As New clsDttbDocs()
                            daAdapter.Fill(dtTable)
                            If (dtTable.Rows.Count > 0) Then
                                ' When several rows match, only the first in server order is
                                ' returned.
                                GetDataRow = CType(dtTable.Rows(0), clsDrtbDocs)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                "clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Reads record from table tbDocs using LIKE clause. If record does not exist, returns nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrtbDocs

        GetDataRowLike = Nothing

        Try

            Dim aList = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String is compared with LIKE,
                ' so the caller supplies the wildcards; for example "Report%" matches any DocName
                ' starting with Report, while a string with no wildcard acts like equality.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as a Guid, a Boolean or a byte array keep an exact =
                    ' comparison.
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                ' Conditions are joined with AND, so LIKE and equality tests can be mixed, such as
                ' a name pattern together with @IsActive = True.
                strSQL += " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cnConnect As New SqlConnection(g_strConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTable As New clsDttbDocs()
                            daAdapter.Fill(dtTable)
                            If (dtTable.Rows.Count > 0) Then
                                ' Only the first matching row is returned, so a broad pattern such
                                ' as "%" yields whichever row the server lists first.
                                GetDataRowLike = CType(dtTable.Rows(0), clsDrtbDocs)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                "clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " _
                & excError.Message, excError)

        End Try

    End Function

#End Region

End Class
