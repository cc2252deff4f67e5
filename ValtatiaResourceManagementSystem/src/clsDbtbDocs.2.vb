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
    Friend Overloads Shared Function GetDataRow(guidDocID As Guid) As clsDrtbDocs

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
    Friend Overloads Shared Function GetDataTable() As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTable(guidDocID As Guid) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, guidDocID As Guid) As clsDttbDocs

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
    Friend Overloads Shared Function GetDataSet() As clsDstbDocs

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
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String) As clsDstbDocs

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
    Friend Overloads Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDstbDocs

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
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDstbDocs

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


#Region " Get one DataTable "

  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.
    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      ' Fill matches result columns to the typed table by name. The columns of clsDttbDocs must
      ' therefore keep the names DocID, DocName, DocData and IsActive; a column renamed only here
      ' would be added to the table as an extra column rather than filling the typed one.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the caller receives it wrapped a second time: an
          ' ApplicationException whose InnerException is this one.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The column name is taken from the parameter name, so a parameter named "@DocName"
        ' produces "[DocName] = @DocName". A name that is not a tbDocs column only fails when SQL
        ' Server runs the query, and then arrives wrapped like any other error.
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      ' With no filters, no WHERE clause is added and every row of tbDocs is returned. Filters are
      ' always combined with AND.
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' The same SqlParameter objects are attached to this command, and ADO.NET lets a parameter
        ' belong to only one collection at a time. Disposing the command does not detach them, so
        ' the caller must create new SqlParameter objects for every call instead of passing the
        ' same ones again.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDttbDocs()
          ' Fill opens the connection if it is closed and closes it again afterwards, but leaves
          ' an already open connection open. The caller therefore controls the connection's
          ' lifetime.
          sdaDataAdapter.Fill(stbTable)
          ' Returning inside the Using blocks disposes the adapter and command but not the table,
          ' which keeps its rows without them.
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      ' Every other failure, including a bad parameter name, an unknown column or a rejected sort
      ' order, surfaces as an ApplicationException with the original exception as InnerException.
      ' Callers must therefore catch that type, not SqlException.
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same as the filtered GetDataTable, plus an ORDER BY. strOrderBy is required, and Nothing or
  ''' blank throws, so use GetDataTable when no sort is wanted.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.
    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      ' The ORDER BY is appended after the WHERE clause, as SQL requires. The check runs after the
      ' parameter loop, so a bad parameter name is reported first. It also runs before any command
      ' exists, so a rejected sort order sends nothing to the server.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDttbDocs()
          sdaDataAdapter.Fill(stbTable)
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Differs from the filtered GetDataTable only in matching String values with LIKE instead of
  ''' "=".
  ''' </summary>
  Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' The choice depends on the runtime type of Value, not on SqlDbType. Any String value
            ' gets LIKE, so "%", "_" and "[" inside it act as wildcards even when no pattern was
            ' meant: "A_1" also matches "AB1". To match such a character literally, enclose it in
            ' brackets, as in "A[_]1".
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            ' Every non-String value gets "=", including DBNull.Value, and "= NULL" matches no row
            ' under SQL Server's default ANSI_NULLS setting.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      ' With no filters, no WHERE clause is added and every row of tbDocs is returned.
      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If
      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '***********************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '***********************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '***********************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitize in our application
          '***********************************************************
          Dim stbTable As New clsDttbDocs()

          '***********************************************************
          'Fill the data table, then return it to the calling method.
          '***********************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataTableLike, plus a required ORDER BY checked by CheckOrderBy.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string Of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) Or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) Or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, with the same wildcard rules as in GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If

      ' The ORDER BY goes after the WHERE clause. It is checked before the command is built, and a
      ' rejected sort order comes back wrapped in an ApplicationException.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '***********************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '***********************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '***********************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitize in our application
          '***********************************************************
          Dim stbTable As New clsDttbDocs()

          '***********************************************************
          'Fill the data table, then return it to the calling method.
          '***********************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Looks up by the primary key only, so the table holds one row, or none when no document has
  ''' that id. Callers must check Rows.Count before reading the first row.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDttbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' @DocID is filled below from a Guid, which ADO.NET sends as uniqueidentifier.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDttbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' An ORDER BY cannot change the order of a single row, but the sort text is still checked, so an
  ''' invalid strOrderBy throws here as well.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDttbDocs
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '********************************************************************************

    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' CheckOrderBy runs while the SQL string is built, before the command is created.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDatatable for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDttbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable)
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Get one DataSet "

  ''' <summary>
  ''' A call with only the connection binds to this overload rather than to the ParamArray one
  ''' below. It returns the same rows as that overload with no filters: all of tbDocs.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbDocs
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' No WHERE clause, so every row of tbDocs is loaded.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      ' Any failure reaches the caller as an ApplicationException with the original as
      ' InnerException.
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataSet with a required ORDER BY. Nothing or a blank string throws.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDstbDocs
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' The sort text is checked before the command is created, so a rejected sort order sends
      ' nothing to the server.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Filters are exact matches, built from the parameter names in the same way as in GetDataTable.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.

    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDstbDocs()
          ' Rows go into the data set's table named "tbDocs". If clsDstbDocs has no table by that
          ' name, Fill adds a new untyped one, so this name must match the typed table's name.
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as the filtered GetDataSet, plus a required ORDER BY.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    'accepts zero or more filters, in the form of SqlParameters. The order of the SqlParameters
    'must match the order in which they appear in the method's parameter list. By default,
    'filters are concatenated with AND in the WHERE clause. If you need OR, code it manually.

    Try
      Dim strSQL As String
      Dim slsParams As New List(Of String) 'required to form the WHERE clause
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"
      Dim sp As SqlParameter 'used to iterate through the params passed into the function.
      For Each sp In aspParams
        'confirm that all SqlParameters in the list have names that start with @
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to the where clause
      Next sp 'process next param in the list
      If slsParams.Count > 0 Then
        'build and concatenate the WHERE clause from the list of filters
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")
      End If

      ' The ORDER BY is appended after the WHERE clause. The check runs after the parameter loop,
      ' so a bad parameter name is reported before a bad sort order.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Dim stbTable As New clsDstbDocs()
          ' The table name "tbDocs" must match the typed table in clsDstbDocs for the rows to land
          ' there.
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataTableLike, except the rows are loaded into the data set's "tbDocs" table.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************
    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, so "%", "_" and "[" in them act as wildcards, as in
            ' GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            ' Non-String values, including DBNull.Value, get "=".
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If
      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same as GetDataSetLike, plus a required ORDER BY.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs
    '***********************************************************************************
    'This object takes advantage of the SQL 'LIKE' operator of SQL Server. This allows
    'you to do pattern matching or 'wildcard' searches, instead of just exact text
    'matches. There are 4 wildcard characters:

    '% = any string Of zero or more characters

    '_ = Underscore. Any single character

    '[ ] any single character within the specified range ([a-f]) Or set ([abcdef])
    ' It requires at least 1 character in the range.

    '[^] any single character not within the specified range ([^a-f]) Or set ([^abcdef])
    ' It requires at least 1 character in the range.

    'Keep in mind that using wildcards at the beginning of the search string will not allow
    'for the use of any indexes, so large tables will have performance issues. Wildcards at
    'the end of a search string will allow indexing, so performance will not be affected.

    'For complete information on use of 'LIKE' see SQL Server's Books Online.

    'This function will accept one or more filters, in the form of SqlParameters. As well,
    'the order of the parameters must match the order in which they appear in the function's
    'parameter list. LIKE pattern matching applies only to text fields, all other field types
    'get exact matches. This means that if the field is a text field, and there is no
    'wildcard, the statement will return an exact match. By default, filters are concatenated
    'with AND in the WHERE clause, but if you need OR, code it manually.
    '***********************************************************************************

    Try
      '***********************************************************
      'declare a string that will contain the SQL we are building
      '***********************************************************
      Dim strSQL As String

      '***********************************************************
      'a string list required to create the WHERE clause
      '***********************************************************
      Dim slsParams As New List(Of String)

      '***********************************************************
      'declare a local variable of type SqlParameter
      'THIS VARIABLE WILL BE USED TO ITERATE THROUGH THE PARAMETERS
      'WE PASSED IN TO THE FUNCTION.
      '***********************************************************
      Dim sp As SqlParameter

      '***********************************************************
      'begin building the SQL
      '***********************************************************
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs]"

      '***********************************************************
      'iterate through the aspParams array of parameters passed
      'in to the procedure.
      '***********************************************************
      For Each sp In aspParams

        '***********************************************************
        'confirm that all SqlParameters in the list have names that
        'start with @ - the parameter name should match the field
        'name in the database exactly - if it is not correct, we
        'throw an ApplicationException.
        '***********************************************************
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          'check to see if this is a string field
          If TypeOf sp.Value Is String Then 'conditional operator used for string fields
            ' String values get LIKE, with the same wildcard rules as in GetDataTableLike.
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName) 'add parameter to WHERE clause list
          Else
            slsParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName) 'add parameter to WHERE clause list
          End If 'not a string field
        End If 'found @ in parameter name

        '***********************************************************
        'process next param in the list
        'ALL PARAMETERS SHOULD BE FOUND IN THE APARAMS ARRAY
        '***********************************************************
      Next sp '(sqlParameter)

      If slsParams.Count > 0 Then

        '***********************************************************
        'build and concatenate the WHERE clause from the list
        '***********************************************************
        strSQL &= " WHERE " & Join(slsParams.ToArray, " AND ")

      End If

      ' The ORDER BY goes after the WHERE clause. It is checked before the command is built, and a
      ' rejected sort order comes back wrapped in an ApplicationException.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      '***********************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '***********************************************************

      Using scCommand As New SqlCommand(strSQL, scConnection)
        '***********************************************************
        'Add the passed in query parameters to the SqlCommand object
        '***********************************************************
        scCommand.Parameters.AddRange(aspParams)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Loads at most one row, by primary key. When no document has that id, the "tbDocs" table is
  ''' empty.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDstbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID"

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' The ORDER BY has no effect on a single row, but an invalid strOrderBy still throws.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidDocID As System.Guid) As clsDstbDocs
    '**********************************************************************************
    'Only gets one record based on the primary key. This generic overload is often used
    'in 'Edit' and 'Delete' cases. It requires, at a minimum, that the database table
    'has a primary key.
    '**********************************************************************************
    Try
      '********************************************************************************
      'the SQL that will be executed to retreive the data
      '********************************************************************************
      Dim strSQL As String

      ' CheckOrderBy runs before the command is created, so a rejected sort order sends nothing to
      ' the server.
      strSQL = "SELECT [DocID], [DocName], [DocData], [IsActive] FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & CheckOrderBy(strOrderBy)

      '********************************************************************************
      'Create a SqlCommand object with the SQL statement and the
      'connection. Both parameters are required.
      'The Using block handles cleanup in the event of exceptions.
      'When the Using block exits, it automatically closes and
      'disposes the scCommand object.
      '********************************************************************************
      Using scCommand As New SqlCommand(strSQL, scConnection)

        '********************************************************************************
        'Add the primary key parameter to the SqlCommand object's parameter
        'collection
        '********************************************************************************
        scCommand.Parameters.AddWithValue("@DocID", guidDocID)

        '********************************************************************************
        'use a SqlDataAdapter object to fill the DataTable connected
        'to the SqlDataAdapter with the records in our query.
        'Again, The Using block handles cleanup automatically when
        'the block is exited.
        '********************************************************************************
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          '********************************************************************************
          'declare a new instance of our clsTbDocsDataSet for this
          'class. We will need to do this for every data table we
          'utilitze in our application
          '********************************************************************************
          Dim stbTable As New clsDstbDocs()

          '********************************************************************************
          'Fill the data table, then return it to the calling method.
          '********************************************************************************
          sdaDataAdapter.Fill(stbTable, "tbDocs")
          Return stbTable

        End Using '(SqlDataAdapter)

      End Using '(SqlCommand)

    Catch ex As System.Threading.ThreadAbortException
      Throw 'don't care about ThreadAbortException
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
    End Try

  End Function

#End Region

    ''' <summary>
    ''' Loads the record whose DocID equals guidDocID into a new typed data set. When no row
    ''' matches, the set comes back with an empty tbDocs table, not Nothing. There is no transaction
    ''' argument, so this overload cannot run on a connection that has a pending local transaction,
    ''' because SqlCommand then requires its Transaction to be set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal guidDocID As System.Guid) As clsDstbDocs
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs] " & _
                                    "WHERE [DocID] = @DocID"
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)

                scmGet.Parameters.AddWithValue("@DocID", guidDocID)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    ' The source table name "tbDocs" makes Fill load the typed table of that name.
                    ' A different name would make Fill add a new untyped table and leave the typed
                    ' one empty. Fill opens a closed connection and closes it again, and leaves an
                    ' open one open.
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecord = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so the general handler below does not wrap a thread abort in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                      As clsDstbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                ' Names are checked only for the leading "@". The rest of the name goes between
                ' brackets as the column and must match a column of tbDocs, or the query fails and
                ' is wrapped below.
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, so "@DocID" becomes "DocID".
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The caller's own SqlParameter objects are attached to this command, so the same
                ' instances are both the filter text source and the values sent.
                scmGet.Parameters.AddRange(aspParams)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecord = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the equality filter, but a parameter whose Value is a String is compared with LIKE. The
    ''' caller supplies any wildcards: "%plan%" matches names containing "plan", and a value without
    ''' wildcards behaves like equality. A parameter with any other value type, including DBNull or
    ''' Nothing, is still compared with "=".
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                         ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDstbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmGet.Parameters.AddRange(aspParams)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dstData As clsDstbDocs = New clsDstbDocs
                    sdaGet.Fill(dstData, "tbDocs")
                    GetRecordLike = dstData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The query has
    ''' no ORDER BY, so which row is first is left to SQL Server.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlTransaction) As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"
            ' The transaction is passed to the command because SqlCommand refuses to execute on a
            ' connection with a pending local transaction unless the command is enlisted in it.
            ' Nothing is allowed when there is none.
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            ' Only the first row is returned, and further matches are ignored.
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The first row matching all equality filters, or Nothing. The filter is built as in
    ''' GetRecord. With no parameters, this behaves like the overload without a filter.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                              As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The first row matching the filters, with LIKE used for string values and "=" for everything
    ''' else, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                          As clsDrtbDocs

        GetDataRowLike = Nothing
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRowLike = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The row with the given DocID, or Nothing when there is none. It runs inside stTransaction
    ''' when one is given.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal guidDocID As System.Guid) As clsDrtbDocs

        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs] " & _
                                    "WHERE [DocID] = @DocID"
            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                scmGet.Parameters.AddWithValue("@DocID", guidDocID)

                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    Dim dttData As clsDttbDocs = New clsDttbDocs
                    Try
                        sdaGet.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = CType(dttData.Rows(0), clsDrtbDocs)
                        End If
                    Finally
                        dttData.Dispose()
                    End Try
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataRow: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows of tbDocs in one typed table, in no guaranteed order. An empty table means no rows.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDttbDocs
        Try
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTable = New clsDttbDocs
                    sdaGet.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataTable, but strOrderBy is appended verbatim after ORDER BY. For example,
    ''' "[DocName] DESC, [DocID]".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlTransaction) As clsDttbDocs
        Try
            ' The check runs inside the try, so a rejected clause reaches the caller wrapped in a
            ' second ApplicationException.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]" & _
                                    " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows matching every equality filter, combined with AND. No parameters returns the whole
    ''' table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                        As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                    spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                               spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTable = New clsDttbDocs
                    sdaGet.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus ORDER BY. The WHERE text is built and its parameter names are checked
    ''' before the order clause is validated.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                            As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                              spmParam.ParameterName)
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            CheckOrderBy(strOrderBy)
            ' The order clause is appended after WHERE because SQL Server requires ORDER BY to
            ' come last.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows matching the filters, with LIKE for string values and "=" for other values.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                            As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableLike = New clsDttbDocs
                    sdaGet.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE or equality filter as in GetDataTableLike, followed by the validated ORDER BY clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                                                As clsDttbDocs
        Try
            Dim alstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [DocID], [DocName], [DocData], [IsActive] " & _
                                    "FROM [tbDocs]"

            For Each spmParam As SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spmParam.ParameterName)
                End If
                If TypeOf (spmParam.Value) Is String Then
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                  spmParam.ParameterName)
                Else
                    alstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                  spmParam.ParameterName)
                End If
            Next
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmGet As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As SqlDataAdapter = New SqlDataAdapter(scmGet)
                    GetDataTableLikeSort = New clsDttbDocs
                    sdaGet.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)
        End Try
    End Function

End Class 'clsDbtbDocs 
