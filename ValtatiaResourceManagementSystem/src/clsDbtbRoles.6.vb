Option Explicit On
Option Infer Off
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbRoles

#Region "Methods for selecting records from the database"

    '''<summary>
    ' Gets a table from the database containing the values of fields in records that match the criteria
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY part of the SQL statement (e.g. to sort the records)</param>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects that specify search criteria (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></param>
    ''' <returns>An typed DataSet containing the records</returns>
    ''' <remarks>If searching for a string parameter using wildcards("*" or "%"), use the LIKE operator instead of "=" (e.g. <code>New SqlClient.SqlParameter("@ProjectName LIKE",strProjectName)</code></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRoles

        ' Make sure parameters represent field values

        Try

            ' Store list of names=values in WHERE clause
            Dim astrParams As New List(Of String)

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles]"

            ' Add WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The "@" prefix is needed in two places: the SQL placeholder and the column name
                ' derived below. Rejecting a name without it stops a bare column name from being
                ' sent as an undeclared placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name with the "@" removed, so each
                ' parameter must be named exactly after a tbRoles column. For example, "@RoleID"
                ' produces "[RoleID] = @RoleID". A DBNull value compared with "=" matches no rows
                ' under SQL Server's default null handling.
                astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next spParam
            ' Conditions are joined with AND, so a row is returned only if it satisfies every
            ' parameter. With no parameters there is no WHERE clause and every role is returned.
            If astrParams.Count > 0 Then strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

            ' Sort the results
            strSQL &= " ORDER BY " & strOrderBy

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's own SqlParameter objects are sent with the command, so the values
                ' used to build the WHERE clause are the values the server receives. SqlClient
                ' refuses to add a parameter object that already belongs to another command's
                ' collection.
                cmdSelect.Parameters.AddRange(aspParams)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            ' ThreadAbortException is re-thrown unchanged so it is not wrapped by the general
            ' handler below.
            Throw

        Catch exError As Exception

            ' Every other failure is wrapped in ApplicationException, with the original kept as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    '''<summary>
    ''' Gets a table from the database containing the values of fields in records that match the criteria
    ''' </summary>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects that specify search criteria (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></param>
    ''' <returns>An typed DataSet containing the records</returns>
    ''' <remarks>If searching for a string parameter using wildcards("*" or "%"), use the LIKE operator instead of "=" (e.g. <code>New SqlClient.SqlParameter("@ProjectName LIKE",strProjectName)</code></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRoles

        ' Make sure parameters represent field values

        Try

            ' Store list of names=values in WHERE clause
            Dim astrParams As New List(Of String)

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles]"

            ' Add WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The "@" prefix is needed both for the placeholder and to derive the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Values typed as String are compared with LIKE, so % and _ in the value act as
                ' SQL Server wildcards: "@RoleName" set to "Dev%" becomes "[RoleName] LIKE
                ' @RoleName" and matches every name starting with "Dev". Any other type, including
                ' Nothing or DBNull, falls through to an equality test.
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value tested with "=" matches no rows under SQL Server's default
                    ' null handling.
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Conditions are joined with AND; with no parameters, every role is returned.
            If astrParams.Count > 0 Then strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are attached to this command, so they cannot be
                ' held by another command's collection at the same time.
                cmdSelect.Parameters.AddRange(aspParams)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    '''<summary>
    ' Gets a table from the database containing the values of fields in records that match the criteria
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY part of the SQL statement (e.g. to sort the records)</param>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects that specify search criteria (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></param>
    ''' <returns>An typed DataSet containing the records</returns>
    ''' <remarks>If searching for a string parameter using wildcards("*" or "%"), use the LIKE operator instead of "=" (e.g. <code>New SqlClient.SqlParameter("@ProjectName LIKE",strProjectName)</code></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRoles

        ' Make sure parameters represent field values

        Try

            ' Store list of names=values in WHERE clause
            Dim astrParams As New List(Of String)

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles]"

            ' Add WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The "@" prefix is needed both for the placeholder and to derive the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE so wildcards apply; every other value, including Nothing
                ' and DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Conditions are joined with AND; with no parameters, every role is returned.
            If astrParams.Count > 0 Then strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

            ' Sort the results
            strSQL &= " ORDER BY " & strOrderBy

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are attached to this command, so they cannot be
                ' held by another command's collection at the same time.
                cmdSelect.Parameters.AddRange(aspParams)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    '''<summary>
    ' Gets a table from the database containing the values of one or two records, matching on the primary key or
    ' unique fields
    ''' </summary>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <returns>A typed DataSet containing data from table "tbRoles"<br />
    ''' has the same value</returns>
    ''' <remarks>Parameters are passed as SqlClient.SqlParameter values (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intRoleID As Integer) As clsDstbRoles

        ' If no role has this ID, the table comes back empty rather than raising an error. The
        ' connection must be open, and the transaction may be Nothing when none is in use.
        Try

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles] " & _
                "WHERE [RoleID] = @RoleID"

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers an int parameter from the Integer argument, which matches
                ' the type of the RoleID column in the typed table.
                cmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ' Gets a table from the database containing the values of one or two records, matching on the primary key or
    ' unique fields
    ''' </summary>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <returns>A typed DataSet containing one record from table "tbRoles"<br />
    ''' has the same value</returns>
    ''' <remarks>Parameters are passed as SqlClient.SqlParameter values (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal intRoleID As Integer) As clsDstbRoles

        ' This runs the same query as GetDataSet(connection, transaction, RoleID); no matching ID
        ' gives an empty table.
        Try

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles] " & _
                "WHERE [RoleID] = @RoleID"

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddWithValue("@RoleID", intRoleID)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetRecord: " & _
                                      "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ' Gets a table from the database containing the values of one or two records, matching on the primary key or
    ' unique fields
    ''' </summary>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects that specify search criteria (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></param>
    ''' <returns>A typed DataSet containing one record from table "tbRoles" where all of the parameter values match the field values</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRoles

        ' Make sure parameters represent field values

        Try

            ' Store list of names=values in WHERE clause
            Dim astrParams As New List(Of String)

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles]"

            ' Add WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The "@" prefix is needed both for the placeholder and to derive the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@RoleName" produces "[RoleName] = @RoleName"; the parameter name
                ' must match a tbRoles column.
                astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next spParam
            ' Every row that matches all parameters is returned, because the query adds no row
            ' limit. With no parameters, the whole table is returned.
            If astrParams.Count > 0 Then strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are attached to this command, so they cannot be
                ' held by another command's collection at the same time.
                cmdSelect.Parameters.AddRange(aspParams)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetRecord: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

    '''<summary>
    ' Gets a table from the database containing the values of one or two records, matching on the primary key or
    ' unique fields
    ''' </summary>
    ''' <param name="scConnection">An SqlClient.SqlConnection object through which to use to access the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects that specify search criteria (e.g. <code>New SqlClient.SqlParameter("@ProjectName",strProjectName)</code></param>
    ''' <returns>A typed DataSet containing one record from table "tbRoles" where all of the parameter values match the field values</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRoles

        ' Make sure parameters represent field values

        Try

            ' Store list of names=values in WHERE clause
            Dim astrParams As New List(Of String)

            ' Create the SQL statement
            Dim strSQL As String = "SELECT " & _
                "[RoleID], " & _
                "[RoleName], " & _
                "[RoleDescription] " & _
                "FROM [tbRoles]"

            ' Add WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The "@" prefix is needed both for the placeholder and to derive the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE so wildcards apply; every other value, including Nothing
                ' and DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Every row that matches all parameters is returned, because the query adds no row
            ' limit. With no parameters, the whole table is returned.
            If astrParams.Count > 0 Then strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

            ' Create command  
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are attached to this command, so they cannot be
                ' held by another command's collection at the same time.
                cmdSelect.Parameters.AddRange(aspParams)
                '
                ' Create an adapter using the command
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    '
                    ' Create a typed DataSet to receive the records
                    Dim dstRoles As New clsDstbRoles

                    ' Fill the data set
                    daSelect.Fill(dstRoles, "tbRoles")

                    ' Return the data set
                    Return dstRoles
                    '
                End Using
                '
            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.GetRecord: " & _
                                           "Error retrieving data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Function

