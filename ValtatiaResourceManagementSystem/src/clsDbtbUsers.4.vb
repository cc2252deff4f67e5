' Reads rows of the tbUsers table with SqlClient and returns them as typed datasets, typed tables
' or single typed rows. Every filtered query builds its WHERE clause from the caller's
' SqlParameter objects: each parameter name, minus its '@', is checked against the fixed column
' list by GetColumnName and becomes one AND-joined condition. Sort strings pass through
' GetOrderByClause, which checks them the same way, so only known column names and the words ASC
' or DESC ever reach the SQL text. The DataSet methods open and dispose their own connection from
' the shared connection string, while the DataRow and DataTable methods run on a connection the
' caller supplies and leave it to the caller. Failures other than thread aborts are rethrown as
' ApplicationException with the method name prefixed and the original kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbtbUsers

#Region " Get DataSet (Like) Methods "

    ''' <summary>
    ''' Fills a new dataset with the rows matching all given parameters, using LIKE for string
    ''' values and equality for every other value. With no parameters the WHERE clause is omitted
    ''' and the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names must carry the '@' because the same name is both the SQL placeholder and,
                ' once trimmed, the column lookup key.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Wildcards are not added here, so a string value without % or _ matches like
                ' equality; for example @Username = "jo%" yields "[Username] LIKE @Username" and
                ' finds names starting with "jo".
                If TypeOf spParam.Value Is String Then
                    ' Trim("@"c) strips '@' from both ends, and GetColumnName returns the
                    ' canonical spelling or throws, so "@username" becomes "[Username]".
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so two parameters give "WHERE [Username] LIKE
            ' @Username AND [IsActive] = @IsActive".
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")


            ' This connection is created, opened and disposed inside the method, so the caller
            ' does not manage it.
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' The caller's own parameter objects are attached to the command, and their
                    ' names must match the placeholders written into the WHERE clause above.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDstbUsers()
                        ' The rows land in the dataset under the table name "tbUsers".
                        sdaDataAdapter.Fill(GetDataSetLike, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw

        Catch CurrentException As Exception

            ' Wraps any other failure, including the validation exceptions thrown above, keeping
            ' the original as InnerException.
            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, plus an ORDER BY built from strOrderBy. A null or
    ''' malformed sort string throws before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            ' ORDER BY is appended after the optional WHERE, and GetOrderByClause rebuilds it from
            ' validated column names rather than copying the caller's text.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetDataSetLikeSort, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

#End Region

#Region " Get DataSet Methods "

    ''' <summary>
    ''' Fetches the row with the given UserID into a new dataset. If no row matches, the dataset
    ''' table is simply empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal guidUserID As Guid) As clsDstbUsers

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID"

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddWithValue("@UserID", guidUserID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetDataSet, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Same lookup by UserID with a validated ORDER BY appended.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidUserID As Guid) As clsDstbUsers

        Try

            Dim strSQL As String
            ' With an equality filter on UserID the ORDER BY only matters if more than one row
            ' shares that value.
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID ORDER BY " & GetOrderByClause(strOrderBy)

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddWithValue("@UserID", guidUserID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetDataSetSort, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

#End Region

#Region " Get Record Methods "

    ''' <summary>
    ''' Runs the same query as GetDataSet(Guid) and returns its result as a dataset, empty when
    ''' nothing matches.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidUserID As Guid) As clsDstbUsers

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID"

            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddWithValue("@UserID", guidUserID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetRecord, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Unlike GetRecordLike, every parameter becomes an equality test whatever its value type, so
    ''' string values are matched exactly rather than as patterns.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Column names still go through GetColumnName, so an unknown parameter name throws
                ' before the query runs.
                strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")


            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetRecord, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Identical in behavior to GetDataSetLike: string values use LIKE, others use equality, all
    ''' conditions joined with AND.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbUsers

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")


            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDstbUsers()
                        sdaDataAdapter.Fill(GetRecordLike, "tbUsers")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

#End Region

#Region " Get DataRow Methods "

    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. The
    ''' caller's connection is used as given; SqlDataAdapter.Fill opens a closed connection and
    ''' closes it afterwards, and leaves an already open one open.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrtbUsers

        ' Starting from Nothing means an empty result comes back as Nothing rather than an error.
        GetDataRow = Nothing

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            ' No ORDER BY is given, so which row counts as the first one is up to the database.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDttbUsers()
                        ' The whole result set is loaded into the typed table even though only one
                        ' row is kept.
                        sdaDataAdapter.Fill(dtDataTable)

                        ' Only the first row is returned; any further matches are dropped without
                        ' notice.
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrtbUsers)
                        End If

                    End Using

                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Equality-only filter like GetRecord(ParamArray), run on the caller's connection, returning
    ''' the first matching row or Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbUsers

        GetDataRow = Nothing

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDttbUsers()
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrtbUsers)
                        End If

                    End Using

                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' LIKE-for-strings filter as in GetDataSetLike, run on the caller's connection, returning the
    ''' first matching row or Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbUsers

        GetDataRowLike = Nothing

        Try

            Dim strWhereClause As New List(Of String)

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDttbUsers()
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtDataTable.Rows(0), clsDrtbUsers)
                        End If

                    End Using

                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one user by UserID on the caller's connection and returns that row, or Nothing if
    ''' none matches.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidUserID As Guid) As clsDrtbUsers

        GetDataRow = Nothing

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] WHERE [UserID] = @UserID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.Parameters.AddWithValue("@UserID", guidUserID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDttbUsers()
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrtbUsers)
                        End If

                    End Using

                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

