' Reads and deletes rows of the tbDocs table through ADO.NET, returning results as the typed
' clsDttbDocs table or clsDstbDocs DataSet. Each method in the select region builds a SELECT of
' the same four columns, and some add a WHERE clause built from caller parameters. The sorted
' variants also add an ORDER BY that CheckOrderByExpression must approve first, and every select
' method then fills a fresh result through a SqlDataAdapter. Most methods run on a connection and
' transaction supplied by the caller, while one Delete overload and GetDocData open their own
' connection from g_strConnectionString. Failures surface as ApplicationException carrying the
' original exception as InnerException.
Option Strict On
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbtbDocs

   ' Database table Select/Insert/Update/Delete/Refresh methods

#Region "Select Methods tbDocs"

   ''' <summary>
   ''' Guards every sorted query, because strOrderBy is concatenated into the SQL text rather than
   ''' passed as a parameter. It accepts only comma-separated column references made of letters,
   ''' digits, underscores, dots and square brackets, each optionally followed by ASC or DESC in any
   ''' case. For example "DocName DESC, [DocID]" passes, while "DocName; DELETE" fails on the
   ''' semicolon. Nothing or an empty string also fails, since at least one name character is
   ''' required.
   ''' </summary>
   Private Shared Sub CheckOrderByExpression(ByVal strOrderBy As String)

      ' The pattern is anchored with ^ and $, so the whole string must match, with surrounding
      ' whitespace allowed.
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
         Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

   End Sub

   ''' <summary>
   ''' Returns the rows whose DocID equals guidDocID as a typed clsDttbDocs table, or an empty table
   ''' when none match. The command is bound to the caller's connection and transaction, so the read
   ''' sees changes already made inside that transaction; stTransaction may be Nothing when none is
   ''' open.
   ''' </summary>
   Friend Overloads Shared Function GetDataTable( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidDocID As System.Guid) As clsDttbDocs

      Const _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            ' AddWithValue infers the type from the Guid, so the value is sent as a
            ' uniqueidentifier.
            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               ' The function name doubles as the result variable; it is only returned if Fill
               ' completes, since any exception below is rethrown.
               GetDataTable = New clsDttbDocs()

               ' Fill opens the connection itself if it is closed and closes it again afterwards;
               ' an already open connection, as one with a transaction must be, is left open.
               adpToExecute.Fill(GetDataTable)

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         ' Rethrowing as-is keeps a thread abort from being wrapped by the general handler below.
         Throw

      Catch ex As Exception

         ' Keeps the original as InnerException and appends its message, so callers see both the
         ' method label and the database error.
         Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Same DocID lookup as GetDataTable with the caller's ORDER BY clause appended.
   ''' </summary>
   Friend Overloads Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidDocID As System.Guid) As clsDttbDocs

      ' The text is assembled before validation, but nothing reaches the server until
      ' CheckOrderByExpression passes; a Nothing strOrderBy concatenates as empty here and is
      ' rejected there.
      Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs] WHERE [DocID] = @DocID ORDER BY " & strOrderBy

      Try

         ' This throws inside the Try, so a bad sort expression reaches the caller wrapped a
         ' second time, with the "Invalid sort expression" exception as InnerException.
         CheckOrderByExpression(strOrderBy)

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataTableSort = New clsDttbDocs()

               adpToExecute.Fill(GetDataTableSort)

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataTable: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Reads every row of tbDocs, inactive ones included and with DocData for each, into a new typed
   ''' DataSet.
   ''' </summary>
   Friend Overloads Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDstbDocs

      Const _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSet = New clsDstbDocs()

               ' The name "tbDocs" directs the rows into the DataSet table of that name; if none
               ' exists, Fill creates it.
               adpToExecute.Fill(GetDataSet, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Like the parameterless GetDataSet but ordered; the sort text is validated before the command
   ''' is created.
   ''' </summary>
   Friend Overloads Shared Function GetDataSetSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDstbDocs

      Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs] ORDER BY " & strOrderBy

      Try

         CheckOrderByExpression(strOrderBy)

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSetSort = New clsDstbDocs()

               adpToExecute.Fill(GetDataSetSort, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   Friend Overloads Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            ' The leading "@" is required because the name serves both as the SQL placeholder and,
            ' once trimmed, as the column name. The check runs before any SQL is sent, so a bad
            ' name throws without touching the database.
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            Else
               ' Trim strips "@" from both ends and the rest is used verbatim as the column name,
               ' so it must name a column of tbDocs or the server reports an error when Fill runs.
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         ' Skipping an empty list avoids emitting a bare " WHERE ".
         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            ' The same SqlParameter objects are attached to the command, so their values fill the
            ' placeholders written above.
            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSet = New clsDstbDocs()

               adpToExecute.Fill(GetDataSet, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Combines the equality filter of the ParamArray GetDataSet with a validated ORDER BY; the
   ''' WHERE clause is appended first because SQL requires ORDER BY to follow it.
   ''' </summary>
   Friend Overloads Shared Function GetDataSetSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            Else
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         ' Validation precedes the concatenation on the next line, so invalid sort text throws
         ' before it enters the SQL.
         CheckOrderByExpression(strOrderBy)

         _strSQL &= " ORDER BY " & strOrderBy

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSetSort = New clsDstbDocs()

               adpToExecute.Fill(GetDataSetSort, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   Friend Overloads Shared Function GetDataSetLike( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            ElseIf TypeOf _spParam.Value Is String Then
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] LIKE " & _spParam.ParameterName & "")
            Else
               ' Values that are not String, including Nothing and DBNull.Value, compare with =,
               ' and under standard SQL null handling = against NULL matches no row.
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSetLike = New clsDstbDocs()

               adpToExecute.Fill(GetDataSetLike, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' The LIKE-or-equals filter of GetDataSetLike followed by a validated ORDER BY clause.
   ''' </summary>
   Friend Overloads Shared Function GetDataSetLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            ElseIf TypeOf _spParam.Value Is String Then
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] LIKE " & _spParam.ParameterName & "")
            Else
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         CheckOrderByExpression(strOrderBy)

         _strSQL &= " ORDER BY " & strOrderBy

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSetLikeSort = New clsDstbDocs()

               adpToExecute.Fill(GetDataSetLikeSort, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Same query as GetDataTable, but returns a typed DataSet holding a tbDocs table instead of the
   ''' bare table.
   ''' </summary>
   Friend Overloads Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidDocID As System.Guid) As clsDstbDocs

      Const _strSQL As String = "SELECT " & _
         "[DocID], " & _
         "[DocName], " & _
         "[DocData], " & _
         "[IsActive] " & _
         "FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetDataSet = New clsDstbDocs()

               adpToExecute.Fill(GetDataSet, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetDataSet: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Same DocID lookup and result shape as the Guid overload of GetDataSet; an unmatched ID yields
   ''' an empty tbDocs table rather than an error.
   ''' </summary>
   Friend Shared Function GetRecord( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidDocID As System.Guid) As clsDstbDocs

      Const _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetRecord = New clsDstbDocs()

               adpToExecute.Fill(GetRecord, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Equality-filtered lookup built as in the ParamArray GetDataSet; nothing limits the result to
   ''' one row, so several matches all come back.
   ''' </summary>
   Friend Shared Function GetRecord( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            Else
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetRecord = New clsDstbDocs()

               adpToExecute.Fill(GetRecord, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' LIKE-or-equals filtered lookup built as in GetDataSetLike, without ordering.
   ''' </summary>
   Friend Shared Function GetRecordLike( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDstbDocs

      Try

         Dim _listWhere As New List(Of String)

         Dim _strSQL As String = "SELECT " & _
            "[DocID], " & _
            "[DocName], " & _
            "[DocData], " & _
            "[IsActive] " & _
            "FROM [tbDocs]"

         Dim _spParam As SqlParameter

         For Each _spParam In aspParams
            If Not _spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _spParam.ParameterName & "")
            ElseIf TypeOf _spParam.Value Is String Then
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] LIKE " & _spParam.ParameterName & "")
            Else
               _listWhere.Add("[" & _spParam.ParameterName.Trim("@"c) & "] = " & _spParam.ParameterName & "")
            End If
         Next

         If _listWhere.Count > 0 Then
            _strSQL &= " WHERE " & Join(_listWhere.ToArray, " AND ")
         End If

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddRange(aspParams)

            Using adpToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

               GetRecordLike = New clsDstbDocs()

               adpToExecute.Fill(GetRecordLike, "tbDocs")

            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.GetRecord: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

#End Region

#Region "Delete Methods tbDocs"

   ''' <summary>
   ''' Opens its own connection from g_strConnectionString, so the delete commits on its own and
   ''' cannot join a caller's transaction. Deleting an ID that is not present affects zero rows and
   ''' raises no error, since the count from ExecuteNonQuery is discarded.
   ''' </summary>
   Friend Shared Sub Delete( _
         ByVal guidDocID As System.Guid)

      Const _strSQL As String = "DELETE FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cnToExecute As SqlConnection = New SqlConnection(g_strConnectionString)

            cnToExecute.Open()

            Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, cnToExecute)

               cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

               cmdToExecute.ExecuteNonQuery()

            End Using

            ' Closes on the normal path; if an exception skips this line, disposing the connection
            ' at End Using closes it as well.
            cnToExecute.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.Delete: Error deleting data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
   ''' open it. The command carries no transaction, so this overload fits a connection with no
   ''' pending local transaction; SqlCommand raises an error otherwise, and the three-argument
   ''' overload covers that case.
   ''' </summary>
   Friend Shared Sub Delete( _
         ByVal scConnection As SqlConnection, _
         ByVal guidDocID As System.Guid)

      Const _strSQL As String = "DELETE FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection)

            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.Delete: Error deleting data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Runs inside the caller's transaction, so the delete is undone if the caller rolls back;
   ''' committing is left to the caller.
   ''' </summary>
   Friend Shared Sub Delete( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidDocID As System.Guid)

      Const _strSQL As String = "DELETE FROM [tbDocs] WHERE [DocID] = @DocID"

      Try

         Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, scConnection, stTransaction)

            cmdToExecute.Parameters.AddWithValue("@DocID", guidDocID)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch ex As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsDbtbDocs.Delete: Error deleting data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Sub

#End Region

#Region "Other Meathods tbDocs"

   ''' <summary>
   ''' Fetches the DocData bytes of the active row (IsActive = 1) named strDocName. ExecuteScalar
   ''' reads the first column of the first row, so if several active rows share the name, which one
   ''' is returned is not defined. No match returns Nothing; a NULL DocData arrives as DBNull, fails
   ''' the DirectCast and is rethrown as ApplicationException.
   ''' </summary>
   Friend Shared Function GetDocData(ByVal strDocName As String) As Byte()

      Try

         Dim _strSQL As String = "SELECT DocData FROM tbDocs WHERE IsActive=1 AND DocName=@DocName"

         Using cnToExecute As SqlConnection = New SqlConnection(g_strConnectionString)

            cnToExecute.Open()

            Using cmdToExecute As SqlCommand = New SqlCommand(_strSQL, cnToExecute)

               ' The name travels as a parameter, so any text in strDocName is treated as a value,
               ' not as SQL.
               cmdToExecute.Parameters.Add(New SqlParameter("@DocName", strDocName))

               GetDocData = DirectCast(cmdToExecute.ExecuteScalar(), Byte())

            End Using

            cnToExecute.Close()

         End Using

      Catch ex As Exception

         ' With no separate ThreadAbortException branch here, every exception from this method is
         ' wrapped.
         Throw New ApplicationException("clsDbtbDocs.GetDocData: Error retrieving data from table ""tbDocs"": " & ex.Message, ex)

      End Try

   End Function

#End Region

End Class