#End Region

#Region "Methods for deleting records"

    ''' <summary>Delete an existing record from the "tbRoles" table</summary>
    ''' <param name="intRoleID">Field "<code>RoleID</code>" (primary key) of the type System.Int32</param>
    ''' <exception>System.ApplicationException when an error occurs while accessing the database or data</exception>
    ''' <remarks>This method creates its own connection</remarks>
    Friend Shared Sub Delete(ByVal intRoleID As Integer)

        ' The number of affected rows is ignored, so deleting a RoleID that does not exist
        ' completes without error. Failures while opening the connection or deleting are wrapped
        ' in ApplicationException.
        Try

            ' Create the SQL statement
            Dim strSQL As String = "DELETE FROM [tbRoles] WHERE " & _
                "[RoleID] = @RoleID"

            ' Create a connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command object
                Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters
                    cmdDelete.Parameters.AddWithValue("@RoleID", intRoleID)

                    ' Execute the command
                    cmdDelete.ExecuteNonQuery()

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.Delete: " & _
                                           "Error deleting data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>Delete an existing record from the "tbRoles" table</summary>
    ''' <param name="scConnection">An existing and open SqlClient.scConnection to use when accessing the database</param>
    ''' <param name="intRoleID">Field "<code>RoleID</code>" (primary key) of the type System.Int32</param>
    ''' <exception>System.ApplicationException when an error occurs while accessing the database or data</exception>
    ''' <remarks>The connection is left open by this method</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intRoleID As Integer)

        ' The connection must already be open, and the caller is responsible for closing it. If
        ' the connection has a pending local transaction, SqlClient rejects this command because
        ' it carries no transaction; use the overload that takes one.
        Try

            ' Create the SQL statement
            Dim strSQL As String = "DELETE FROM [tbRoles] WHERE " & _
                "[RoleID] = @RoleID"

            ' Create a command object
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters
                cmdDelete.Parameters.AddWithValue("@RoleID", intRoleID)

                ' Execute the command
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.Delete: " & _
                                           "Error deleting data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>Delete an existing record from the "tbRoles" table</summary>
    ''' <param name="scConnection">An existing and open SqlClient.scConnection to use when accessing the database</param>
    ''' <param name="stTransaction">An SqlClient.SqlTransaction object through which the results are retrieved (the statement is cancelled if the transaction is rolled back)</param>
    ''' <param name="intRoleID">Field "<code>RoleID</code>" (primary key) of the type System.Int32</param>
    ''' <exception>System.ApplicationException when an error occurs while accessing the database or data</exception>
    ''' <remarks>This method enlists in the specified transaction</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intRoleID As Integer)

        ' The transaction must belong to scConnection. The delete becomes permanent only when the
        ' caller commits, and it is undone if the caller rolls back.
        Try

            ' Create the SQL statement
            Dim strSQL As String = "DELETE FROM [tbRoles] WHERE " & _
                "[RoleID] = @RoleID"

            ' Create a command
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                '  Add parameters
                cmdDelete.Parameters.AddWithValue("@RoleID", intRoleID)

                ' Execute the command
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsDbtbRoles.Delete: " & _
                                           "Error deleting data from table ""tbRoles"": " & exError.Message, exError)

        End Try

    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' This opens and closes its own connection through g_strConnectionString, so it never joins a
    ''' caller's transaction and cannot see that transaction's uncommitted changes.
    ''' </summary>
    Public Shared Function GetRoleName(ByVal intID As Integer) As String
        Dim dsRoles As New DataSet
        Dim strRoleName As String = ""
        Try
            Dim strSQL As String = "SELECT [RoleName] FROM [tbRoles] WHERE [RoleID] = @RoleID"
            Using scConnection As New SqlConnection(g_strConnectionString)
                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    scConnection.Open()
                    With cmdSelect
                        .Parameters.Add(New SqlParameter("@RoleID", intID))
                    End With
                    ' When no role has this ID, ExecuteScalar returns Nothing and CStr passes it
                    ' through, so the function returns Nothing rather than the empty string it
                    ' started with. A NULL RoleName comes back as DBNull, which CStr cannot
                    ' convert, so it is raised through the catch below.
                    strRoleName = CStr(cmdSelect.ExecuteScalar)
                    scConnection.Close()
                End Using
            End Using
        Catch ex As Exception
            ' Unlike the other methods, this catch also receives ThreadAbortException, and the
            ' original exception is not attached as InnerException. Callers get only its message
            ' text.
            Throw New Exception("clsDbtbRoles - GetRoleName: " & ex.Message)
        End Try
        Return strRoleName
    End Function

#End Region

    Partial Friend Class clsDttbRoles
        Inherits TypedTableBase(Of clsDrtbRoles)

#Region "Members"

        Private m_dcRoleID As DataColumn
        Private m_dcRoleName As DataColumn
        Private m_dcRoleDescription As DataColumn

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Initialises a new instance of the <see cref="clsDttbRoles"/> class
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "tbRoles"
            ' BeginInit and EndInit bracket the column setup so the table finishes initialising
            ' only after all three columns exist.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies table-level settings only and adds no columns. It does not call
        ''' InitVars, so the column properties return Nothing until InitVars runs. The source table
        ''' must belong to a DataSet, because its settings are compared with that DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet's value. Otherwise they are left alone, so they keep following the
            ' DataSet.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                [Namespace] = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Initialises a new instance of the <see cref="clsDttbRoles"/> class from serialized data
        ''' </summary>
        ''' <param name="info">An object containing all of the information required to serialize the table</param>
        ''' <param name="context">An object containing the source and destination of the serialized stream associated with the table</param>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the columns from the serialized data. InitVars then
            ' binds the column fields to them by name.
            MyBase.New(info, context)
            InitVars()
        End Sub

