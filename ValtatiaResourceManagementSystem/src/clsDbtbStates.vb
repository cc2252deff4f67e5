''' <summary>
''' Data class over table tbStates (StateID, StateName, IsActive): the sorted list the screens' drop-downs
''' bind and the update the state screen uses to retire a row.
''' </summary>
Partial Friend NotInheritable Class clsDbtbStates

#Region " GetDataTableSort "

    ''' <summary>
    ''' Returns every row of tbStates, retired ones included, in the order given. The order text is
    ''' spliced into the SQL, so it is checked first: each comma-separated term must be a column of
    ''' tbStates, optionally bracketed, with an optional ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Column names and sort directions, e.g. "StateName ASC".</param>
    ''' <returns>A DataTable with the rows in the requested order.</returns>
    ''' <exception cref="ApplicationException">Thrown when the order is refused or the query fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable

        Dim dtStates As DataTable

        Try
            Dim strSQL As String = "SELECT [StateID], [StateName], [IsActive] FROM [tbStates] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtStates = New DataTable("tbStates")
                        sdaAdapter.Fill(dtStates)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbStates.GetDataTableSort: Error retrieving data from table ""tbStates"": " & ex.Message, ex)
        End Try

        Return dtStates

    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Sets only the columns named by the parameters on the row with the given StateID; every other
    ''' column keeps its value. Each parameter name, minus its '@', is the column name, e.g.
    ''' "@IsActive" gives "[IsActive] = @IsActive".
    ''' </summary>
    ''' <param name="guidStateID">Key of the row to update.</param>
    ''' <param name="aspParams">One SqlParameter per column to set, each named "@" plus the column.</param>
    ''' <exception cref="ApplicationException">Thrown when a name lacks its '@' or the update fails.</exception>
    Friend Shared Sub Update(ByVal guidStateID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim lstrFields As New List(Of String)
        Dim strSQL As String

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSQL = "UPDATE [tbStates] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [StateID] = @StateID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@StateID", SqlDbType.UniqueIdentifier).Value = guidStateID
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbStates.Update: Error updating record in table ""tbStates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Rebuilds an ORDER BY list from the columns of tbStates. A term that is not a known column with
    ''' an optional ASC or DESC throws ArgumentException; Nothing fails on Split.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        Dim astrColumns() As String = {"StateID", "StateName", "IsActive"}
        Dim lstrTerms As New List(Of String)

        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strName As String = astrParts(0).Trim("["c, "]"c)
            Dim strColumn As String = Array.Find(astrColumns, Function(strCol As String) String.Equals(strCol, strName, StringComparison.OrdinalIgnoreCase))
            If strColumn Is Nothing Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strTermSql As String = "[" & strColumn & "]"
            If astrParts.Length = 2 Then
                If Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                End If
                strTermSql &= " " & astrParts(1).ToUpperInvariant()
            End If
            lstrTerms.Add(strTermSql)
        Next

        Return String.Join(", ", lstrTerms.ToArray())

    End Function

#End Region

End Class
