' Reads rows of the tbProjects table into typed DataSets, typed DataTables or single typed rows
' through ADO.NET. Every method builds a SELECT over the same four columns and narrows it in one
' of two ways: a WHERE on ProjectID, or one condition per SqlParameter, where the parameter name
' also supplies the column name. Some methods append an ORDER BY that ValidateOrderBy checks
' first. The query then runs through a SqlDataAdapter into a new typed container. Only the row and
' table methods attach the caller's SqlTransaction to the command. Any failure other than
' ThreadAbortException is rethrown as an ApplicationException with the original as its inner
' exception.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Represents the database binding logic for the table "tbProjects".
''' </summary>
Partial Friend NotInheritable Class clsDbtbProjects
  
  ''' <summary>
  ''' Accepts a sort expression made only of column names, brackets, dots, commas and spaces.
  ''' </summary>
  Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
    ' The sort text is put straight into the SQL instead of being sent as a parameter, so it must
    ' fit this pattern or an exception is thrown. The pattern is case-insensitive and allows a
    ' comma-separated list of items. Each item is a bare word or a bracketed name made of word
    ' characters and spaces. An item may be dot-qualified and may end in ASC or DESC. For example
    ' "[ProjectName] DESC, ProjectStartTime" passes, while "ProjectName;" fails on the semicolon.
    ' A Nothing value skips the check.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    ' The unchanged input is returned so callers can validate and concatenate in a single
    ' expression.
    Return strOrderBy
  End Function
  
  ''' <summary>
  ''' Returns a typed DataSet for rows retrieved from the table "tbProjects".
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                      ByVal scConnection As SqlConnection, _
                      ByVal ParamArray aspParams As SqlParameter()) As clsDstbProjects
    Try
      ' Collects one SQL condition per parameter. The conditions become the WHERE clause once
      ' every parameter has been checked.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        ' The name is used twice: as the placeholder in the SQL and, with '@' trimmed, as the
        ' column name. A name without '@' could not act as a placeholder, so it is rejected before
        ' any SQL is built.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        ' String values are compared with LIKE, so a caller can pass wildcards such as "%abc%".
        ' Other types such as Guid or DateTime are compared with "=". For example, "@ProjectName"
        ' with value "A%" gives "[ProjectName] LIKE @ProjectName".
        If TypeOf spParam.Value Is String Then
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      
      ' Joining with AND means a row must meet every condition. With no parameters the WHERE
      ' clause is left out and the whole table is read.
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      ' ORDER BY must come after the WHERE clause, so it is appended only after the filter has
      ' been added.
      strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        ' The caller's own SqlParameter objects are added to this command's collection. The values
        ' are therefore sent exactly as the caller typed them, and the objects stay tied to this
        ' command's collection once the call ends.
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          ' Filling under the name "tbProjects" puts the rows into the typed DataSet's table of
          ' that name. Fill opens a closed connection itself and closes it again afterwards.
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          ' Returning inside the Using blocks disposes the adapter and the command but leaves the
          ' DataSet to the caller.
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      ' The thread-abort exception is rethrown as it is, so the general handler below does not
      ' wrap it.
      Throw
    Catch exception As Exception
      ' The original exception is kept as the inner exception, so its type and stack trace still
      ' reach the caller.
      Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a typed DataSet with a record from the table "tbProjects"
  ''' (based on the primary key).
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                      ByVal guidProjectID As Guid) As clsDstbProjects
    Try
      ' The key goes in through a parameter, so no value is placed in the SQL text. When nothing
      ' matches, the caller gets a DataSet with an empty table, not Nothing.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        ' AddWithValue takes the SQL type from the Guid value, which gives a uniqueidentifier
        ' parameter.
        scmdCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a typed DataSet with a record from the table "tbProjects"
  ''' (based on the primary key).
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                      ByVal guidProjectID As Guid) As clsDstbProjects
    Try
      ' The caller's sort is applied to the key lookup and is checked before the SQL string is
      ' built, so a bad expression fails before any database work.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID ORDER BY " & ValidateOrderBy(strOrderBy)
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        scmdCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataSet: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  
  ''' <summary>
  ''' Returns a typed DataSet with a record from the table "tbProjects"
  ''' (based on the primary key).
  ''' </summary>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                      ByVal guidProjectID As Guid) As clsDstbProjects
    Try
      ' Runs the same query as the GetDataSet key lookup. Only the method name used in the error
      ' message differs.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        scmdCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet with a record from the table "tbProjects"
  ''' (based on the primary key or any other field or fields).
  ''' </summary>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                      ByVal ParamArray aspParams As SqlParameter()) As clsDstbProjects
    Try
      ' Every condition here uses "=", even for strings, so '%' or '_' in a string value is
      ' matched literally, not as a wildcard.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        ' The same '@' rule applies: "@ProjectKey" becomes the condition "[ProjectKey] =
        ' @ProjectKey".
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next spParam
      
      ' With no parameters the query has no WHERE clause and returns every row of the table.
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet with a record from the table "tbProjects"
  ''' (based on the primary key or any other field or fields).
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                      ByVal ParamArray aspParams As SqlParameter()) As clsDstbProjects
    Try
      ' Builds the same query as the GetRecord parameter overload, except that string values are
      ' matched with LIKE.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        ' The parameter's runtime value decides the operator. A string chooses LIKE, and anything
        ' else, including DBNull, chooses "=".
        If TypeOf spParam.Value Is String Then
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dstbReturnDataSet As New clsDstbProjects()
          sdaDataAdapter.Fill(dstbReturnDataSet, "tbProjects")
          Return dstbReturnDataSet
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function

  ''' <summary>
  ''' Returns the first populated data row from the table "tbProjects".
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                        As clsDrtbProjects
    
    ' The row stays Nothing unless the query returns something, and Nothing is what callers must
    ' check for.
    Dim drtbReturnDataRow As clsDrtbProjects = Nothing
    
    Try
      ' There is no WHERE and no ORDER BY, so the "first" row is whichever row the server sends
      ' first.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      ' The transaction is attached to the command because a SqlCommand run on a connection with a
      ' pending local transaction must be enlisted in it.
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          
          ' The typed table makes the adapter create typed rows, so Rows(0) can be assigned to the
          ' typed row variable.
          Using dttbReturnDataTable As New clsDttbProjects()
            sdaDataAdapter.Fill(dttbReturnDataTable)
            
            ' Only the first row is kept, and any further rows are dropped. With zero rows nothing
            ' is indexed, so no out-of-range error can occur.
            If dttbReturnDataTable.Rows.Count > 0 Then _
              drtbReturnDataRow = dttbReturnDataTable.Rows(0)
          End Using
        End Using
      End Using
      
      ' return null if nothing found...   DataTable will throw exception
      Return drtbReturnDataRow
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a populated data row from the table "tbProjects"
  ''' (based on the primary key or any other field or fields).
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsDrtbProjects
    
    Dim drtbReturnDataRow As clsDrtbProjects = Nothing
    
    Try
      ' Each parameter becomes an equality condition, in the same way as in the GetRecord
      ' parameter overload.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        ' A missing '@' is reported through the general handler below, so the caller receives it
        ' inside the GetDataRow error message.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        ' Trim removes '@' from both ends, so "@ProjectID" gives the column "[ProjectID]".
        astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next spParam
      
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      
      ' The command runs inside the caller's transaction, so it can read rows that the same
      ' transaction has changed but not yet committed.
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          
          Using dttbReturnDataTable As New clsDttbProjects()
            sdaDataAdapter.Fill(dttbReturnDataTable)
            
            ' When several rows match, the first one returned wins. Callers wanting a single
            ' definite row should filter on unique columns.
            If dttbReturnDataTable.Rows.Count > 0 Then _
              drtbReturnDataRow = dttbReturnDataTable.Rows(0)
          End Using
        End Using
      End Using
      
      ' return null if nothing found...   DataTable will throw exception
      Return drtbReturnDataRow
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function

  ''' <summary>
  ''' Returns a populated data row from the table "tbProjects"
  ''' (based on the primary key or any other field or fields).
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsDrtbProjects
    
    Dim drtbReturnDataRow As clsDrtbProjects = Nothing
    
    Try
      Dim astrFilter As New List(Of String)()
      ' Matches GetDataRow with parameters, except that string values use LIKE. A wildcard pattern
      ' can therefore match many rows, of which only the first is returned.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        ' For example, "@ProjectKey" with value "PRJ%" gives "[ProjectKey] LIKE @ProjectKey" and
        ' returns the first key that starts with that prefix.
        If TypeOf spParam.Value Is String Then
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        ' The names added here must be the same placeholders already written into the WHERE
        ' clause. The loop above built both from the same parameters.
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          
          Using dttbReturnDataTable As New clsDttbProjects()
            sdaDataAdapter.Fill(dttbReturnDataTable)
            
            If dttbReturnDataTable.Rows.Count > 0 Then _
              drtbReturnDataRow = dttbReturnDataTable.Rows(0)
          End Using
        End Using
      End Using
      
      ' return null if nothing found...   DataTable will throw exception
      Return drtbReturnDataRow
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function

  ''' <summary>
  ''' Returns a populated data row from the table "tbProjects"
  ''' (based on the primary key).
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal guidProjectID As Guid) As clsDrtbProjects
    
    Dim drtbReturnDataRow As clsDrtbProjects = Nothing
    
    Try
      ' The key is looked up inside the caller's transaction. The result is Nothing when no row
      ' has this ProjectID.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] WHERE [ProjectID] = @ProjectID"
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        ' The placeholder name here must match "@ProjectID" in the SQL text above exactly.
        scmdCommand.Parameters.AddWithValue("@ProjectID", guidProjectID)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          
          Using dttbReturnDataTable As New clsDttbProjects()
            sdaDataAdapter.Fill(dttbReturnDataTable)
            
            If dttbReturnDataTable.Rows.Count > 0 Then _
              drtbReturnDataRow = dttbReturnDataTable.Rows(0)
          End Using
        End Using
      End Using
      
      ' return null if nothing found...   DataTable will throw exception
      Return drtbReturnDataRow
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a typed DataTable containing all the records in the table "tbProjects"
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                            As clsDttbProjects
    Try
      ' Reads the whole table with no filter and no sort inside the caller's transaction. The
      ' returned DataTable is owned by the caller and is not disposed here.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dttbReturnDataTable As New clsDttbProjects()
          ' With no rows, Fill leaves the typed table empty. The empty table is returned rather
          ' than Nothing.
          sdaDataAdapter.Fill(dttbReturnDataTable)
          Return dttbReturnDataTable
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a typed DataTable containing all the records in the table "tbProjects"
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                            As clsDttbProjects
    Try
      ' Checks the sort before the command is created. An invalid expression is turned into the
      ' GetDataTable error message by the handler below.
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects] ORDER BY " & ValidateOrderBy(strOrderBy)
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dttbReturnDataTable As New clsDttbProjects()
          ' Rows come back in the order the ORDER BY gives, because the adapter adds them in the
          ' order it reads them.
          sdaDataAdapter.Fill(dttbReturnDataTable)
          Return dttbReturnDataTable
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  ''' <summary>
  ''' Returns a typed DataTable containing the records in the table "tbProjects"
  ''' that match the given fields.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams As SqlParameter()) As clsDttbProjects
    Try
      ' Like the GetDataRow parameter overload, but it keeps every matching row instead of only
      ' the first.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        ' Equality only: a string value must match the column value exactly, with no wildcards.
        astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next spParam
      
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        ' The placeholders written into the WHERE clause are bound here by name, so each
        ' parameter's value fills its own condition.
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dttbReturnDataTable As New clsDttbProjects()
          sdaDataAdapter.Fill(dttbReturnDataTable)
          Return dttbReturnDataTable
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
  
  ''' <summary>
  ''' Returns a sorted typed DataTable containing the records in the table "tbProjects"
  ''' that match the given fields.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams As SqlParameter()) As clsDttbProjects
    Try
      ' Combines the equality filter with a checked sort. The WHERE clause is built first so that
      ' ORDER BY can follow it.
      Dim astrFilter As New List(Of String)()
      Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"
      
      For Each spParam As SqlParameter In aspParams
        
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          
        astrFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next spParam
      
      If astrFilter.Count > 0 Then strSQL += " WHERE " & Join(astrFilter.ToArray(), " AND ")
      ' For example, the filter "@ProjectKey" with the sort "ProjectStartTime DESC" gives "...
      ' WHERE [ProjectKey] = @ProjectKey ORDER BY ProjectStartTime DESC".
      strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)
       
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        
        scmdCommand.Parameters.AddRange(aspParams)
        
        Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
          Dim dttbReturnDataTable As New clsDttbProjects()
          ' The caller's transaction and parameters are already on the command, so Fill runs the
          ' filtered, sorted query inside that transaction.
          sdaDataAdapter.Fill(dttbReturnDataTable)
          Return dttbReturnDataTable
        End Using
      End Using
    Catch exception As System.Threading.ThreadAbortException
      Throw
    Catch exception As Exception
      Throw New ApplicationException("clsDbtbProjects.GetDataTable: Error retrieving data from table ""tbProjects"": " & exception.Message, exception)
    End Try
  End Function
  
End Class
