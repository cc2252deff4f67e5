' Writes rows of the tbTasks table in SQL Server through ADO.NET SqlClient, using six Insert
' overloads and one Update that each build a parameterized statement over the same nine columns.
' The Insert overloads differ in who owns the connection and in who picks the TaskID key. Some
' open and close their own connection from g_strConnectionString, and others use an open
' connection the caller supplies, with or without a transaction. The Function forms generate a new
' Guid and return it, while the Sub forms write a Guid the caller passes in. In every method a
' Nothing reference or an empty Nullable becomes DBNull, so the column is stored as NULL. Any
' failure except a thread abort is rethrown as an ApplicationException that keeps the original as
' its inner exception; this Imports supplies ThreadAbortException for that.
Imports System.Threading

Partial Friend NotInheritable Class clsDbtbTasks
#Region " Insert tbTasks row "
    ''' <summary>
    ''' Inserts one task row on a connection it opens itself and returns the key it generated for
    ''' that row. No transaction is set on the command, so the row is written on its own. Callers
    ''' that need several rows to succeed or fail together should use the overloads that take a
    ''' connection and a transaction.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal strProjectKey As String, _
                                            ByVal strTaskName As String, _
                                            ByVal dtTaskStartTime As Date?, _
                                            ByVal strTaskDuration As String, _
                                            ByVal guidParentTaskID As Guid?, _
                                            ByVal intTaskPercentComplele As Int32?, _
                                            ByVal abytAllProperties() As Byte, _
                                            ByVal strRigName As String) As Guid
        Dim strSQL As String

        Try
            ' The column list and the VALUES list must stay in the same order and have the same
            ' count. Parameters are matched by name, so the order of the Parameters.Add calls
            ' below does not matter. However, every @name in this text needs exactly one matching
            ' Add. All six Insert overloads carry an identical copy of this text, so a column
            ' change has to be made in each of them and in Update.
            strSQL = "INSERT INTO [tbTasks] (" & _
                                            "[TaskID]" & _
                                            ", [ProjectKey]" & _
                                            ", [TaskName]" & _
                                            ", [TaskStartTime]" & _
                                            ", [TaskDuration]" & _
                                            ", [ParentTaskID]" & _
                                            ", [TaskPercentComplele]" & _
                                            ", [AllProperties]" & _
                                            ", [RigName]" & _
                    ") VALUES (" & _
                                            "@TaskID" & _
                                            ", @ProjectKey" & _
                                            ", @TaskName" & _
                                            ", @TaskStartTime" & _
                                            ", @TaskDuration" & _
                                            ", @ParentTaskID" & _
                                            ", @TaskPercentComplele" & _
                                            ", @AllProperties" & _
                                            ", @RigName" & _
                    ")"

            ' The key is created before the connection opens, so the same value is both written
            ' into TaskID and returned. If the insert fails, the exception leaves the method and
            ' this Guid is never handed to the caller.
            Dim guidTaskID As Guid = Guid.NewGuid

            ' Using disposes the connection even when Open or ExecuteNonQuery throws, so the
            ' connection is released before the Catch below wraps the error.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' TaskID can never be NULL here because Guid is a value type. Every other
                    ' column below gets its own test for a missing value.
                    cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                    ' Only Nothing maps to NULL. An empty string is stored as an empty NVarChar
                    ' value, not as NULL. No size is given, so SqlClient sizes the parameter from
                    ' the string passed in.
                    If strProjectKey Is Nothing Then
                        cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                    End If
                    If strTaskName Is Nothing Then
                        cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                    End If
                    ' A Date? is tested with HasValue rather than Is Nothing; when it has a value,
                    ' the boxed parameter value is the plain Date. SQL DateTime only holds years
                    ' 1753 through 9999. A Date outside that range fails when the command executes
                    ' and reaches the caller through the ApplicationException below.
                    If Not dtTaskStartTime.HasValue Then
                        cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                    End If
                    If strTaskDuration Is Nothing Then
                        cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                    End If
                    ' A missing parent is written as NULL. Nothing here checks that a given parent
                    ' key names an existing task, so any such rule lies with the database.
                    If Not guidParentTaskID.HasValue Then
                        cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                    End If
                    ' The percentage is passed through unchecked: any Int32, including a negative
                    ' value or one above 100, is sent as it is.
                    If Not intTaskPercentComplele.HasValue Then
                        cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                    End If
                    ' The byte array is sent whole as an Image parameter. Nothing gives NULL,
                    ' while a zero-length array is sent as an empty binary value rather than NULL.
                    If abytAllProperties Is Nothing Then
                        cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                    End If
                    If strRigName Is Nothing Then
                        cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    ' The affected-row count is not read. A rejected insert shows up only as the
                    ' exception SqlClient raises, which the Catch below wraps.
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' This is an explicit close on the success path. When an exception is thrown this
                ' line is skipped, and disposal at End Using closes the connection instead.
                scConnection.Close()
            End Using

            ' This line is reached only after ExecuteNonQuery returns without error, so a returned
            ' key always names a row this call wrote.
            Return guidTaskID

        Catch Exp As ThreadAbortException
            ' Rethrown unchanged so an aborting thread keeps its ThreadAbortException instead of
            ' having it turned into an ApplicationException by the general handler. This Catch
            ' must stay above the Exception one, because the first matching Catch is the one that
            ' runs.
            Throw

        Catch Exp As Exception
            ' Any other failure, from opening the connection to executing the command, is rethrown
            ' with the method and table name put in front of the original message. The original
            ' exception is kept as InnerException so callers can still reach the SqlException
            ' details.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same insert on its own connection, but writes the TaskID the caller supplies
    ''' instead of creating one. The caller therefore knows the key before the row exists. No value
    ''' is returned because the caller already holds the key.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal guidTaskID As Guid, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String)
        Dim strSQL As String

        Try
            ' This statement text is identical to the other Insert overloads. Only the source of
            ' the TaskID value differs.
            strSQL = "INSERT INTO [tbTasks] (" & _
                                                "[TaskID]" & _
                                                ", [ProjectKey]" & _
                                                ", [TaskName]" & _
                                                ", [TaskStartTime]" & _
                                                ", [TaskDuration]" & _
                                                ", [ParentTaskID]" & _
                                                ", [TaskPercentComplele]" & _
                                                ", [AllProperties]" & _
                                                ", [RigName]" & _
                        ") VALUES (" & _
                                                "@TaskID" & _
                                                ", @ProjectKey" & _
                                                ", @TaskName" & _
                                                ", @TaskStartTime" & _
                                                ", @TaskDuration" & _
                                                ", @ParentTaskID" & _
                                                ", @TaskPercentComplele" & _
                                                ", @AllProperties" & _
                                                ", @RigName" & _
                        ")"

            ' The connection is opened here and released at End Using on both the success path and
            ' the error path, exactly as in the first overload.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The caller's key is written unchanged, without any check.
                    cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                    If strProjectKey Is Nothing Then
                        cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                    End If
                    If strTaskName Is Nothing Then
                        cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                    End If
                    If Not dtTaskStartTime.HasValue Then
                        cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                    End If
                    If strTaskDuration Is Nothing Then
                        cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                    End If
                    If Not guidParentTaskID.HasValue Then
                        cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                    End If
                    If Not intTaskPercentComplele.HasValue Then
                        cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                    End If
                    If abytAllProperties Is Nothing Then
                        cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                    End If
                    If strRigName Is Nothing Then
                        cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    ' The row count is ignored here as in the first overload; a failure surfaces
                    ' only as an exception.
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' Skipped when an exception is thrown; End Using then disposes the connection
                ' instead.
                scConnection.Close()
            End Using

        Catch Exp As ThreadAbortException
            ' Kept apart from the general handler so a thread abort is not converted into an
            ' ApplicationException.
            Throw

        Catch Exp As Exception
            ' The message prefix is the same as in the other Insert overloads, so the text alone
            ' does not tell which overload failed. The stack trace of the inner exception does.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts on a connection the caller owns and returns the new key. The connection must already
    ''' be open, because this method neither opens nor closes it, and it stays open afterwards for
    ''' further commands. No transaction is set on the command, so SqlClient refuses to run it if
    ''' the connection has a pending local SqlTransaction. In that case use the overload that takes
    ''' the transaction.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String) As Guid
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbTasks] (" & _
                                "[TaskID]" & _
                                ", [ProjectKey]" & _
                                ", [TaskName]" & _
                                ", [TaskStartTime]" & _
                                ", [TaskDuration]" & _
                                ", [ParentTaskID]" & _
                                ", [TaskPercentComplele]" & _
                                ", [AllProperties]" & _
                                ", [RigName]" & _
        ") VALUES (" & _
                                "@TaskID" & _
                                ", @ProjectKey" & _
                                ", @TaskName" & _
                                ", @TaskStartTime" & _
                                ", @TaskDuration" & _
                                ", @ParentTaskID" & _
                                ", @TaskPercentComplele" & _
                                ", @AllProperties" & _
                                ", @RigName" & _
        ")"

            ' The key is generated before the command runs, so it can be returned once the insert
            ' succeeds.
            Dim guidTaskID As Guid = Guid.NewGuid

            ' Only the command is disposed here; the connection remains the caller's to close.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                If strProjectKey Is Nothing Then
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                If Not dtTaskStartTime.HasValue Then
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                If Not guidParentTaskID.HasValue Then
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                If abytAllProperties Is Nothing Then
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' This runs on whatever state the caller left the connection in. A closed
                ' connection makes SqlClient throw InvalidOperationException, which is wrapped
                ' below like any other error.
                cmdInsert.ExecuteNonQuery()
            End Using

            ' The key is returned only after a successful ExecuteNonQuery. The connection is still
            ' open when the caller gets it back.
            Return guidTaskID

        Catch Exp As ThreadAbortException
            ' Rethrown as is so a thread abort keeps its own type.
            Throw

        Catch Exp As Exception
            ' Because the connection belongs to the caller, it is left open after an error as
            ' well. Cleaning it up is the caller's job.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines a caller-owned open connection with a caller-chosen key, and uses no transaction.
    ''' The caller has to follow the rules of both the preceding overloads.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidTaskID As Guid, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String)
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbTasks] (" & _
                                    "[TaskID]" & _
                                    ", [ProjectKey]" & _
                                    ", [TaskName]" & _
                                    ", [TaskStartTime]" & _
                                    ", [TaskDuration]" & _
                                    ", [ParentTaskID]" & _
                                    ", [TaskPercentComplele]" & _
                                    ", [AllProperties]" & _
                                    ", [RigName]" & _
            ") VALUES (" & _
                                    "@TaskID" & _
                                    ", @ProjectKey" & _
                                    ", @TaskName" & _
                                    ", @TaskStartTime" & _
                                    ", @TaskDuration" & _
                                    ", @ParentTaskID" & _
                                    ", @TaskPercentComplele" & _
                                    ", @AllProperties" & _
                                    ", @RigName" & _
            ")"

            ' The command is built without a transaction, so it cannot run on a connection that
            ' has a pending SqlTransaction.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The supplied key is written directly, without any check.
                cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                If strProjectKey Is Nothing Then
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                If Not dtTaskStartTime.HasValue Then
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                If Not guidParentTaskID.HasValue Then
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                If abytAllProperties Is Nothing Then
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' Nothing is returned and the connection is not closed; both stay with the caller.
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch Exp As ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped.
            Throw

        Catch Exp As Exception
            ' The original exception is wrapped; the caller's connection is left as it was.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction and returns the new key. The row becomes permanent
    ''' only when the caller commits stTransaction, and it is gone if the caller rolls back, even
    ''' though this method has already returned its key. The transaction must belong to
    ''' scConnection, and the connection must be open.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String) As Guid
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbTasks] (" & _
                                                "[TaskID]" & _
                                                ", [ProjectKey]" & _
                                                ", [TaskName]" & _
                                                ", [TaskStartTime]" & _
                                                ", [TaskDuration]" & _
                                                ", [ParentTaskID]" & _
                                                ", [TaskPercentComplele]" & _
                                                ", [AllProperties]" & _
                                                ", [RigName]" & _
                    ") VALUES (" & _
                                                "@TaskID" & _
                                                ", @ProjectKey" & _
                                                ", @TaskName" & _
                                                ", @TaskStartTime" & _
                                                ", @TaskDuration" & _
                                                ", @ParentTaskID" & _
                                                ", @TaskPercentComplele" & _
                                                ", @AllProperties" & _
                                                ", @RigName" & _
                    ")"

            ' The returned key is meaningful only once the caller commits. After a rollback, no
            ' row carries it.
            Dim guidTaskID As Guid = Guid.NewGuid

            ' Passing the transaction to the command constructor enlists the insert in it.
            ' SqlClient requires this whenever the connection has an open local transaction, and a
            ' transaction from another connection is rejected.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                If strProjectKey Is Nothing Then
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                If Not dtTaskStartTime.HasValue Then
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                If Not guidParentTaskID.HasValue Then
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                If abytAllProperties Is Nothing Then
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' Other commands in the same transaction can see this row right away, but other
                ' connections may not see it until the transaction commits.
                cmdInsert.ExecuteNonQuery()
            End Using

            ' The key is returned while the transaction is still open; its row exists only in that
            ' uncommitted transaction.
            Return guidTaskID

        Catch Exp As ThreadAbortException
            ' Rethrown as is; the transaction is not touched on a thread abort.
            Throw

        Catch Exp As Exception
            ' The error is wrapped, but the transaction is neither rolled back nor committed here.
            ' Whether the whole transaction is abandoned is the caller's decision.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Inserts inside the caller's transaction using a key the caller chooses. The caller can
    ''' therefore write this key into ParentTaskID of other rows in the same transaction before
    ''' anything is committed.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal guidTaskID As Guid, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String)
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tbTasks] (" & _
                                    "[TaskID]" & _
                                    ", [ProjectKey]" & _
                                    ", [TaskName]" & _
                                    ", [TaskStartTime]" & _
                                    ", [TaskDuration]" & _
                                    ", [ParentTaskID]" & _
                                    ", [TaskPercentComplele]" & _
                                    ", [AllProperties]" & _
                                    ", [RigName]" & _
            ") VALUES (" & _
                                    "@TaskID" & _
                                    ", @ProjectKey" & _
                                    ", @TaskName" & _
                                    ", @TaskStartTime" & _
                                    ", @TaskDuration" & _
                                    ", @ParentTaskID" & _
                                    ", @TaskPercentComplele" & _
                                    ", @AllProperties" & _
                                    ", @RigName" & _
            ")"

            ' The transaction is attached to the command, so this write commits or rolls back
            ' together with the caller's other commands.
            Using cmdInsert As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's key is written as given, with no check.
                cmdInsert.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                If strProjectKey Is Nothing Then
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                If Not dtTaskStartTime.HasValue Then
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                If Not guidParentTaskID.HasValue Then
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                If abytAllProperties Is Nothing Then
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' The row count is not read, so success means only that no exception was raised
                ' inside the open transaction.
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch Exp As ThreadAbortException
            ' Rethrown unchanged so the abort keeps its type.
            Throw

        Catch Exp As Exception
            ' The transaction is left for the caller to roll back or commit; only the exception is
            ' wrapped.
            Throw New ApplicationException( _
                "clsDbtbTasks.Insert: Error inserting record to table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Sub
#End Region 'Insert tbTasks row

#Region " Update tbTasks row "
    ''' <summary>
    ''' Overwrites all eight non-key columns of the row whose TaskID matches, on a connection it
    ''' opens itself. This is a full replacement, not a partial update. A Nothing or empty argument
    ''' sets its column to NULL rather than leaving the stored value alone, so callers must pass
    ''' every current value they want to keep.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal guidTaskID As Guid, _
            ByVal strProjectKey As String, _
            ByVal strTaskName As String, _
            ByVal dtTaskStartTime As Date?, _
            ByVal strTaskDuration As String, _
            ByVal guidParentTaskID As Guid?, _
            ByVal intTaskPercentComplele As Int32?, _
            ByVal abytAllProperties() As Byte, _
            ByVal strRigName As String)
        Dim strSQL As String

        Try
            ' TaskID appears only in the WHERE clause, so the key itself is never changed. The
            ' same @TaskID parameter that selects the row is added first below.
            strSQL = "UPDATE [tbTasks] SET" & _
                                            " [ProjectKey] = @ProjectKey" & _
                                            ", [TaskName] = @TaskName" & _
                                            ", [TaskStartTime] = @TaskStartTime" & _
                                            ", [TaskDuration] = @TaskDuration" & _
                                            ", [ParentTaskID] = @ParentTaskID" & _
                                            ", [TaskPercentComplele] = @TaskPercentComplele" & _
                                            ", [AllProperties] = @AllProperties" & _
                                            ", [RigName] = @RigName" & _
                                    " WHERE [TaskID] = @TaskID"

            ' This uses its own connection and no transaction, so the update commits by itself,
            ' independently of any transaction a caller may hold on another connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Parameters are bound by name, so adding @TaskID first has no effect even
                    ' though the text uses it last.
                    cmdUpdate.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                    ' As in Insert, Nothing becomes NULL, while an empty string is stored as an
                    ' empty value.
                    If strProjectKey Is Nothing Then
                        cmdUpdate.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                    End If
                    If strTaskName Is Nothing Then
                        cmdUpdate.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                    End If
                    ' An empty Date? clears the stored start time instead of keeping it.
                    If Not dtTaskStartTime.HasValue Then
                        cmdUpdate.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                    End If
                    If strTaskDuration Is Nothing Then
                        cmdUpdate.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                    End If
                    ' An empty parent clears the link, which turns the task into one without a
                    ' parent.
                    If Not guidParentTaskID.HasValue Then
                        cmdUpdate.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                    End If
                    If Not intTaskPercentComplele.HasValue Then
                        cmdUpdate.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                    End If
                    ' Passing Nothing here clears the stored byte data; it is not a way to leave
                    ' that column unchanged.
                    If abytAllProperties Is Nothing Then
                        cmdUpdate.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                    End If
                    If strRigName Is Nothing Then
                        cmdUpdate.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    ' The row count is ignored. If no row has this TaskID, the statement affects
                    ' zero rows and the method returns normally, without inserting anything or
                    ' raising an error.
                    cmdUpdate.ExecuteNonQuery()
                End Using

                ' Skipped when an exception is thrown; End Using then disposes the connection.
                scConnection.Close()
            End Using

        Catch Exp As ThreadAbortException
            ' Rethrown unchanged so a thread abort does not become an ApplicationException.
            Throw

        Catch Exp As Exception
            ' The original error is wrapped with an Update-specific prefix, which tells it apart
            ' from insert failures, and is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbtbTasks.Update: Error updating record in table " & _
                    """" & "tbTasks" & """: " & _
                Exp.Message, Exp)
        End Try
    End Sub
#End Region 'Update tbTasks row

End Class
