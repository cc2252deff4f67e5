Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Reflection

Partial Friend NotInheritable Class clsDbtbDocs

    ''' <summary>
    ''' Whitelist of sortable columns. A sort name is accepted only if it matches one of these,
    ''' ignoring case, and the SQL always uses the spelling from this list, never the caller's text.
    ''' A new column becomes sortable only after it is added here.
    ''' </summary>
    Private Shared ReadOnly s_astrSortColumns() As String = {"DocID", "DocName", "DocData", "IsActive"}

    ' Builds an ORDER BY list from a comma separated list of column names of tbDocs,
    ' each optionally bracketed and optionally followed by ASC or DESC.
    Private Shared Function BuildOrderBy(strOrderBy As String) As String
        ' Null or empty input is rejected rather than giving an empty clause, because callers have
        ' already appended " ORDER BY " to their SQL.
        If String.IsNullOrEmpty(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Dim lstItems As New List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            ' Runs of spaces, tabs and line breaks count as one separator. An empty item, as in
            ' "DocName,,DocID" or a trailing comma, splits to zero parts and is rejected. Three or
            ' more parts, such as "DocName DESC x", are rejected too.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Only a name with at least one character between the brackets is unwrapped, so
            ' "[DocName]" becomes "DocName". "[]" stays as it is and fails the lookup below.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Array.Find returns Nothing when no whitelist entry matches, which the next line
            ' turns into an error.
            Dim strMatch As String = Array.Find(s_astrSortColumns, Function(c As String) String.Equals(c, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The whitelist spelling is re-bracketed, so the caller's casing and brackets never
            ' reach the SQL.
            Dim strSortItem As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Only ASC or DESC, in any case, may follow a column. With no direction the item
                ' is left without one, and SQL Server then sorts ascending.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strSortItem &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strSortItem &= " DESC"
                Else
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            End If
            lstItems.Add(strSortItem)
        Next
        ' Items keep the caller's order, which sets sort precedence. Example: "IsActive
        ' DESC,DocName" becomes "[IsActive] DESC, [DocName]".
        Return String.Join(", ", lstItems.ToArray())
    End Function

#Region " ------------ Select By Functions "
    ' *********************************************************************************
    '  GetDataRow
    ' 
    '  Description:
    '		Fills a DataRow directly from database.
    ' 
    ' Returns:    DataRow containing requested fields    
    ' *********************************************************************************
    Friend Shared Function GetDataRow(guidDocID As Guid) As clsDrtbDocs

        Const strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    ' AddWithValue infers the SQL type from the Guid, so @DocID is sent as
                    ' uniqueidentifier.
                    cmdSelect.Parameters.AddWithValue("@DocID", guidDocID)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        Using dt As New clsDttbDocs()
                            dad.Fill(dt)
                            ' The function returns Nothing when no row has this DocID. Only the
                            ' first row is used if several are returned.
                            If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrtbDocs)
                        End Using ' clsDttbDocs
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Dispose at End Using also closes the connection. When an exception is thrown,
                ' only Dispose runs.
                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

#Region " ------------ Select Entire Table As Typed DataTable "
    ' *********************************************************************************
    '  GetDataTable
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    ' *********************************************************************************
    Friend Shared Function GetDataTable() As clsDttbDocs

        Const strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    Using dad As New SqlDataAdapter(cmdSelect)
                        ' The result is created just before Fill. If Fill throws, the exception is
                        ' wrapped and no table is returned.
                        GetDataTable = New clsDttbDocs()
                        dad.Fill(GetDataTable)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataTableSort
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters:  One
    '  strOrderBy - SQL Order By Clause    
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    ' *********************************************************************************
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDttbDocs

        ' BuildOrderBy is evaluated here, before the Try. An invalid sort raises "Invalid sort
        ' expression" directly, and no database call is made.
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] ORDER BY " & BuildOrderBy(strOrderBy)

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTableSort = New clsDttbDocs()
                        dad.Fill(GetDataTableSort)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

#Region " ------------ Select Filtered Table As Typed DataTable "
    ' *********************************************************************************
    '  GetDataTable
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters: Any number of SqlParameter objects
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDttbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        ' and does a simple equality expression for each supplied Sql Param 
        For Each p As SqlParameter In aspParams
            ' The leading '@' is required because the same name is used as the SQL placeholder,
            ' and Trim strips it to get the column name.
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            ' Each parameter name does double duty as column name and placeholder. For example
            ' "@DocName" gives "[DocName] = @DocName", so the name after the '@' must be a tbDocs
            ' column.
            lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
        Next
        ' With no parameters there is no WHERE clause and the whole table is returned. Several
        ' parameters are combined with AND, so every condition must hold.
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))


        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    ' The caller's SqlParameter objects are added to this command's collection. A
                    ' SqlParameter can belong to only one collection at a time, so each call needs
                    ' its own parameter objects.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTable = New clsDttbDocs()
                        dad.Fill(GetDataTable)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataTableSort
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters:   Sort + Any number of SqlParameter objects
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        ' and does a simple equality expression for each supplied Sql Param 
        For Each p As SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
        Next
        ' The WHERE clause must be in place before ORDER BY is appended. BuildOrderBy runs outside
        ' the Try, so a bad sort expression throws its own ApplicationException before any
        ' connection is opened and is not wrapped with the method name.
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))

        ' Add Order by
        strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

        ' * DAL BODY SEGMENT *
        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTableSort = New clsDttbDocs()
                        dad.Fill(GetDataTableSort)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataTableLike
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters: Any number of SqlParameter objects
    ' In this implementation String parameters use LIKE, non-string params use equality
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDttbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        For Each p As SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            ' Only a value held as a .NET String gets LIKE. Any % or _ wildcards come from the
            ' caller, so "Rep%" matches names starting with "Rep". A Nothing or DBNull value is
            ' not a String and falls to "=", and "= NULL" matches no rows under the default
            ' ANSI_NULLS setting.
            If TypeOf (p.Value) Is String Then
                lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
            Else
                lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            End If
        Next
        ' Equality and LIKE conditions are joined with AND in the order the parameters were
        ' supplied.
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTableLike = New clsDttbDocs()
                        dad.Fill(GetDataTableLike)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataTableLikeSort
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters: Sort + Any number of SqlParameter objects
    ' In this implementation String parameters use LIKE, non-string params use equality
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        For Each p As SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            ' Same rule as GetDataTableLike: a String value gets LIKE with the caller's wildcards,
            ' and any other value, including DBNull, gets "=".
            If TypeOf (p.Value) Is String Then
                lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
            Else
                lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            End If
        Next
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))

        ' Add Order by
        strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

        ' * DAL BODY SEGMENT *
        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTableLikeSort = New clsDttbDocs()
                        dad.Fill(GetDataTableLikeSort)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

#Region " ------------ Select Entire Table As Typed DataTable: Filter By Primary Key/s"
    ' *********************************************************************************
    '  GetDataTable
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters:  One for each key column    
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTable(guidDocID As Guid) As clsDttbDocs

        ' Unlike GetDataRow, an unmatched DocID gives an empty table, not Nothing.
        Const strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddWithValue("@DocID", guidDocID)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTable = New clsDttbDocs()
                        dad.Fill(GetDataTable)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataTableSort
    ' 
    '  Description:
    '	Returns a clsDttbDocs object populated with the requested rows and columns of data
    ' 
    ' Parameters: Sort + One for each key column    
    ' 
    '  Returns: DataTable typed as clsDttbDocs
    '
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, guidDocID As Guid) As clsDttbDocs

        ' Sorting is still validated and applied even though the filter is on the key column.
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & BuildOrderBy(strOrderBy)

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddWithValue("@DocID", guidDocID)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataTableSort = New clsDttbDocs()
                        dad.Fill(GetDataTableSort)
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

#Region " ------------ Select Entire Table As Un-Typed DataSet "
    ' *********************************************************************************
    '  GetDataSet
    ' 
    '  Description:
    '	Returns a clsDstbDocs object populated with the requested rows and 
    '   columns of data.  
    ' 
    '  Returns: DataSet
    ' *********************************************************************************
    Friend Shared Function GetDataSet() As clsDstbDocs

        Const strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDstbDocs()
                        ' Rows are loaded into the DataSet table named "tbDocs", so callers must
                        ' read that table name back.
                        dad.Fill(GetDataSet, "tbDocs")
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataSetSort
    ' 
    '  Description:
    '	Returns a clsDstbDocs object populated with the requested rows and 
    '   columns of data.  
    ' 
    ' Parameters:  One     
    '  strOrderBy - SQL Order By Clause
    '  
    '  Returns: DataSet
    ' *********************************************************************************
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDstbDocs

        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] ORDER BY " & BuildOrderBy(strOrderBy)

        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDstbDocs()
                        dad.Fill(GetDataSetSort, "tbDocs")
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

#Region " ------------ Select Filtered Table As Un-Typed DataSet"
    ' *********************************************************************************
    '  GetDataSet
    ' 
    '  Description:
    '	Returns a DataSet populated with the requested rows and columns of data
    ' 
    ' Parameters: Any number of SqlParameter objects
    ' 
    '  Returns: DataSet
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDstbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        ' and does a simple equality expression for each supplied Sql Param 
        For Each p As SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
        Next
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))


        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDstbDocs()
                        ' Same table name as the unfiltered GetDataSet, so filtered and unfiltered
                        ' results are read the same way.
                        dad.Fill(GetDataSet, "tbDocs")
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
    ' *********************************************************************************
    '  GetDataSetSort
    ' 
    '  Description:
    '	Returns a DataSet populated with the requested rows and columns of data
    ' 
    ' Parameters:  One + Any number of SqlParameter objects
    ' 
    '  Returns: DataSet
    '  Throws System.ApplicationException
    ' *********************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDstbDocs

        ' * LOCAL VARIABLES SEGMENT *
        Dim lstWhere As New List(Of String)
        Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

        ' This loop builds the where clause from the supplied parameters 
        ' and does a simple equality expression for each supplied Sql Param 
        For Each p As SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            lstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
        Next
        ' The parameter ownership rule applies here as well: each SqlParameter can be added to
        ' only one command.
        If lstWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(lstWhere.ToArray, " AND "))

        ' Add Order by
        strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

        ' * DAL BODY SEGMENT *
        Try
            Using conn As New SqlConnection(mdlDeclaration.g_strConnectionString)
                conn.Open()

                Using cmdSelect As New SqlCommand(strSQL, conn)
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDstbDocs()
                        dad.Fill(GetDataSetSort, "tbDocs")
                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                conn.Close()
            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataSet: " & _
                    "Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try 'Try / Catch

    End Function
#End Region

End Class 'clsDbtbDocs 
