Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbProjects
#Region "Data Entities"
    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering over table's columns.
    ''' </summary>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters.</returns>
    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                ' Checked separately from the full pattern so that a missing "@" gets its own
                ' message; both failures end up wrapped by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' The parameter name doubles as the column name, so "@ProjectKey" becomes
                ' "[ProjectKey] = @ProjectKey". A name that is not a column of tbProjects passes
                ' validation here but fails on the server and comes back as the wrapped
                ' ApplicationException.
                strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                ' Conditions are joined with AND only, e.g. "[ProjectKey] = @ProjectKey AND
                ' [ProjectName] = @ProjectName". With no parameters there is no WHERE and every
                ' row of the table is returned.
                strSQL &= " WHERE " & strJoinWhere
            End If

            ' A new connection is opened and disposed on every call, using the global connection
            ' string.
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' parameter can belong to only one parameter collection, so each call needs
                    ' instances not already added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        ' The source table name must match the typed dataset's table so the rows
                        ' land in it rather than in an added untyped table.
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                ' Runs on the success path only; if anything throws, the Using block still
                ' disposes the connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a data error by the wrapper below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original as inner exception, including the
            ' validation errors thrown above. Callers therefore see ApplicationException in all
            ' cases.
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        ' Reached only after Fill succeeded; every failure path throws, so the result is never
        ' Nothing. A filter with no matches gives a dataset whose table is empty.
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering over table's columns and sorting on given column's names.
    ''' </summary>
    ''' <param name="strOrderBy">Columns' name list comma separated in order to compose the order by clause.</param>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters</returns>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Same name-to-column mapping as in GetDataSet, e.g. "@ProjectName" becomes
                ' "[ProjectName] = @ProjectName".
                strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If
            ' strOrderBy is appended as raw SQL text, so it must pass this check before
            ' concatenation. A null or blank value is rejected, so the sort overloads always need
            ' at least one column.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering over table's columns.
    ''' </summary>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters. Parameters of STRING type uses value like comparison.</returns>
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Only a String value switches to LIKE, and the caller supplies any wildcards.
                ' "Alpha%" matches by prefix, while "Alpha" behaves much like an exact match. An
                ' underscore or "[" inside the value is read as a LIKE wildcard, not a literal. A
                ' DBNull value takes the = branch and, under SQL Server's default ANSI_NULLS,
                ' matches no rows.
                If TypeOf spParam.Value Is String Then
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering over table's columns and sorting on given column's names.
    ''' </summary>
    ''' <param name="strOrderBy">Columns' name list comma separated in order to compose the order by clause.</param>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters. Parameters of STRING type uses value like comparison.</returns>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values use LIKE with caller-supplied
                ' wildcards, and all other values use =.
                If TypeOf spParam.Value Is String Then
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If
            ' Validated after the WHERE is built but before the clause is appended, so unchecked
            ' text never reaches the command.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function
#End Region