#End Region

#Region "Public Properties"

        Public ReadOnly Property RoleIDColumn() As DataColumn
            Get
                Return m_dcRoleID
            End Get
        End Property

        Public ReadOnly Property RoleNameColumn() As DataColumn
            Get
                Return m_dcRoleName
            End Get
        End Property

        Public ReadOnly Property RoleDescriptionColumn() As DataColumn
            Get
                Return m_dcRoleDescription
            End Get
        End Property

        ''' <summary>Returns the number of records in the table</summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>Gets the <see cref="clsDttbRoles" /> row at the specified index</summary>
        ''' <param name="index">The zero-based index of the row to return</param>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbRoles
            Get
                ' A row that is not a clsDrtbRoles fails this cast; NewRowFromBuilder guarantees
                ' the rows created by this table are of that type.
                Return CType(Rows(index), clsDrtbRoles)
            End Get
        End Property

#End Region

#Region "Events"

        Public Event tbRolesRowChanging As tbRolesRowChangeEventHandler
        Public Event tbRolesRowChanged As tbRolesRowChangeEventHandler
        Public Event tbRolesRowDeleting As tbRolesRowChangeEventHandler
        Public Event tbRolesRowDeleted As tbRolesRowChangeEventHandler

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Adds the specified <see cref="DataRow"/> to the table
        ''' </summary>
        ''' <param name="row">The <see cref="DataRow"/> to add</param>
        Public Overloads Sub AddtbRolesRow(ByVal row As clsDrtbRoles)
            ' The row must have been created by this table, for example through NewtbRolesRow;
            ' Rows.Add rejects a row that belongs to another table.
            Rows.Add(row)
        End Sub

        Public Overloads Function AddtbRolesRow(ByVal RoleID As Integer, ByVal RoleName As String, ByVal RoleDescription As String) As clsDrtbRoles
            Dim row As clsDrtbRoles = CType(NewRow, clsDrtbRoles)
            ' The values are placed in column order (RoleID, RoleName, RoleDescription). Assigning
            ' ItemArray and then adding the row applies the column types and null rules set in
            ' InitClass.
            Dim columnValuesArray() As Object = New Object() {RoleID, RoleName, RoleDescription}
            row.ItemArray = columnValuesArray
            Rows.Add(row)
            Return row
        End Function

        ''' <summary>
        ''' The base Clone copies the columns into a new instance created by CreateInstance.
        ''' InitVars then points the column fields at the clone's own columns; without it they would
        ''' still refer to the original table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbRoles = CType(MyBase.Clone, clsDttbRoles)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Overriding this makes Clone and Copy produce a clsDttbRoles rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbRoles
        End Function

        ''' <summary>
        ''' Columns are looked up by name. Any name here must match the name given in InitClass,
        ''' otherwise the field is left as Nothing and the matching column property returns Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcRoleID = Columns.Item("RoleID")
            m_dcRoleName = Columns.Item("RoleName")
            m_dcRoleDescription = Columns.Item("RoleDescription")
        End Sub

        Private Sub InitClass()
            ' Columns are added in the order RoleID, RoleName, RoleDescription. AddtbRolesRow
            ' fills rows by position through ItemArray, so this order and that array must change
            ' together. RoleID and RoleDescription reject nulls; RoleName accepts them.
            m_dcRoleID = New DataColumn("RoleID", GetType(System.Int32), Nothing, MappingType.Element)
            m_dcRoleID.AllowDBNull = False
            Columns.Add(m_dcRoleID)
            m_dcRoleName = New DataColumn("RoleName", GetType(System.String), Nothing, MappingType.Element)
            m_dcRoleName.AllowDBNull = True
            Columns.Add(m_dcRoleName)
            m_dcRoleDescription = New DataColumn("RoleDescription", GetType(System.String), Nothing, MappingType.Element)
            m_dcRoleDescription.AllowDBNull = False
            Columns.Add(m_dcRoleDescription)
        End Sub

        ''' <summary>
        ''' Creates a new <see cref="clsDrtbRoles">Row</see>
        ''' </summary>
        ''' <returns>The new row</returns>
        Public Function NewtbRolesRow() As clsDrtbRoles
            Return CType(NewRow, clsDrtbRoles)
        End Function

        ''' <summary>
        ''' Creates a row using specified <see cref="DataRowBuilder"/>
        ''' </summary>
        ''' <param name="builder">A <see cref="DataRowBuilder"/> object used to create a new <see cref="DataRow"/></param>
        ''' <returns>A new <see cref="DataRow"/> object</returns>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row created through NewRow is built here as a clsDrtbRoles. The casts in Item,
            ' NewtbRolesRow, AddtbRolesRow and the row-change events depend on this.
            Return New clsDrtbRoles(builder)
        End Function

        ''' <summary>Gets the <see cref="Type" /> of the expected <see cref="DataRow"/></summary>
        Protected Overrides Function GetRowType() As System.Type
            ' This row type must agree with the type NewRowFromBuilder creates.
            Return GetType(clsDrtbRoles)
        End Function

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Raises the <see cref="DataTable.RowChanged">RowChanged</see> event
        ''' </summary>
        ''' <param name="e">A <see cref="DataRowChangeEventArgs"/> that contains the event data</param>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The base handler runs first, then the typed event is raised with the row cast to
            ' clsDrtbRoles.
            RaiseEvent tbRolesRowChanged(Me, New clsDttbRolesRowChangeEventArgs(CType(e.Row, clsDrtbRoles), e.Action))
        End Sub

        ''' <summary>
        ''' Raises the <see cref="DataTable.RowChanging">RowChanging</see> event
        ''' </summary>
        ''' <param name="e">A <see cref="DataRowChangeEventArgs"/> that contains the event data</param>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' The base handler runs first, then the typed event is raised with the row cast to
            ' clsDrtbRoles.
            RaiseEvent tbRolesRowChanging(Me, New clsDttbRolesRowChangeEventArgs(CType(e.Row, clsDrtbRoles), e.Action))
        End Sub

#End Region

    End Class

End Class
