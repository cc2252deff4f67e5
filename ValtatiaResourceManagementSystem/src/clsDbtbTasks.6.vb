' Reads rows of the tbTasks table through SqlClient and returns them as a typed clsDstbTasks
' dataset, a clsDttbTasks table or a single clsDrtbTasks row. Every query selects the same nine
' columns. Optional filters come from SqlParameter objects: each name, without its '@', is used as
' the column name, and the tests are joined with AND. Tests are equality tests, except in the Like
' variants, which use LIKE for string values. The Sort variants append a caller-supplied ORDER BY
' clause only after CheckOrderBy accepts it, and any failure other than a thread abort is rethrown
' as an ApplicationException with the original as its inner exception.
Partial Friend NotInheritable Class clsDbtbTasks

#Region " GetRecord "
	''' <summary>
	''' No transaction is set on the command, so under SqlClient the connection must not have a
	''' pending local transaction. The result is a new clsDstbTasks whose tbTasks table holds every
	''' matching row, or every row when no parameters are passed.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDstbTasks

		Try

			' Collects one predicate per parameter; e.g. a parameter named "@RigName" yields
			' "[RigName] = @RigName", and two parameters give "[A] = @A AND [B] = @B" after the
			' join below.
			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The same name is used both as the placeholder in the SQL text and as the bound
				' parameter name, so it must carry the '@'. The ApplicationException thrown here
				' is caught by the outer catch and wrapped again, so the caller sees this text
				' inside the outer message. A parameter whose name is Nothing fails here with a
				' NullReferenceException, which is wrapped the same way.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, so the bracketed column name is the
				' parameter name without its leading sigil.
				saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			' With no parameters the WHERE clause is left out entirely and the query returns the
			' whole table.
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection)
				' The caller's parameter objects are attached to this command so that the
				' placeholders in the WHERE text bind to their values.
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create dataset and fill;
					Dim dstData As New clsDstbTasks()
					' Fill opens the connection if it is closed and closes it again afterwards,
					' but leaves an already open connection open. The rows go into the dataset
					' table named tbTasks.
					sqDat.Fill(dstData, "tbTasks")
					Return dstData
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

	End Function 'GetRecord

	''' <summary>
	''' Same as GetRecord, except that string-valued parameters are compared with LIKE, so the
	''' caller puts any % or _ wildcards into the value itself.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDstbTasks

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value decides the operator; e.g. "@TaskName" holding
				' "Drill%" and "@ProjectKey" holding a Guid give "[TaskName] LIKE @TaskName AND
				' [ProjectKey] = @ProjectKey". A value of Nothing or DBNull is not a String, so it
				' uses =.
				If TypeOf spParam.Value Is String Then
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create dataset and fill;
					Dim dstData As New clsDstbTasks()
					' The rows are loaded into the tbTasks table of a new dataset, the same way
					' GetRecord does it.
					sqDat.Fill(dstData, "tbTasks")
					Return dstData
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

	End Function 'GetRecordLike
#End Region 'GetRecord

#Region " GetDataRow "
	''' <summary>
	''' Returns the first row of an unfiltered select that has no ORDER BY, so which row comes back
	''' is up to the server. The result is Nothing when the table is empty.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction) As clsDrtbTasks
		Dim drwData As clsDrtbTasks = Nothing

		Try

			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' The command was given the caller's transaction, which SqlClient requires when
				' the connection has a local transaction pending.
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					Using dttTable As New clsDttbTasks()
						sqDat.Fill(dttTable)
						' Only the first row is kept; any further rows loaded by the fill are
						' ignored.
						If dttTable.Rows.Count > 0 Then
							drwData = dttTable.Rows(0)
						End If
					End Using
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return drwData
	End Function

	''' <summary>
	''' Builds the same AND-joined equality filter as GetRecord but runs inside the caller's
	''' transaction, returning only the first matching row or Nothing when none match.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDrtbTasks
		Dim drwData As clsDrtbTasks = Nothing

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			' With no parameters this overload behaves like the parameterless GetDataRow and
			' returns an arbitrary first row of the table.
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					Using dttTable As New clsDttbTasks()
						sqDat.Fill(dttTable)
						' When several rows match, which one comes first is not fixed, because the
						' query has no ORDER BY.
						If dttTable.Rows.Count > 0 Then
							drwData = dttTable.Rows(0)
						End If
					End Using
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return drwData
	End Function

	''' <summary>
	''' Combines the LIKE rule of GetRecordLike with the first-row result of GetDataRow. A pattern
	''' such as "%" on a string column can match many rows, of which only one is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDrtbTasks
		Dim drwData As clsDrtbTasks = Nothing

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values get LIKE and every other value gets =, decided separately for each
				' parameter.
				If TypeOf spParam.Value Is String Then
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					Using dttTable As New clsDttbTasks()
						sqDat.Fill(dttTable)
						' Zero matches leave drwData as Nothing, which is what the caller
						' receives.
						If dttTable.Rows.Count > 0 Then
							drwData = dttTable.Rows(0)
						End If
					End Using
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return drwData
	End Function

	''' <summary>
	''' Looks up a task by its TaskID. The parameter is built here, so callers need not name it or
	''' add the '@' themselves.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal guidTaskID As System.Guid) As clsDrtbTasks
		Dim drwData As clsDrtbTasks = Nothing

		Try

			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks] " & _
				"WHERE [TaskID] = @TaskID"
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' AddWithValue infers the SQL type from the Guid, so the value binds as a
				' uniqueidentifier.
				sqCmd.Parameters.AddWithValue("@TaskID", guidTaskID)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					Using dttTable As New clsDttbTasks()
						sqDat.Fill(dttTable)
						' If TaskID is unique, at most one row can match; zero matches return
						' Nothing.
						If dttTable.Rows.Count > 0 Then
							drwData = dttTable.Rows(0)
						End If
					End Using
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return drwData
	End Function

#End Region 'GetDataRow

#Region " GetDataTable "
	'only allow column names, brackets, commas, dots and sort keywords in an ORDER BY clause;
	Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
		' The pattern accepts a comma-separated list of items, each a dotted name made of bare
		' words or bracketed words-with-spaces, optionally followed by ASC or DESC in any case.
		' For example, "[TaskStartTime] desc, dbo.TaskName" passes, while "LEN(TaskName)" fails on
		' the parentheses. Because the whole group is optional, blank or whitespace-only text
		' passes, and Nothing skips the test altogether.
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
	End Sub

	''' <summary>
	''' Loads the whole table into a new clsDttbTasks using the caller's connection and transaction.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					' dttData is assigned only on this path; every failure leaves through a throw,
					' so the Return below never sees it unassigned.
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

	''' <summary>
	''' Works like GetDataTable but appends strOrderBy verbatim after ORDER BY, so the text is
	''' validated before it is used.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			' Validation happens before the SQL text is built, so an invalid sort string throws
			' before any command is created. The outer catch then wraps it again.
			CheckOrderBy(strOrderBy)
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks] " & _
				"ORDER BY " & strOrderBy
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

	''' <summary>
	''' A filtered version of GetDataTable: each parameter becomes an equality test joined with AND,
	''' and all matching rows are returned.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Without these parameters the placeholders in the WHERE text would have no values
				' and the query would fail.
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

	''' <summary>
	''' Combines the equality filter with a validated ORDER BY. SQL requires WHERE to come before
	''' ORDER BY, so the sort is appended last.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			' Checked after the WHERE text is built but before the sort is concatenated, so a
			' rejected sort string stops the method before the command exists.
			CheckOrderBy(strOrderBy)
			strSql &= " ORDER BY " & strOrderBy
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

	''' <summary>
	''' Returns all rows that pass the per-parameter LIKE or = tests; with no parameters it returns
	''' the whole table.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' For example, a RigName value of "A%" matches every rig name starting with A,
				' while a non-string value must match exactly.
				If TypeOf spParam.Value Is String Then
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

	''' <summary>
	''' Applies the same filter as GetDataTableLike and then a validated ORDER BY after it.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDttbTasks
		Dim dttData As clsDttbTasks

		Try

			Dim saWhere As New List(Of String)
			'make sure the parameters all have names starting with "@";
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next 'spParam
			'define the sql text;
			Dim strSql As String = _
				"SELECT " & _
				"[TaskID], " & _
				"[ProjectKey], " & _
				"[TaskName], " & _
				"[TaskStartTime], " & _
				"[TaskDuration], " & _
				"[ParentTaskID], " & _
				"[TaskPercentComplele], " & _
				"[AllProperties], " & _
				"[RigName] " & _
				"FROM [tbTasks]"
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If
			' CheckOrderBy throws an ApplicationException that the outer catch wraps again, so the
			' caller finds the 'Invalid sort order' text inside the outer message.
			CheckOrderBy(strOrderBy)
			strSql &= " ORDER BY " & strOrderBy
			'create command and dataadapter;
			Using sqCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqCmd.Parameters.AddRange(aspParams)
				Using sqDat As New SqlClient.SqlDataAdapter(sqCmd)
					'create datatable and fill;
					dttData = New clsDttbTasks()
					' An empty result is an empty table, not Nothing, unlike in the GetDataRow
					' methods.
					sqDat.Fill(dttData)
				End Using 'sqDat
			End Using 'sqCmd

		Catch ex As Threading.ThreadAbortException
			'allow thread to abort;
			Throw

		Catch ex As Exception
			'throw other exceptions;
			Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)

		End Try

		Return dttData
	End Function

#End Region ' GetDataTable


End Class ' clsDbtbTasks