#Region "Table"
    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering with parameters.
    ''' </summary>
    ''' <param name="guidProjectID">ProjectID parameter filter.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters.</returns>
    Friend Overloads Shared Function GetDataSet(ByVal guidProjectID As System.Guid) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String

            ' Fixed SQL with a single placeholder; nothing from the caller enters the text, so no
            ' name validation is needed.
            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' AddWithValue infers the type from the Guid, so the value is sent as
                    ' uniqueidentifier.
                    scCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset of tbProjects records filtering with parameters. It also sort data.
    ''' </summary>
    ''' <param name="strOrderBy">Columns' name list comma separated in order to compose the order by clause.</param>
    ''' <param name="guidProjectID">ProjectID parameter filter.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters.</returns>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidProjectID As System.Guid) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String

            ' Checked before the SQL is built, since the clause is concatenated as raw text.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID" & " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a table of tbProjects record filtering with its primary key columns. Only one record will be returned.
    ''' </summary>
    ''' <param name="guidProjectID">ProjectID primary key for field.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtering with given parameters. Only one record will be returned.</returns>
    Friend Overloads Shared Function GetRecord(ByVal guidProjectID As System.Guid) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String

            ' At most one row results only if ProjectID is unique in tbProjects; the query itself
            ' adds no row limit.
            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset with the record satisfing the where conditions passed as aspParam. The function open and close connection with sql server.
    ''' </summary>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters. Only one record will be returned.</returns>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            ' Any filter is accepted and the dataset holds every matching row. A single row
            ' follows only when the filter hits a unique column.
            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a dataset with the record satisfing the where conditions passed as aspParam. The function open and close connection with sql server. the values passed as STRING uses like comparison.
    ''' </summary>
    ''' <param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a strong typed clsDstbProjects dataset instance which contains one table (tbProjects) filtered with given parameters. Only one record will be returned.</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Dim dstTemp As clsDstbProjects
        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values use LIKE, and all other values use =.
                If TypeOf spParam.Value Is String Then
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dstTemp = New clsDstbProjects
                        sdpAdapter.Fill(dstTemp, "tbProjects")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return dstTemp
    End Function

    ''' <summary>
    ''' Populate a DataTable with the first record of the table keeping opened sql connection.
    ''' </summary>
    ''' <param name="scConnection">Opened SqlConnection to perform the query.</param>
    ''' <returns>Return a clsDrtbProjects items or nothing if the table doesn't contains record.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbtbProjects.clsDrtbProjects
        ' Stays Nothing when no row is found; callers must check for it.
        Dim drItem As clsDbtbProjects.clsDrtbProjects = Nothing

        Try
            Dim strSQL As String

            ' The whole table is read and only the first row is kept. With no ORDER BY, which row
            ' comes first is up to the server.
            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
            ' The caller owns the connection: it is used as passed and is never closed or disposed
            ' here.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                Using sdpAdapter As New SqlDataAdapter(scCommand)
                    Using dttItem As New clsDttbProjects
                        sdpAdapter.Fill(dttItem)
                        If dttItem.Rows.Count > 0 Then
                            ' The typed table creates clsDrtbProjects rows, so this cast holds for
                            ' any row it holds.
                            drItem = DirectCast(dttItem.Rows(0), clsDrtbProjects)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return drItem
    End Function

    ''' <summary>
    ''' Populate a DataTable with the record satisfing the where conditions passed as arrParams keeping opened sql connection.
    ''' </summary>
    ''' <param name="scConnection">Opened SqlConnection to perform the query.</param><param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a clsDrtbProjects items or nothing if the table doesn't contains record.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbtbProjects.clsDrtbProjects
        Dim drItem As clsDbtbProjects.clsDrtbProjects = Nothing

        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If

            ' Runs on the caller's connection, which is left as it was. The parameters are
            ' attached to this command as in GetDataSet, so fresh instances are needed per call.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdpAdapter As New SqlDataAdapter(scCommand)
                    Using dttItem As New clsDttbProjects
                        sdpAdapter.Fill(dttItem)
                        ' With several matches only the first is returned, in whatever order the
                        ' server produced.
                        If dttItem.Rows.Count > 0 Then
                            drItem = DirectCast(dttItem.Rows(0), clsDrtbProjects)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return drItem
    End Function

    ''' <summary>
    ''' Populate a DataTable with the record satisfing the where conditions passed as arrParams keeping opened sql connection. String values uses LIKE condition.
    ''' </summary>
    ''' <param name="scConnection">Opened SqlConnection to perform the query.</param><param name="aspParams">Parameters array. You can compose a list of SqlParameter instance witch will be sent to server to filter data.</param>
    ''' <returns>Return a clsDrtbProjects items or nothing if the table doesn't contains record.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbtbProjects.clsDrtbProjects
        Dim drItem As clsDbtbProjects.clsDrtbProjects = Nothing

        Try
            Dim strSQL As String
            Dim strConcatWhere As New List(Of String)
            Dim strJoinWhere As String
            Dim spParam As SqlParameter

            strSQL = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            ' Compose the where clausole
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values use LIKE with caller-supplied
                ' wildcards, and all other values use =.
                If TypeOf spParam.Value Is String Then
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strConcatWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strConcatWhere.Count > 0 Then
                strJoinWhere = String.Join(" AND ", strConcatWhere.ToArray)
                strSQL &= " WHERE " & strJoinWhere
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdpAdapter As New SqlDataAdapter(scCommand)
                    Using dttItem As New clsDttbProjects
                        sdpAdapter.Fill(dttItem)
                        If dttItem.Rows.Count > 0 Then
                            ' With several matches only the first is returned, in server order.
                            ' Nothing is returned when none match.
                            drItem = DirectCast(dttItem.Rows(0), clsDrtbProjects)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
        End Try
        Return drItem
    End Function
#End Region

    ''' <summary>
    ''' Checks that a parameter name is a plain identifier that can be used as a column name.
    ''' </summary>
    Private Shared Function IsSafeParameterName(ByVal strName As String) As Boolean
        ' Only word characters after a single leading "@" pass, so "@ProjectKey" is accepted while
        ' "@Project Key", "@a]b" or "@@x" are rejected. This keeps the bracketed column name in
        ' the generated WHERE text from being closed early. A null name returns False.
        Return strName IsNot Nothing AndAlso Regex.IsMatch(strName, "^@\w+$")
    End Function

    ''' <summary>
    ''' Checks that an order by clause is a comma separated list of column names with optional ASC or DESC.
    ''' </summary>
    Private Shared Function IsSafeOrderByClause(ByVal strOrderBy As String) As Boolean
        ' Null, empty or whitespace-only clauses are rejected outright, before any splitting.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Return False
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each comma separated item must be an optional "qualifier." prefix, then a column
            ' name with optional square brackets, then an optional ASC or DESC in any case.
            ' "ProjectName desc, [tbProjects].[ProjectStartTime]" passes. An empty item from
            ' "a,,b", a trailing comma, or any item with a semicolon, quote or parenthesis fails.
            If Not Regex.IsMatch(strItem.Trim(), "^(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then Return False
        Next
        Return True
    End Function

End Class
