Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbProductTypes

    ''' <summary>
    ''' Gets one DataRow.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbProductTypes
        ' Returns the first matching row, or Nothing when no row matches. With no parameters the
        ' first row of the whole table comes back. No ORDER BY is added, so which of several
        ' matches comes first is left to the server.
        Dim drdSingle As clsDrtbProductTypes = Nothing
        ' ThreadAbortException is rethrown as is. Any other failure, including the parameter name
        ' check below, leaves as one ApplicationException with the original as InnerException.
        Try

            ' Build SQL SELECT statement and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                ' The parameter name doubles as the column name, so "@IsActive" gives "[IsActive]
                ' = @IsActive". A name without the leading "@" is rejected before any connection
                ' is opened.
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                ' String values are compared with LIKE so callers can pass % and _ wildcards. A
                ' value of "Desk%" for "@ProductTypeName" gives "[ProductTypeName] LIKE
                ' @ProductTypeName" and matches every name starting with Desk. Guid and Boolean
                ' values fall through to exact equality.
                If TypeOf spAdd.Value Is String Then
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] LIKE " & spAdd.ParameterName)
                Else
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & spAdd.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must meet all of them. An empty parameter
            ' list adds no WHERE clause and every row is read.
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                ' The connection is opened first, so Fill uses it as it is and leaves it open for
                ' the Close below.
                conPrimary.Open()
                ' The caller's SqlParameter objects are attached to this command, and ADO.NET
                ' allows a parameter in only one collection at a time.
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract one datarow from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        Using dtbData As New clsDttbProductTypes
                            adpTable.Fill(dtbData)
                            ' Only the first row is cast to the typed row class and kept. An empty
                            ' result leaves drdSingle as Nothing.
                            If dtbData.Rows.Count > 0 Then _
                             drdSingle = DirectCast(dtbData.Rows(0), clsDrtbProductTypes)
                        End Using ' dtbData
                    End Using ' adpTable
                End Using ' cmdSelect
                ' The End Using below also disposes the connection, so it is released even when
                ' Fill throws.
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        ' Reached only when the query ran without error, since every failure path throws.
        Return drdSingle
    End Function

    ''' <summary>
    ''' Gets one datarow.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow( _
     ByVal guidProductTypeID As Guid) _
     As clsDrtbProductTypes

        ' Looks up rows by ProductTypeID and returns the first one, or Nothing when the id is not
        ' found.
        Dim drdSingle As clsDrtbProductTypes = Nothing
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                ' AddWithValue with a Guid sends the value as a uniqueidentifier parameter.
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add parameter to SELECT command
                    cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                    ' Extract one datarow from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        Using dtbData As New clsDttbProductTypes
                            adpTable.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then _
                             drdSingle = DirectCast(dtbData.Rows(0), clsDrtbProductTypes)
                        End Using ' dtbData
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return drdSingle

    End Function

    ''' <summary>
    ''' Gets a datatable.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDttbProductTypes

        ' Returns every row, unfiltered and in no set order. dtbData has no initial value, but
        ' every failure path throws, so the Return only runs after a successful Fill.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)

                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        ' A new typed table is made on each call and handed to the caller, which
                        ' is why it sits outside any Using.
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable ordered by a list of columns.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbProductTypes

        ' ORDER BY cannot take a parameter, so the sort list is spliced into the SQL text and must
        ' first pass CheckOrderBy. A rejected list comes out wrapped in this method's
        ' ApplicationException.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)

                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDttbProductTypes

        ' Every condition here is exact equality, strings included, unlike the Like variants.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                ' A string such as "Desk%" matches only that exact text here, because % and _ are
                ' wildcards only under LIKE.
                alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & _
                 spAdd.ParameterName)
            Next
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable sorted by a list of columns.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDttbProductTypes

        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & _
                 spAdd.ParameterName)
            Next
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            ' ORDER BY goes after the WHERE clause, as SQL requires, so this append must stay
            ' after the filter is built.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable by a list of logically grouped values.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDttbProductTypes

        ' Same filter rules as GetDataRowLike: LIKE for strings, equality otherwise. All matching
        ' rows are returned instead of the first one.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                If TypeOf spAdd.Value Is String Then
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] LIKE " & _
                     spAdd.ParameterName)
                Else
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & _
                     spAdd.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function
    ''' <summary>
    ''' Gets a datatable sorted by a list of columns.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDttbProductTypes

        ' A sort list "[ProductTypeName] DESC" and a String parameter "@ProductTypeName" = "A%"
        ' yield "... WHERE [ProductTypeName] LIKE @ProductTypeName ORDER BY [ProductTypeName]
        ' DESC".
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                If TypeOf spAdd.Value Is String Then
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] LIKE " & _
                     spAdd.ParameterName)
                Else
                    alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & _
                     spAdd.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal guidProductTypeID As Guid) _
     As clsDttbProductTypes

        ' Same query as GetDataRow, but all matches come back as a table, which is empty when the
        ' id is unknown.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add parameter to SELECT command
                    cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a datatable.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal guidProductTypeID As Guid) _
     As clsDttbProductTypes

        ' The id filter is fixed in the SQL text, and only the sort list is spliced in after the
        ' CheckOrderBy check.
        Dim dtbData As clsDttbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID ORDER BY " & _
              CheckOrderBy(strOrderBy)

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add parameter to SELECT command
                    cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dtbData = New clsDttbProductTypes
                        adpTable.Fill(dtbData)
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataTable: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dtbData

    End Function

    ''' <summary>
    ''' Gets a DataSet.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDstbProductTypes

        ' Returns every row inside a typed DataSet instead of a bare table.
        Dim dstData As clsDstbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)

                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dstData = New clsDstbProductTypes
                        ' Rows land in the DataSet table named "tbProductTypes". Fill creates a
                        ' table of that name if the DataSet lacks one, so a different name here
                        ' would leave the typed table empty.
                        adpTable.Fill(dstData, "tbProductTypes")
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dstData

    End Function

    ''' <summary>
    ''' Gets a DataSet sorted by a list of columns.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbProductTypes

        Dim dstData As clsDstbProductTypes
        Try
            ' Build SQL SELECT command
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)

                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dstData = New clsDstbProductTypes
                        adpTable.Fill(dstData, "tbProductTypes")
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dstData

    End Function

    ''' <summary>
    ''' Gets a DataSet.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDstbProductTypes

        ' Exact-equality filter as in GetDataTable, with the result placed in the DataSet table
        ' "tbProductTypes".
        Dim dstData As clsDstbProductTypes
        Try
            ' Build SQL SELECT command and parameter list
            Dim alstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] " & _
             "FROM [tbProductTypes]"
            ' SQL WHERE
            For Each spAdd As SqlParameter In aspParams
                If Not spAdd.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException _
                 ("Parameter name missing leading '@'. Parameter: " & spAdd.ParameterName)
                alstrWhere.Add("[" & spAdd.ParameterName.Trim("@"c) & "] = " & _
                 spAdd.ParameterName)
            Next
            If alstrWhere.Count > 0 Then _
             strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            ' Create connection and SELECT command
            Using conPrimary As New SqlConnection(g_strConnectionString)
                conPrimary.Open()
                Using cmdSelect As New SqlCommand(strSQL, conPrimary)
                    ' Add the parameters to the SELECT command
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Extract data from database table
                    Using adpTable As New SqlDataAdapter(cmdSelect)
                        dstData = New clsDstbProductTypes
                        adpTable.Fill(dstData, "tbProductTypes")
                    End Using ' adpTable
                End Using ' cmdSelect
                conPrimary.Close()
            End Using ' conPrimary
        Catch Exp As System.Threading.ThreadAbortException
            ' Transfer of program execution, do not marshal this exception
            Throw
        Catch Exp As Exception
            ' Could not read data, marshal the exception out of this class
            Throw New ApplicationException _
             ("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & Exp.Message, Exp)
        End Try
        Return dstData

    End Function

    ''' <summary>
    ''' Accepts only column names, brackets, commas and sort directions in an ORDER BY list.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only word characters, white space, square brackets, commas and dots.
        ' "[ProductTypeName] DESC, [IsActive]" passes, while a semicolon, quote, dash or
        ' parenthesis is rejected. The * also accepts an empty string, and Nothing skips the
        ' check.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then _
         Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
        ' The list is returned unchanged, because the check only accepts or rejects it.
        Return strOrderBy
    End Function


#Region " Methods "
    ' Method for retrieving data in the form of a DataTable
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The Catch clauses are tested in order, so the ThreadAbortException clause must stay
        ' ahead of the general one. An abort is rethrown unwrapped, and every other error becomes
        ' an ApplicationException with the original as its inner exception. There is no ORDER BY,
        ' so the row order is not guaranteed.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and it leaves an open connection open. The connection is never disposed
                    ' here, so it stays the caller's to manage. Returning inside the Using blocks
                    ' disposes the command and the adapter but not the returned table.
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable sorted by
    ' specifed columns
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the unfiltered GetDataTable but appends a sort clause. CheckOrderBy runs
        ' inside the Try, so a rejected clause reaches the caller wrapped.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The parameter names double as column names. The rules are on the loop below.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            ' The WHERE text and the command's parameters both come from this one array, so every
            ' placeholder written here has a matching parameter. A SqlParameter can belong to only
            ' one command's collection, so callers should not pass the same parameter objects to a
            ' second call.
            For Each spSqlParameter In aspParams
                ' This check runs before any SQL is sent, and an empty name also fails it. Like
                ' every other failure in the Try block, the caller sees it as the wrapped
                ' ApplicationException.
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed. For example, "@ProductTypeName" gives "[ProductTypeName] =
                ' @ProductTypeName". Each parameter name must therefore match a column of
                ' tbProductTypes exactly.
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            ' With no parameters the WHERE clause is left off and every row comes back. The
            ' conditions are joined with AND, so a row must meet all of them. For example, two
            ' parameters give "WHERE [ProductTypeName] = @ProductTypeName AND [IsActive] =
            ' @IsActive".
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause sorted by specified columns
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This combines the equality filters of the parameterised GetDataTable with a checked sort
        ' clause. The same naming rules apply.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            ' As above, the WHERE text and the command's parameters come from this one array, so
            ' the placeholders and parameters line up.
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' SQL requires ORDER BY to follow the WHERE clause, so it is appended only after the
            ' conditions are in place.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)


            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    Friend Shared Function GetDataTableLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the parameterised GetDataTable, except that string values are matched
        ' with LIKE.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' value gives LIKE, and anything else, including Nothing and DBNull, gives "=".
                ' Wildcards must be part of the value itself. For example, "Wid%" matches names
                ' that start with "Wid", and a value with no wildcard characters matches only that
                ' text.
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    ' A DBNull value gives "[Column] = @Column". Under the default ANSI null
                    ' handling this matches no row, so a null filter returns an empty result, not
                    ' the rows that hold nulls. The same applies to every equality filter in this
                    ' class.
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause with the LIKE clause instead of =
    ' for string columns sorted
    Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This applies the LIKE and equality rules of GetDataTableLike, then appends the checked
        ' sort clause after the conditions.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended last.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause specifically for single valued primary key tables
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal guidProductTypeID As Guid _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' The ID is sent as a parameter, and AddWithValue infers the SQL type from the Guid. An ID
        ' with no matching row gives an empty table, not an error.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddWithValue( _
                 "@ProductTypeID", guidProductTypeID)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataTable using an SQL 
    ' WHERE clause specifically for single valued primary key tables sorted
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal guidProductTypeID As Guid _
            ) As clsDbtbProductTypes.clsDttbProductTypes
        ' This works like the ID lookup above, with the checked sort clause placed after the WHERE
        ' condition.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddWithValue( _
                 "@ProductTypeID", guidProductTypeID)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDbtbProductTypes.clsDttbProductTypes
                    sdaAdapter.Fill(dttData)

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataTable: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet
    Friend Overloads Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDstbProductTypes
        ' This is the unfiltered query returned as a data set, with no guaranteed row order.
        ' Thread aborts pass through, and other errors are wrapped as in the DataTable methods.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    ' The rows go into the data set's table named tbProductTypes. If the data set
                    ' holds no table of that name, Fill creates a new one, so this name must match
                    ' the table the data set already holds.
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet sorted by
    ' specifed columns
    Friend Overloads Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection _
            ) As clsDstbProductTypes
        ' This is the unfiltered data set query with the checked sort clause appended.
        Try
            ' Build SQL string
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes] ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause
    Friend Overloads Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' The parameter names become column names, joined with AND. With no parameters, every row
        ' is returned.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    ' If the data set has no table of this name, Fill adds a new one.
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause sorted by specified columns
    Friend Overloads Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsDstbProductTypes
        ' These are the equality filters of GetDataSet with parameters, followed by the checked
        ' sort clause.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                 New Char() {"@"}) + _
                 "] = " + spSqlParameter.ParameterName)
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' This stays after the WHERE clause, because SQL requires that order.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    Friend Overloads Shared Function GetDataSetLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' String values are matched with LIKE, and all other values, including DBNull, with "=".
        ' The caller supplies any wildcards.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function

    ' Method for retrieving data in the form of a DataSet using an SQL 
    ' WHERE clause with the LIKE clause instead of = for string columns
    ' sorted by specified columns
    Friend Overloads Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDstbProductTypes
        ' This applies the LIKE and equality rules of GetDataSetLike, followed by the checked sort
        ' clause.
        Try
            ' Build SQL string
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT " + _
            "[ProductTypeID], " + _
            "[ProductTypeName], " + _
            "[IsActive] " + _
            "FROM [tbProductTypes]"
            Dim spSqlParameter As SqlClient.SqlParameter
            For Each spSqlParameter In aspParams
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " + _
                    spSqlParameter.ParameterName)
                End If
                If TypeOf spSqlParameter.Value Is String Then
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] LIKE " + spSqlParameter.ParameterName)
                Else
                    alstWhere.Add("[" + spSqlParameter.ParameterName.Trim( _
                     New Char() {"@"}) + _
                     "] = " + spSqlParameter.ParameterName)
                End If
            Next spSqlParameter
            If alstWhere.Count > 0 Then
                strSql += " WHERE " + Join(alstWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must come after the conditions, so it is appended last.
            strSql += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)

                ' Add parameters
                scmdSql.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSql)

                    ' Load data into a table
                    Dim dttData As New clsDstbProductTypes
                    sdaAdapter.Fill(dttData, "tbProductTypes")

                    ' Return the newly filled data table
                    Return dttData

                End Using

            End Using

        Catch objException As Threading.ThreadAbortException
            ' Pass this Exception up
            Throw
        Catch objException As Exception
            ' Wrap Exception
            Throw New ApplicationException( _
            "clsDbtbProductTypes.GetDataSet: " + _
            "Error retrieving data from table " + _
            """tbProductTypes"": " + _
            objException.Message, objException)
        End Try

    End Function
#End Region

End Class
