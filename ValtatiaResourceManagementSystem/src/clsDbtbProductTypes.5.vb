' Reads rows of tbProductTypes through ADO.NET and hands them back as a typed DataSet, DataTable
' or single DataRow. Each query method builds a SELECT of the three columns. It then adds an
' optional WHERE, taken either from a ProductTypeID or from the names of caller-supplied
' SqlParameters. The Sort variants also add an ORDER BY that must first pass IsSafeOrderBy. A
' SqlDataAdapter fills a fresh typed container, and the command and adapter are disposed on every
' exit. Failures other than thread aborts are rethrown as ApplicationException wrapping the
' original. The Like variants switch string-valued parameters from = to LIKE, and the row and
' table variants run inside a caller-supplied SqlTransaction; no state is kept between calls.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbProductTypes

	#Region "Methods: Shared (Public): Queries: FillDataSet"

	''' <summary>
	''' Fetches rows whose ProductTypeID equals the given Guid into a new clsDstbProductTypes; a
	''' Guid that matches nothing returns a DataSet whose tbProductTypes table is empty, not
	''' Nothing.
	''' </summary>
	Friend Overloads Shared Function GetDataSet( _
				ByVal scConnection As SqlConnection, _
				ByVal guidProductTypeID As System.Guid _
			) As clsDstbProductTypes

		Try

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes] " & _
					"WHERE [ProductTypeID] = @ProductTypeID")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				'Parameters:
				cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)
					Dim dstReturn As New clsDstbProductTypes
					'Fill the DataSet:
					adSelect.Fill(dstReturn, "tbProductTypes")

					' Returning inside the Using blocks still disposes the adapter and the
					' command; the DataSet is declared outside them and survives.
					Return dstReturn
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Rethrown as itself so a thread abort is not wrapped into the ApplicationException
			' below.
			Throw
		Catch exError As Exception
			' Wraps any other failure, keeping the original as InnerException and prefixing the
			' method and table names to its message.
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataSet: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function
	
	''' <summary>
	''' Same lookup as GetDataSet with an ORDER BY appended; strOrderBy goes into the SQL text
	''' verbatim, so it is screened by IsSafeOrderBy before the query is built.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort( _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, _
				ByVal guidProductTypeID As System.Guid _
			) As clsDstbProductTypes
		
		Try

			' Rejected text raises ArgumentException inside the Try, so callers receive it wrapped
			' in ApplicationException; for example "Name;DROP" fails on the semicolon.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
			
			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes] " & _
					"WHERE [ProductTypeID] = @ProductTypeID " & _
					"ORDER BY " & strOrderBy)

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				'Parameters:
				cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)
					Dim dstReturn As New clsDstbProductTypes
					'Fill the DataSet:
					adSelect.Fill(dstReturn, "tbProductTypes")
					
					Return dstReturn
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataSet: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	''' <summary>
	''' Runs the same single-ID query as GetDataSet and returns the whole DataSet, so callers read
	''' the row from its tbProductTypes table.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
				ByVal scConnection As SqlConnection, _
				ByVal guidProductTypeID As System.Guid _
			) As clsDstbProductTypes

		Try

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes] " & _
					"WHERE [ProductTypeID] = @ProductTypeID")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				'Parameters:
				cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)
					Dim dstReturn As New clsDstbProductTypes
					'Fill the DataSet:
					adSelect.Fill(dstReturn, "tbProductTypes")

					Return dstReturn
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetRecord: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	''' <summary>
	''' Builds an equality filter from the parameters themselves: each name without its '@' is taken
	''' as the column, so the names must match columns of tbProductTypes. With no parameters the
	''' WHERE is omitted and every row is returned.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
				ByVal scConnection As SqlConnection, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDstbProductTypes

		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				' Names are checked before any SQL runs; a name such as "IsActive" without '@'
				' stops the whole call.
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				' For "@IsActive" this adds "[IsActive] = @IsActive". Trim removes '@' from both
				' ends of the name.
				listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
			Next
			' Two parameters "@IsActive" and "@ProductTypeName" give " WHERE [IsActive] =
			' @IsActive AND [ProductTypeName] = @ProductTypeName"; the clauses keep the order of
			' the ParamArray.
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)
					Dim dstReturn As New clsDstbProductTypes
					'Fill the DataSet:
					adSelect.Fill(dstReturn, "tbProductTypes")

					Return dstReturn
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetRecord: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	''' <summary>
	''' Works like GetRecord, but string-valued parameters are compared with LIKE so the caller can
	''' put wildcards in the value.
	''' </summary>
	Friend Overloads Shared Function GetRecordLike( _
				ByVal scConnection As SqlConnection, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDstbProductTypes

		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				' The test looks at the runtime type of Value: a String gives LIKE, and anything
				' else, including DBNull or Nothing, gives =. For example, "@ProductTypeName" =
				' "Wid%" yields "[ProductTypeName] LIKE @ProductTypeName", while "@IsActive" =
				' True yields "[IsActive] = @IsActive".
				If TypeOf spParam.Value Is String Then
					listClauses.Add("[" & strParamName.Trim("@"c) & "] LIKE " & strParamName)
				Else
					listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
				End If
			Next
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)
					Dim dstReturn As New clsDstbProductTypes
					'Fill the DataSet:
					adSelect.Fill(dstReturn, "tbProductTypes")

					Return dstReturn
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetRecord: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	#End Region

	#Region "Methods: Shared (Public): Queries: FillDataRow"

	''' <summary>
	''' Returns the first row the unfiltered SELECT yields, or Nothing when the table is empty; with
	''' no ORDER BY, which row comes first is left to the server.
	''' </summary>
	Friend Overloads Shared Function GetDataRow( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction _
			) As clsDrtbProductTypes

		' Starts as Nothing so an empty result falls through to the final Return unchanged.
		Dim drtReturn As clsDrtbProductTypes = Nothing
		Try

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Using dttReturn As New clsDttbProductTypes

						adSelect.Fill(dttReturn)
						' Rows(0) is converted to the typed row class; only the first row is kept
						' and any further rows are dropped.
						If (dttReturn.Rows.Count > 0) Then drtReturn = dttReturn.Rows(0)
					
					End Using '(dttReturn)
				End Using 'adSelect
			End Using 'cmdSelect

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataRow: " & _
					("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
		' Return sits after the Try so both the found-row and the empty cases leave through it.
		Return drtReturn
	End Function

	''' <summary>
	''' Applies the same equality filter as GetRecord, inside the caller's transaction, and returns
	''' only the first matching row or Nothing.
	''' </summary>
	Friend Overloads Shared Function GetDataRow( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDrtbProductTypes

		Dim drtReturn As clsDrtbProductTypes = Nothing
		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
			Next
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Using dttReturn As New clsDttbProductTypes

						adSelect.Fill(dttReturn)
						If (dttReturn.Rows.Count > 0) Then drtReturn = dttReturn.Rows(0)
					
					End Using '(dttReturn)
				End Using 'adSelect
			End Using 'cmdSelect

			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataRow: " & _
					("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
		Return drtReturn
	End Function

	''' <summary>
	''' Combines the LIKE rule of GetRecordLike with the first-row result of GetDataRow; a pattern
	''' matching several rows still yields just one.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDrtbProductTypes

		Dim drtReturn As clsDrtbProductTypes = Nothing
		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				If TypeOf spParam.Value Is String Then
					listClauses.Add("[" & strParamName.Trim("@"c) & "] LIKE " & strParamName)
				Else
					listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
				End If
			Next
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Using dttReturn As New clsDttbProductTypes

						adSelect.Fill(dttReturn)
						If (dttReturn.Rows.Count > 0) Then drtReturn = dttReturn.Rows(0)
					
					End Using '(dttReturn)
				End Using 'adSelect
			End Using 'cmdSelect

			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataRow: " & _
					("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
		Return drtReturn
	End Function

	''' <summary>
	''' Looks up one row by ProductTypeID within stTransaction; Nothing means no row has that ID.
	''' </summary>
	Friend Overloads Shared Function GetDataRow( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal guidProductTypeID As System.Guid _
			) As clsDrtbProductTypes

		Dim drtReturn As clsDrtbProductTypes = Nothing
		Try

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes] " & _
					"WHERE [ProductTypeID] = @ProductTypeID")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Parameters:
				cmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Using dttReturn As New clsDttbProductTypes

						adSelect.Fill(dttReturn)
						If (dttReturn.Rows.Count > 0) Then drtReturn = dttReturn.Rows(0)
					
					End Using '(dttReturn)
				End Using 'adSelect
			End Using 'cmdSelect

			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataRow: " & _
					("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
		Return drtReturn
	End Function

	#End Region

	#Region "Methods: Shared (Public): Queries: FillDataTable"

	''' <summary>
	''' Loads every row of tbProductTypes into a new typed DataTable, in whatever order the server
	''' returns them.
	''' </summary>
	Friend Shared Function GetDataTable( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction _
			) As clsDttbProductTypes

		Try

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					' Not in a Using, unlike in the row methods, because the table itself is
					' returned to the caller.
					Dim dttReturn As New clsDttbProductTypes
					'Fill the DataTable:
					adSelect.Fill(dttReturn)

					Return dttReturn
					
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataTable: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function
	
	''' <summary>
	''' Loads the whole table sorted by strOrderBy, which is screened first. For example,
	''' "ProductTypeName DESC, IsActive" yields "... FROM [tbProductTypes] ORDER BY ProductTypeName
	''' DESC, IsActive".
	''' </summary>
	Friend Shared Function GetDataTableSort( _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction _
			) As clsDttbProductTypes
		
		Try

			If Not IsSafeOrderBy(strOrderBy) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
			
			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes] " & _
					"ORDER BY " & strOrderBy)

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Dim dttReturn As New clsDttbProductTypes
					'Fill the DataTable:
					adSelect.Fill(dttReturn)

					Return dttReturn
					
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataTable: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	''' <summary>
	''' Equality-filtered table load; with no parameters it returns the same rows as the unfiltered
	''' GetDataTable.
	''' </summary>
	Friend Shared Function GetDataTable( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDttbProductTypes

		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
			Next
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Dim dttReturn As New clsDttbProductTypes
					'Fill the DataTable:
					adSelect.Fill(dttReturn)

					Return dttReturn
					
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataTable: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function
	
	''' <summary>
	''' Filtered and sorted load: the WHERE is built from the parameter names as in GetDataTable,
	''' then the ORDER BY is added.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal ParamArray aspParams() As SqlParameter _
			) As clsDttbProductTypes
		
		Try

			Dim listClauses As New List(Of String)

			'Query string:
			Dim strSQL As String = ("SELECT " & _
					"[ProductTypeID], [ProductTypeName], [IsActive] " & _
					"FROM [tbProductTypes]")

			'WHERE clauses:
			For Each spParam As SqlParameter In aspParams

				Dim strParamName As String = spParam.ParameterName
				If Not strParamName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParamName)

				listClauses.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
			Next
			If listClauses.Count > 0 Then strSQL &= " WHERE " & Join(listClauses.ToArray, " AND ")

			' Runs after the parameter loop, so a missing '@' is reported before a bad sort
			' clause.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

			' The leading space separates ORDER BY from the table name or the last WHERE clause.
			strSQL = (strSQL & _
					" ORDER BY " & strOrderBy)

			'Command:
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				'Parameters:
				cmdSelect.Parameters.AddRange(aspParams)

				'Adapter:
				Using adSelect As New SqlDataAdapter(cmdSelect)

					Dim dttReturn As New clsDttbProductTypes
					'Fill the DataTable:
					adSelect.Fill(dttReturn)

					Return dttReturn
					
				End Using 'adSelect
			End Using 'cmdSelect
			
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException(("clsDbtbProductTypes.GetDataTable: " & _
				("Error retrieving data from table ""tbProductTypes"": " & exError.Message)), exError)
		End Try
	End Function

	#End Region

	'Allows only column names, brackets, dots, commas, spaces and sort keywords in an ORDER BY clause:
	Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
		' Nothing passes the check. An empty or all-space string passes the character loop but
		' fails the pattern, which needs at least one term.
		If strOrderBy Is Nothing Then Return True
		For Each chOrder As Char In strOrderBy
			' The first pass allows only letters, digits, space, underscore, comma, dot and square
			' brackets, so quotes, semicolons, dashes and parentheses are refused before the
			' pattern runs.
			If Not (Char.IsLetterOrDigit(chOrder) OrElse " _,.[]".IndexOf(chOrder) >= 0) Then Return False
		Next
		' Each comma-separated term must be one column name, plain or bracketed and optionally
		' dotted, followed by at most ASC or DESC. Any other word in a term returns False.
		Dim strTerm As String = "(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?"
		' The pattern is anchored at both ends with case ignored, so "desc" is accepted. "[Product
		' Type].Name desc, IsActive" matches, but "Name DESC ASC" and "Name Name" do not, since a
		' term allows at most one direction word.
		Return Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
	End Function

End Class
