Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbProductTypes

    ''' <summary>
    ''' Gets one DataRow.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbProductTypes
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
    Friend Shared Function GetDataRow( _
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
    Friend Shared Function GetDataSet() As clsDstbProductTypes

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
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbProductTypes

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
    Friend Shared Function GetDataSet( _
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
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^[\w\s\[\],.]*$") Then _
         Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
        ' The list is returned unchanged, because the check only accepts or rejects it.
        Return strOrderBy
    End Function

End Class
