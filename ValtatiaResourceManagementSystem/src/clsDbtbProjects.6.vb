' Reads rows of the tbProjects table into typed containers: either clsDttbProjects tables, or
' clsDstbProjects data sets filled under the table name "tbProjects". Each method selects the same
' four columns. It may add a WHERE clause built from a Guid key or from caller-supplied
' SqlParameters, and may append an ORDER BY that CheckedProjectsOrderBy has screened. It then
' fills the result through a SqlDataAdapter on the caller's connection and transaction. The
' parameter-driven methods take each column name from the parameter name, so that name must be "@"
' followed by a selected column. Every failure except a thread abort surfaces as an
' ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbProjects

    '-------------------------------------------------------------------------------
    ' Return populated System.Data.DataTable based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDttbProjects

        ' Builds one condition per parameter and joins them with AND, so a row must satisfy all of
        ' them. A String value gives LIKE and anything else gives =. For example, @ProjectName =
        ' "Al%" plus a DateTime @ProjectStartTime produce WHERE [ProjectName] LIKE @ProjectName
        ' AND [ProjectStartTime] = @ProjectStartTime. With no parameters the WHERE is omitted and
        ' every row is returned.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            ' This check sits inside the Try, so its ApplicationException is caught below and
            ' wrapped again. The caller sees "clsDbtbProjects.GetDataTable: Error retrieving data
            ' from table "tbProjects": Parameter name missing leading '@'. Parameter: X", with the
            ' original as InnerException.
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            ' TypeOf is False for a DBNull or Nothing value, so such a parameter gets = rather
            ' than LIKE, and under SQL Server's default null handling = NULL matches no rows. LIKE
            ' applies SQL Server wildcards such as % and _ inside the value, so a string without
            ' them acts as an exact match.
            If TypeOf sp.Value Is String Then
                ' Trim removes '@' from both ends, so "@ProjectKey" becomes the bracketed column
                ' [ProjectKey] while the placeholder on the right keeps its "@".
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
            Else
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            End If
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            ' The command runs inside stTransaction when one is given, and SqlCommand requires
            ' that transaction to belong to scConnection.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddRange attaches the caller's own SqlParameter objects, whose names must match
                ' the placeholders written into the WHERE text above.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dttbProjects As New clsDttbProjects
                    ' Fill opens scConnection itself if it is closed and closes it afterwards, but
                    ' leaves an already open connection open. No matching rows yields an empty
                    ' table, not Nothing.
                    daSelect.Fill(dttbProjects)
                    Return dttbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing the abort unchanged keeps the general handler below from wrapping it.
            Throw
        Catch ex As Exception
            ' Wraps every other error, including the parameter-name error raised above, and keeps
            ' the original as InnerException.
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated System.Data.DataTable based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDttbProjects

        ' Uses the same LIKE/= filter construction as GetDataTableLike, followed by a mandatory
        ' ORDER BY. strOrderBy cannot be empty, because CheckedProjectsOrderBy rejects that.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            If TypeOf sp.Value Is String Then
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
            Else
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            End If
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are joined. The screened text is inserted verbatim: "ProjectName DESC" ends the
            ' query with ORDER BY ProjectName DESC.
            strSQL += " ORDER BY " + CheckedProjectsOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dttbProjects As New clsDttbProjects
                    daSelect.Fill(dttbProjects)
                    Return dttbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A rejected ORDER BY list is also reported through this wrapper, because the check
            ' runs inside the Try.
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataTable based on pk [ProjectID]
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProjectID As Guid _
        ) As clsDttbProjects

        ' Looks up rows by a single Guid through a fixed parameterised query. The result holds
        ' zero rows when no project has that ID.
        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers the SQL type from the Guid, so the parameter is sent as
                ' uniqueidentifier.
                cmdSelect.Parameters.AddWithValue("@ProjectID", guidProjectID)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dttbProjects As New clsDttbProjects
                    daSelect.Fill(dttbProjects)
                    Return dttbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataTable based on pk [ProjectID]
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProjectID As Guid _
        ) As clsDttbProjects

        Try
            ' The key filter and the ORDER BY are built in one string. CheckedProjectsOrderBy runs
            ' before the command exists, so an invalid list fails before any database call.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID ORDER BY " + CheckedProjectsOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddWithValue("@ProjectID", guidProjectID)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dttbProjects As New clsDttbProjects
                    daSelect.Fill(dttbProjects)
                    Return dttbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataTable: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction _
        ) As clsDstbProjects

        ' Unfiltered read of the whole table into a typed data set.
        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    ' Passing "tbProjects" as the source table name makes Fill put the rows into
                    ' the data set table of that name, adding that table if the data set lacks it.
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction _
        ) As clsDstbProjects

        Try
            ' With no WHERE here, the screened ORDER BY follows the FROM clause directly.
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] ORDER BY " + CheckedProjectsOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDstbProjects

        ' Unlike GetDataSetLike, this overload always compares with =. A String value such as
        ' "Al%" must therefore equal the column exactly, and its % is not a wildcard.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
        Next
        If lst.Count > 0 Then
            ' With no parameters this returns the same rows as the two-argument GetDataSet.
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDstbProjects

        ' Equality-only filter with a required ordering: the conditions come first, then the
        ' screened ORDER BY.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            strSQL += " ORDER BY " + CheckedProjectsOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDstbProjects


        ' Mirrors GetDataTableLike but fills a clsDstbProjects, so String parameters match with
        ' LIKE and all others with =.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            ' A Guid for @ProjectID takes the = branch, whereas a String holding the same Guid's
            ' text would take LIKE.
            If TypeOf sp.Value Is String Then
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
            Else
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            End If
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDstbProjects

        ' Combines the LIKE/= filter of GetDataSetLike with the ORDER BY handling of the other
        ' Sort methods.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            If TypeOf sp.Value Is String Then
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
            Else
                lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            End If
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            ' Appended after the joined conditions, or directly after FROM when no parameters were
            ' passed.
            strSQL += " ORDER BY " + CheckedProjectsOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated DataSet based on pk [ProjectID]
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProjectID As Guid _
        ) As clsDstbProjects

        ' Same key lookup as the Guid overload of GetDataTable, but the rows land in the data
        ' set's "tbProjects" table.
        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddWithValue("@ProjectID", guidProjectID)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetDataSet: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated typed DataSet
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProjectID As Guid _
        ) As clsDstbProjects

        ' Reads the project keyed by guidProjectID into a typed data set. The query and result
        ' match GetDataSet with the same Guid; only the error prefix differs.
        Try
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddWithValue("@ProjectID", guidProjectID)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetRecord: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Return populated typed DataSet based on supplied SQL WHERE fragments
    '-------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDstbProjects

        ' Equality-only filtered read like the parameter overload of GetDataSet, reported under
        ' the GetRecord prefix. Passing no parameters returns the whole table.
        Try
            Dim lst As New List(Of String)
            Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
            lst.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
        Next
        If lst.Count > 0 Then
            strSQL += " WHERE " + Join(lst.ToArray, " AND ")
        End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Dim dstbProjects As New clsDstbProjects
                    daSelect.Fill(dstbProjects, "tbProjects")
                    Return dstbProjects
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbProjects.GetRecord: " + _
                "Error retrieving data from table ""tbProjects"": " + _
                ex.Message, ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' Accept only ORDER BY lists made of this table's columns with ASC/DESC
    '-------------------------------------------------------------------------------
    Private Shared Function CheckedProjectsOrderBy(ByVal strOrderBy As String) As String

        ' Null and empty lists are refused, so every Sort method always emits a non-empty ORDER
        ' BY.
        If String.IsNullOrEmpty(strOrderBy) Then _
            Throw New ApplicationException("Invalid ORDER BY clause.")
        ' Each comma-separated item is checked on its own. A trailing comma leaves an empty item
        ' that fails the pattern, so "ProjectName," is rejected.
        For Each strItem As String In strOrderBy.Split(","c)
            ' An item may have surrounding whitespace, an optional tbProjects qualifier, one of
            ' the four selected column names with or without brackets, and an optional ASC or
            ' DESC, all case-insensitive. " [tbProjects].[ProjectKey] desc" passes. "ProjectKey;
            ' DELETE" and "Budget" fail, because the anchors forbid extra text and any other
            ' column.
            If Not Regex.IsMatch(strItem, _
                    "^\s*(\[?tbProjects\]?\.)?\[?(ProjectID|ProjectKey|ProjectName|ProjectStartTime)\]?(\s+(ASC|DESC))?\s*$", _
                    RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
        Next
        ' The original string is returned unchanged, not normalised, so accepted spacing and
        ' casing reach the SQL text as given.
        Return strOrderBy

    End Function

End Class
