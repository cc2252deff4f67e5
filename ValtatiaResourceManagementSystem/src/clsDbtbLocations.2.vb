' Runs parameterized UPDATE and SELECT statements against the tbLocations table, returning results
' as typed clsDttbLocations tables or clsDrtbLocations rows. The Update overloads run on a
' connection the caller owns, which must already be open, and some also take a transaction. They
' either write every non-key column from explicit arguments or build the SET list from the names
' of SqlParameters the caller passes. The read methods open their own connection from
' mdlDeclaration.g_strConnectionString, fill a new clsDttbLocations and return it or its first
' row. Every method re-throws ThreadAbortException unchanged and wraps any other error in an
' ApplicationException whose message names the table. The parameter-array overloads rely on each
' parameter name being a tbLocations column name prefixed with '@'.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbtbLocations

#Region "Database Access Methods"
    ''' <summary>
    ''' Overwrites all eight non-key columns of the row whose LocationID matches, using the caller's
    ''' connection as it stands. If no row has that LocationID the statement affects nothing and no
    ''' error is raised, because the affected-row count from ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Integer?, _
        ByVal decLatitude As Decimal?, _
        ByVal decLongitude As Decimal?, _
        ByVal blnIsActive As Boolean)

        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [tbLocations] SET " & _
                "[LocationName] = @LocationName, " & _
                "[StreetAddress2] = @StreetAddress2, " & _
                "[Suburb] = @Suburb, " & _
                "[State] = @State, " & _
                "[PostCode] = @PostCode, " & _
                "[Latitude] = @Latitude, " & _
                "[Longitude] = @Longitude, " & _
                "[IsActive] = @IsActive " & _
                "WHERE [LocationID] = @LocationID"
            ' The Using disposes only the command. The connection stays open and remains the
            ' caller's to close.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                ' ADO.NET treats a parameter whose Value is Nothing as not supplied and the
                ' statement fails, so a null argument is sent as DBNull to store SQL NULL in the
                ' column.
                If strLocationName Is Nothing Then
                    cmdToExecute.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    cmdToExecute.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    cmdToExecute.Parameters.Add("@State", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                ' For a nullable Integer, Is Nothing is true when it has no value, so an empty
                ' PostCode becomes SQL NULL rather than zero.
                If intPostCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@PostCode", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    cmdToExecute.Parameters.Add("@Latitude", SqlDbType.[Decimal]).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Latitude", SqlDbType.[Decimal]).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    cmdToExecute.Parameters.Add("@Longitude", SqlDbType.[Decimal]).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Longitude", SqlDbType.[Decimal]).Value = decLongitude
                End If
                ' IsActive is a plain Boolean, so this column is always written as 0 or 1 and
                ' never NULL.
                cmdToExecute.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            ' Re-thrown as-is so the general handler below does not wrap a thread abort into an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, so callers can still reach the
            ' SqlException and its error number.
            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal guidLocationID As Guid, _
        ByVal ParamArray aspParams As SqlParameter() _
    )

        Dim lstParams As New List(Of String)
        Dim strSQL As String

        Try

            For Each spParam As SqlParameter In aspParams
                ' Only the leading '@' is checked. The rest of the name is placed in the statement
                ' text as a bracketed column name, so it must match a tbLocations column exactly,
                ' or the server reports an invalid column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart drops the '@' to form the column name, while the parameter keeps its
                ' full name as the placeholder. For example, "@State" becomes "[State] = @State".
                lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [tbLocations] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [LocationID] = @LocationID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' @LocationID is added by this method for the WHERE clause, so callers pass only
                ' the columns to change.
                cmdToExecute.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same full-row update as the first overload, but the command runs inside the caller's
    ''' transaction. SqlClient refuses to run a command without its transaction on a connection that
    ''' has a pending local transaction. Committing or rolling back stays with the caller.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidLocationID As Guid, _
        ByVal strLocationName As String, _
        ByVal strStreetAddress2 As String, _
        ByVal strSuburb As String, _
        ByVal strState As String, _
        ByVal intPostCode As Integer?, _
        ByVal decLatitude As Decimal?, _
        ByVal decLongitude As Decimal?, _
        ByVal blnIsActive As Boolean)

        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [tbLocations] SET " & _
                "[LocationName] = @LocationName, " & _
                "[StreetAddress2] = @StreetAddress2, " & _
                "[Suburb] = @Suburb, " & _
                "[State] = @State, " & _
                "[PostCode] = @PostCode, " & _
                "[Latitude] = @Latitude, " & _
                "[Longitude] = @Longitude, " & _
                "[IsActive] = @IsActive " & _
                "WHERE [LocationID] = @LocationID"
            ' Passing stTransaction here enlists the command, so the change is undone if the
            ' caller rolls back.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                If strLocationName Is Nothing Then
                    cmdToExecute.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@LocationName", SqlDbType.NVarChar).Value = strLocationName
                End If
                If strStreetAddress2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@StreetAddress2", SqlDbType.NVarChar).Value = strStreetAddress2
                End If
                If strSuburb Is Nothing Then
                    cmdToExecute.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Suburb", SqlDbType.NVarChar).Value = strSuburb
                End If
                If strState Is Nothing Then
                    cmdToExecute.Parameters.Add("@State", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@State", SqlDbType.NVarChar).Value = strState
                End If
                If intPostCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@PostCode", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PostCode", SqlDbType.Int).Value = intPostCode
                End If
                If decLatitude Is Nothing Then
                    cmdToExecute.Parameters.Add("@Latitude", SqlDbType.[Decimal]).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Latitude", SqlDbType.[Decimal]).Value = decLatitude
                End If
                If decLongitude Is Nothing Then
                    cmdToExecute.Parameters.Add("@Longitude", SqlDbType.[Decimal]).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@Longitude", SqlDbType.[Decimal]).Value = decLongitude
                End If
                cmdToExecute.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-enlisted form of the partial update. It builds the same SET list from the
    ''' parameter names and has the same empty-list and naming rules.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidLocationID As Guid, _
        ByVal ParamArray aspParams As SqlParameter() _
    )

        Dim lstParams As New List(Of String)
        Dim strSQL As String

        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@Latitude" becomes "[Latitude] = @Latitude". The entries are
                ' joined with ", " in the order the parameters were passed.
                lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [tbLocations] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [LocationID] = @LocationID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.Update: Error updating record in table ""tbLocations"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. There is no
    ''' ORDER BY, so which row comes first is whatever order the server returns.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbtbLocations.clsDrtbLocations

        Dim drtbLocations As clsDbtbLocations.clsDrtbLocations = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
            ' A fresh connection is opened per call and closed when the Using ends, even if Fill
            ' throws.
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtbLocations As New clsDttbLocations()

                            adpAdapter.Fill(dtbLocations)

                            If dtbLocations.Rows.Count > 0 Then
                                ' The cast relies on clsDttbLocations producing clsDrtbLocations
                                ' rows. An InvalidCastException here would reach the caller
                                ' wrapped by the handler below.
                                drtbLocations = DirectCast(dtbLocations.Rows(0), clsDrtbLocations)
                            End If

                        End Using
                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return drtbLocations

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDbtbLocations.clsDrtbLocations

        Dim drtbLocations As clsDbtbLocations.clsDrtbLocations = Nothing
        Dim lstParams As List(Of String)
        Dim strSQL As String

        Try

            lstParams = New List(Of String)
            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@Suburb" becomes the column
                ' "[Suburb]". A parameter whose value is DBNull yields "= NULL", which matches no
                ' row under the default ANSI null handling.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then
                ' Join here is the Visual Basic string Join. Every condition is combined with AND,
                ' so each added parameter narrows the match.
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    ' The parameters are added after the text is built, so each placeholder in the
                    ' WHERE clause finds its value by the same name.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtbLocations As New clsDttbLocations()

                            adpAdapter.Fill(dtbLocations)

                            If dtbLocations.Rows.Count > 0 Then
                                drtbLocations = DirectCast(dtbLocations.Rows(0), clsDrtbLocations)
                            End If

                        End Using
                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return drtbLocations

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDbtbLocations.clsDrtbLocations

        Dim drtbLocations As clsDbtbLocations.clsDrtbLocations = Nothing
        Dim lstParams As List(Of String)
        Dim strSQL As String

        Try

            lstParams = New List(Of String)
            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the type of Value, not on SqlDbType. A string-typed
                ' parameter holding DBNull therefore falls to the "=" branch.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtbLocations As New clsDttbLocations()

                            adpAdapter.Fill(dtbLocations)

                            If dtbLocations.Rows.Count > 0 Then
                                drtbLocations = DirectCast(dtbLocations.Rows(0), clsDrtbLocations)
                            End If

                        End Using
                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return drtbLocations

    End Function

    ''' <summary>
    ''' Fetches the row with the given LocationID, or Nothing when none exists. If several rows
    ''' shared the ID, only the first returned would be used.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal guidLocationID As Guid) As clsDbtbLocations.clsDrtbLocations

        Dim drtbLocations As clsDbtbLocations.clsDrtbLocations = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] WHERE [LocationID] = @LocationID"
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    ' AddWithValue infers the UniqueIdentifier type from the Guid, matching the
                    ' explicit type used by the Update overloads.
                    cmdToExecute.Parameters.AddWithValue("@LocationID", guidLocationID)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtbLocations As New clsDttbLocations()

                            adpAdapter.Fill(dtbLocations)

                            If dtbLocations.Rows.Count > 0 Then
                                drtbLocations = DirectCast(dtbLocations.Rows(0), clsDrtbLocations)
                            End If

                        End Using
                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return drtbLocations

    End Function

    ''' <summary>
    ''' Returns every row of tbLocations in server order. An empty table yields an empty
    ''' clsDttbLocations, never Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDbtbLocations.clsDttbLocations

        Dim dtbLocations As clsDbtbLocations.clsDttbLocations
        Dim strSQL As String

        Try

            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)

                        ' The table is created inside the Try. If anything fails, the method
                        ' throws instead of returning an unassigned variable.
                        dtbLocations = New clsDttbLocations()
                        adpAdapter.Fill(dtbLocations)

                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return dtbLocations

    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy after checking it against the known column list. Each
    ''' comma-separated part must be a column name, optionally in brackets and in any letter case,
    ''' followed optionally by ASC or DESC. "suburb DESC, [PostCode]" passes, while "Suburb DESC
    ''' NULLS" or "Name" fail.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbtbLocations.clsDttbLocations

        Dim dtbLocations As clsDbtbLocations.clsDttbLocations
        Dim strSQL As String
        ' The columns that may appear in a sort expression. These are the same columns the SELECT
        ' returns.
        Dim astrColumns As String() = {"LocationID", "LocationName", "StreetAddress2", "Suburb", "State", "PostCode", "Latitude", "Longitude", "IsActive"}

        Try

            ' An empty strOrderBy splits into one empty part with no words and fails the check. A
            ' Nothing strOrderBy throws NullReferenceException. Both are inside the Try and so
            ' come back wrapped.
            For Each strPart As String In strOrderBy.Split(","c)
                Dim astrWords As String() = strPart.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                ' FirstOrDefault returns the matching column name or Nothing, and IndexOf of
                ' Nothing is -1 because no array entry is Nothing, so an unknown column fails.
                ' Trim strips bracket characters from both ends of the first word before
                ' comparing.
                If astrWords.Length < 1 OrElse astrWords.Length > 2 _
                    OrElse Array.IndexOf(astrColumns, astrColumns.FirstOrDefault(Function(c) String.Equals(c, astrWords(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase))) < 0 _
                    OrElse (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                    ' Thrown inside the Try, so the general handler wraps it. The caller sees
                    ' "clsDbtbLocations.GetDataTable: Error retrieving data from table
                    ' "tbLocations": Invalid sort expression: ...".
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            Next
            ' The validated string is appended verbatim, so the text that was checked is exactly
            ' the text executed, spacing and case included.
            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] ORDER BY " & strOrderBy
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)

                        dtbLocations = New clsDttbLocations()
                        adpAdapter.Fill(dtbLocations)

                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return dtbLocations

    End Function

    ''' <summary>
    ''' Returns all rows matching every supplied parameter by equality, joined with AND, or the
    ''' whole table when none are passed. No match gives an empty table rather than Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDbtbLocations.clsDttbLocations

        Dim dtbLocations As clsDbtbLocations.clsDttbLocations
        Dim lstParams As List(Of String)
        Dim strSQL As String

        Try

            lstParams = New List(Of String)
            strSQL = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Built the same way as in GetDataRow. For example, "@IsActive" becomes
                ' "[IsActive] = @IsActive".
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using conConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)

                conConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, conConnection)

                    ' The same parameter objects named in the WHERE clause supply its values, so
                    ' names and placeholders always agree.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)

                        dtbLocations = New clsDttbLocations()
                        adpAdapter.Fill(dtbLocations)

                    End Using

                End Using

                conConnection.Close()

            End Using

        Catch Thx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message names GetDataTable, and the server or validation error is carried as
            ' InnerException.
            Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & ex.Message, ex)

        End Try

        Return dtbLocations

    End Function

#End Region

End Class
