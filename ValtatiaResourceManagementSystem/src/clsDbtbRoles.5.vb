' Reads rows of the tbRoles table into typed containers: one row (clsDrtbRoles), a table
' (clsDttbRoles) or a data set (clsDstbRoles). Every query selects the same three columns, RoleID,
' RoleName and RoleDescription. Filters come from a single RoleID or from caller SqlParameters,
' whose names, without the '@', become column names joined with AND; the "Like" variants compare
' string values with LIKE. Sort text goes through BuildOrderBy, which accepts only the three known
' columns before anything is put into SQL. Each method runs on the caller's connection and
' transaction and never disposes them, and each wraps any failure except a thread abort in an
' ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbRoles

#Region " Methods "

  '------------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                    ParamArray ByVal aspParams() As SqlParameter) As clsDrtbRoles
    '------------------------------------------------------------------------------------------
    Dim drtbFillItem As clsDrtbRoles = Nothing

    ' Building the SQL, the parameter checks and the fill all run inside this Try, so even the
    ' missing-'@' exception reaches the caller wrapped by the outer catch.
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' Fill matches result columns to the typed table's columns by name, so these bracketed names
      ' must stay the same as the columns of clsDttbRoles.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' The name without '@' becomes the column identifier, so a name like "RoleName" is
        ' rejected here instead of producing SQL that compares a column with itself.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Trim removes '@' from both ends, so "@RoleName" yields "[RoleName] = @RoleName". The
        ' column part is taken as given, so it must be a real tbRoles column or the server rejects
        ' the query.
        aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Using dtbFillTable As New clsDttbRoles

            sdaAdapter.Fill(dtbFillTable)

            ' Only the first row is kept. With no ORDER BY, which of several matching rows comes
            ' first is up to the server.
            If dtbFillTable.Rows.Count > 0 Then
              drtbFillItem = dtbFillTable(0)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try

    ' Nothing when no row matched or no row was read, so callers must test for Nothing before
    ' using the result.
    Return drtbFillItem
  End Function
  ''' <summary>
  ''' Like GetDataRow, but a parameter whose Value is a String is compared with LIKE, so the caller
  ''' puts wildcards such as % in the value. Other values are still compared with "=".
  ''' </summary>
  Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                    ParamArray ByVal aspParams() As SqlParameter) As clsDrtbRoles
    '------------------------------------------------------------------------------------------
    Dim drtbFillItem As clsDrtbRoles = Nothing

    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' The same '@' rule as GetDataRow, because the trimmed name becomes the column identifier.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' The choice is made per parameter from the runtime type of Value, not from SqlDbType. A
        ' Value of Nothing or DBNull is not a String, so it takes the "=" branch.
        If TypeOf (spParam.Value) Is String Then
          ' For example, "@RoleName" with Value "Adm%" gives "[RoleName] LIKE @RoleName" and
          ' matches every name that starts with Adm.
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' For example, "@RoleID" holding the Integer 3 gives "[RoleID] = @RoleID".
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Using dtbFillTable As New clsDttbRoles

            ' The adapter runs the built SELECT with the caller's parameters attached, so each
            ' placeholder in the WHERE text has a matching parameter.
            sdaAdapter.Fill(dtbFillTable)

            ' As in GetDataRow, only the first matching row is returned. A broad LIKE pattern can
            ' match many rows, and the rest are dropped.
            If dtbFillTable.Rows.Count > 0 Then
              drtbFillItem = dtbFillTable(0)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try

    ' Nothing when no row matched the pattern.
    Return drtbFillItem
  End Function
  '-------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal intRoleID As Integer) As clsDrtbRoles
    '-------------------------------------------------------------------------------------
    Dim drtbFillItem As clsDrtbRoles = Nothing

    ' Fixed query for one role, so no parameter names or sort text need checking here.
    Try
      ' AddWithValue below infers an integer SQL type from intRoleID, so the comparison runs
      ' against RoleID without a string conversion.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles] " & _
                              "WHERE [RoleID] = @RoleID"
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddWithValue("@RoleID", intRoleID)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Using dtbFillTable As New clsDttbRoles

            sdaAdapter.Fill(dtbFillTable)

            ' If more than one row carries the same RoleID, only the first one read is returned.
            ' Nothing is returned when none exists.
            If dtbFillTable.Rows.Count > 0 Then
              drtbFillItem = dtbFillTable(0)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataRow: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try

    ' Nothing when no role has the given ID.
    Return drtbFillItem
  End Function

  '------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDttbRoles
    '------------------------------------------------------------------------------------
    Try
      '
      ' Create command string
      '
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles]"
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Create data adapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' Fills the typed table with every row of tbRoles in the order the server returns them.
          ' There is no filter and no sort.
          sdaAdapter.Fill(dtbFillTable)

          ' Returning from inside the Using blocks disposes the command and adapter, but not the
          ' table. The caller owns the returned clsDttbRoles.
          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not hidden inside an ApplicationException.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, so SQL error details stay available to
      ' the caller.
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function


  '--------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDttbRoles
    '--------------------------------------------------------------------------------------
    Try
      '
      ' Create command string
      '
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles] ORDER BY " & BuildOrderBy(strOrderBy)
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Create data adapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' The ORDER BY text was built by BuildOrderBy before the command was created. A bad
          ' column name or direction throws before any query runs, and that exception is wrapped
          ' by the catch below.
          sdaAdapter.Fill(dtbFillTable)

          ' Rows arrive in the order set by the validated ORDER BY. The caller owns the table.
          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is passed through unwrapped, as in the other methods.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
      "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                    ParamArray ByVal aspParams() As SqlParameter) As clsDttbRoles
    '------------------------------------------------------------------------------------
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' The same base query as the single-row version. Here every matching row is kept, not just
      ' the first.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' The same '@' rule applies to each parameter, because its trimmed name is used as a
        ' column identifier.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Conditions are joined with AND. "@RoleID" and "@RoleName" together give "WHERE [RoleID]
        ' = @RoleID AND [RoleName] = @RoleName".
        aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' With no parameters no WHERE is added, so the result is every row of tbRoles.
          sdaAdapter.Fill(dtbFillTable)

          ' The result is a table with zero or more rows, never Nothing.
          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '--------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                        ParamArray ByVal aspParams() As SqlParameter) As clsDttbRoles
    '--------------------------------------------------------------------------------------
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' The filtered, sorted variant of GetDataTable. The WHERE text comes first and the ORDER BY
      ' text is appended after it.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' Each parameter name must carry '@', since the trimmed name becomes a column identifier.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' An equality condition is built for each parameter, even when its value is a string.
        ' Pattern matching is left to GetDataTableLikeSort.
        aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      ' Appended after the WHERE, because SQL requires WHERE before ORDER BY. With "@RoleID" and
      ' "RoleName desc" the query ends "WHERE [RoleID] = @RoleID ORDER BY [RoleName] DESC".
      strSQL += " ORDER BY " & BuildOrderBy(strOrderBy)
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' A sort text that BuildOrderBy rejects throws before this line, so no query reaches the
          ' server.
          sdaAdapter.Fill(dtbFillTable)

          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                    ParamArray ByVal aspParams() As SqlParameter) As clsDttbRoles
    '------------------------------------------------------------------------------------
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' The multi-row counterpart of GetDataRowLike. It builds the same WHERE text but keeps every
      ' matching row.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' Names without '@' are rejected, for the same reason as in the other builders.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' The choice between LIKE and "=" follows the runtime type of each Value, as in
        ' GetDataRowLike.
        If TypeOf (spParam.Value) Is String Then
          ' For example, "@RoleDescription" with Value "%admin%" matches any description that
          ' contains admin.
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Values that are not strings, including Nothing or DBNull, get an equality condition.
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' Without parameters the query has no WHERE and returns the whole table.
          sdaAdapter.Fill(dtbFillTable)

          ' The caller owns the returned table, which may be empty.
          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '--------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                        ParamArray ByVal aspParams() As SqlParameter) As clsDttbRoles
    '--------------------------------------------------------------------------------------
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' Combines the LIKE-or-equals filter of GetDataTableLike with the validated sort of
      ' GetDataTableSort.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' The '@' check comes first, so a bad name stops the method before any sort text is looked
        ' at.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' The test is made per parameter, so one call can mix LIKE conditions on strings with "="
        ' on numbers.
        If TypeOf (spParam.Value) Is String Then
          ' The pattern comes from the parameter value. This text holds only the column name and
          ' the placeholder.
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values keep exact comparison.
          aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      ' The sort must follow the WHERE clause. BuildOrderBy throws on anything outside the three
      ' known columns and ASC or DESC.
      strSQL += " ORDER BY " & BuildOrderBy(strOrderBy)
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create datatable
          '
          Dim dtbFillTable As New clsDttbRoles

          ' Runs the combined filter and sort on the caller's connection and transaction.
          sdaAdapter.Fill(dtbFillTable)

          ' The rows are filtered and sorted. The caller owns the table.
          Return dtbFillTable
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw
    Catch ex As Exception
      ' Other errors, including parameter and sort-text errors, are wrapped with the original kept
      ' as InnerException.
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '-------------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                                  ByVal intRoleID As Integer) As clsDttbRoles
    '-------------------------------------------------------------------------------------
    Try
      ' Same query as the single-row RoleID overload, but every row with that ID is returned as a
      ' table.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles] " & _
                              "WHERE [RoleID] = @RoleID"

    '
    ' Create command object
    '
    Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      '
      ' Add parameters
      '
      scmCommand.Parameters.AddWithValue("@RoleID", intRoleID)

      '
      ' Create data adapter
      '
      Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
      '
      ' Create datatable
      '
      Dim dtbFillTable As New clsDttbRoles

      ' The table gets zero rows when no role has the ID. The method never returns Nothing on
      ' success.
      sdaAdapter.Fill(dtbFillTable)

      ' Disposal of the command and adapter happens on return. The table goes to the caller.
      Return dtbFillTable
    End Using
    End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped, keeping the original as InnerException.
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function
  '----------------------------------------------------------------------
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                  ByVal intRoleID As Integer) As clsDttbRoles
    '----------------------------------------------------------------------
    Try
      ' Adds a validated ORDER BY to the RoleID filter. It only changes the result when more than
      ' one row shares that ID.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles] " & _
                              "WHERE [RoleID] = @RoleID " & _
                              "ORDER BY " & BuildOrderBy(strOrderBy)

    '
    ' Create command object
    '
    Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      '
      ' Add parameters
      '
      scmCommand.Parameters.AddWithValue("@RoleID", intRoleID)

      '
      ' Create data adapter
      '
      Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
      '
      ' Create datatable
      '
      Dim dtbFillTable As New clsDttbRoles

      ' A sort text that BuildOrderBy rejects throws while the SQL string is built, before this
      ' fill runs.
      sdaAdapter.Fill(dtbFillTable)

      ' Rows are returned in the requested order. The caller owns the table.
      Return dtbFillTable
    End Using
    End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts pass through unwrapped.
      Throw
    Catch ex As Exception
      ' Other errors are wrapped, keeping the original as InnerException.
      Throw New ApplicationException("clsDbtbRoles.GetDataTable: " & _
                "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function

  '------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) As clsDstbRoles
    '------------------------------------------------------------------------------------
    Try
      '
      ' Create command string
      '
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles]"
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Create data adapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create dataset
          '
          Dim dtsDataSet As New clsDstbRoles

          ' Fill with a source table name puts the rows into the data set's DataTable named
          ' "tbRoles", and creates that table if the set has none by that name.
          sdaAdapter.Fill(dtsDataSet, "tbRoles")

          ' The caller owns the returned data set, which holds all rows of tbRoles in server
          ' order.
          Return dtsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped as an ApplicationException naming GetDataSet.
      Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function


  '--------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDstbRoles
    '--------------------------------------------------------------------------------------
    Try
      '
      ' Create command string
      '
      Dim strSQL As String = "SELECT [RoleID], [RoleName], " & _
                                    "[RoleDescription] " & _
                              "FROM [tbRoles] ORDER BY " & BuildOrderBy(strOrderBy)
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Create data adapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create dataset
          '
          Dim dtsDataSet As New clsDstbRoles

          ' Rows go into the "tbRoles" table of the data set, in the order set by the validated
          ' ORDER BY.
          sdaAdapter.Fill(dtsDataSet, "tbRoles")

          ' The caller owns the returned data set.
          Return dtsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts pass through unchanged.
      Throw
    Catch ex As Exception
      ' Sort-text errors from BuildOrderBy arrive here too and are wrapped like any other failure.
      Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                 "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function

  '------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                  ParamArray ByVal aspParams() As SqlParameter) As clsDstbRoles
    '------------------------------------------------------------------------------------
    Try
      '
      ' Build query
      '
      Dim aslWhere As New List(Of String)
      ' The data set version of the parameter filter, built the same way as GetDataTable with
      ' parameters.
      Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
      '
      ' Add WHERE
      '
      For Each spParam As SqlParameter In aspParams
        ' Each name must start with '@', since the trimmed name becomes the column identifier.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only equality conditions are built here. There is no LIKE variant that returns a data
        ' set.
        aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      '
      ' If WHERE selected, add to query
      '
      If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray, " AND ")
      '
      ' Create command object
      '
      Using scmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        '
        ' Add parameters
        '
        scmCommand.Parameters.AddRange(aspParams)
        '
        ' Create data Using sdaAdapter
        '
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
          '
          ' Create dataset
          '
          Dim dtsDataSet As New clsDstbRoles

          ' The filtered rows go into the data set's "tbRoles" table. With no parameters it holds
          ' all rows.
          sdaAdapter.Fill(dtsDataSet, "tbRoles")

          ' The result is a data set whose "tbRoles" table may be empty.
          Return dtsDataSet
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped, keeping the original as InnerException.
      Throw New ApplicationException("clsDbtbRoles.GetDataSet: " & _
                  "Error retrieving data from table ""tbRoles"": " & ex.Message, ex)
    End Try
  End Function

  '------------------------------------------------------------------------------------
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    '------------------------------------------------------------------------------------
    Dim astrColumns() As String = {"RoleID", "RoleName", "RoleDescription"}
    ' Each accepted sort item is added here in the caller's order. The column name is taken from
    ' the fixed list, never from the input text, so only these three identifiers can reach the
    ' SQL.
    Dim aslOrder As New List(Of String)

    ' Items are split on commas only. An empty input or a trailing comma produces an empty item,
    ' which the length check below rejects. A Nothing input fails on Split, and the calling
    ' method's catch wraps that error.
    For Each strItem As String In strOrderBy.Split(","c)
      ' Splitting on spaces, tabs and line breaks with empty entries removed means "RoleName
      ' DESC" still gives exactly two parts.
      Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                                                StringSplitOptions.RemoveEmptyEntries)
      ' Each item must be a column alone or a column plus one direction word. "RoleName DESC
      ' NULLS" has three parts and is rejected.
      If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      ' Trim removes square brackets from both ends, so "[RoleName]" and "RoleName" are both
      ' accepted.
      Dim strName As String = astrParts(0).Trim("["c, "]"c)
      ' The match ignores case, and the list spelling is kept. "rolename" becomes "RoleName".
      Dim strColumn As String = Array.Find(astrColumns, Function(s) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
      ' Any name outside the three columns rejects the whole sort text, not just that item.
      If strColumn Is Nothing Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      ' Brackets are added back around the name taken from the list.
      Dim strEntry As String = "[" & strColumn & "]"
      ' A single part means no direction is added, so the server's default ascending order
      ' applies.
      If astrParts.Length = 2 Then
        ' Only ASC or DESC, in any letter case, is accepted as the second word.
        If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
           String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
          ' The direction is written in upper case. "desc" becomes " DESC".
          strEntry &= " " & astrParts(1).ToUpperInvariant()
        Else
          ' Any other second word, such as "DOWN", rejects the sort text.
          Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
      End If

      ' A repeated column is not removed here. It is passed on to the server as written.
      aslOrder.Add(strEntry)
    Next strItem

    ' For example, "roleName desc, [RoleID]" becomes "[RoleName] DESC, [RoleID]".
    Return Join(aslOrder.ToArray, ", ")
  End Function

#End Region

End Class