#End Region

#Region " Get DataTable Methods "

    ''' <summary>
    ''' Loads the entire tbUsers table into a new typed table over the caller's connection, with no
    ''' filter or order.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDttbUsers

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers]"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDttbUsers()
                    ' The table is created before Fill, so an empty table yields an empty typed
                    ' table rather than Nothing.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

    ''' <summary>
    ''' Loads the entire table sorted by the validated strOrderBy over the caller's connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDttbUsers

        Try

            Dim strSQL As String
            strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbUsers] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDttbUsers()
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using

            End Using

        Catch ThreadAbortException As System.Threading.ThreadAbortException

            Throw

        Catch CurrentException As Exception

            Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & CurrentException.Message, CurrentException)

        End Try

    End Function

#End Region

#Region " Column Name Methods "

    ''' <summary>
    ''' The only column names allowed into generated SQL, in the same order as the SELECT lists
    ''' above. A column added to those queries must also be added here before it can be filtered or
    ''' sorted on.
    ''' </summary>
    Private Shared ReadOnly m_astrColumnNames() As String = {"UserID", "RoleID", "Username", "Password", "FirstName", "LastName", "PositionDescription", "IsActive", "CreatedDate", "ModifiedDate"}

    ''' <summary>
    ''' Maps a name to its canonical column spelling with a case-insensitive search of
    ''' m_astrColumnNames, so "isactive" returns "IsActive".
    ''' </summary>
    Private Shared Function GetColumnName(ByVal strName As String) As String

        For Each strColumnName As String In m_astrColumnNames
            ' Returning the stored spelling rather than the input keeps the caller's text out of
            ' the generated SQL.
            If String.Equals(strColumnName, strName, StringComparison.OrdinalIgnoreCase) Then Return strColumnName
        Next

        ' Any name not in the list stops the query here, including an empty name left after
        ' trimming "@" alone.
        Throw New ApplicationException("Unknown column name: " & strName)

    End Function

    ''' <summary>
    ''' Turns a comma-separated sort string into a checked ORDER BY list. Each term is a column,
    ''' optionally prefixed with tbUsers. or [tbUsers]. and optionally in brackets, followed by an
    ''' optional ASC or DESC. For example "lastname desc, tbUsers.[FirstName]" becomes "[LastName]
    ''' DESC, [FirstName]".
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String

        ' An empty string does not hit this check but still fails below, because splitting it
        ' gives one empty term.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Sort order missing.")

        Dim lstTerms As New List(Of String)

        ' Each comma-separated piece is checked on its own, so a trailing comma as in "LastName,"
        ' produces an empty term that throws.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed tolerates extra whitespace,
            ' so "LastName   DESC" gives two parts.
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One part means a bare column and two mean column plus direction; anything else, such
            ' as "LastName DESC NULLS", is rejected.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                ' The direction is matched case-insensitively and always written back in upper
                ' case.
                If astrParts(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf astrParts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            End If

            Dim strColumn As String = astrParts(0)
            ' The bracketed prefix is tested first; after either prefix is removed the remainder
            ' may still be bracketed, which the next step handles.
            If strColumn.StartsWith("[tbUsers].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("[tbUsers].".Length)
            ElseIf strColumn.StartsWith("tbUsers.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("tbUsers.".Length)
            End If
            ' The length check keeps a lone "[" from being cut to an invalid substring; it is
            ' instead left for GetColumnName to reject.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The column is re-bracketed with its canonical name, so the term "[lastname] asc" is
            ' emitted as "[LastName] ASC".
            lstTerms.Add("[" & GetColumnName(strColumn) & "]" & strDirection)
        Next

        ' Terms keep the caller's order, so the first term is the primary sort key.
        Return Join(lstTerms.ToArray, ", ")

    End Function

#End Region

End Class
