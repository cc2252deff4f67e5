' Reads rows of the tbUsers table through ADO.NET SqlClient and returns them as the typed
' clsDstbUsers dataset, the clsDttbUsers table or a single clsDrtbUsers row. Every method selects
' the same ten columns and adds one of three kinds of filter: none, a fixed UserID match, or a
' WHERE clause built from the names of caller-supplied SqlParameters. Some methods add an ORDER BY
' that GetSafeOrderBy rebuilds from a caller string, accepting only names listed in
' astrSortColumns. The caller owns the connection and, where one is taken, the transaction, and
' SqlDataAdapter.Fill opens a closed connection and restores its state afterwards. Failures come
' back as an ApplicationException whose inner exception is the original, except
' ThreadAbortException, which passes through untouched.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbtbUsers

#Region " Data Access Methods "

	''' <summary>
	''' Column names accepted by GetSafeOrderBy, compared ignoring case; they match the ten selected
	''' columns, so a column added to the SELECT lists can only be sorted on once it is also added
	''' here.
	''' </summary>
	Private Shared ReadOnly astrSortColumns As String() = {"UserID", "RoleID", "Username", "Password", "FirstName", "LastName", "PositionDescription", "IsActive", "CreatedDate", "ModifiedDate"}

	''' <summary>
	''' Rebuilds a comma-separated sort list so that each item is a bracketed column from
	''' astrSortColumns plus an optional ASC or DESC, throwing ApplicationException on anything
	''' else; for example "lastname desc, [FirstName]" becomes "[lastname] DESC, [FirstName]",
	''' keeping the caller's casing of the name.
	''' </summary>
	Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String

		Dim strItems As New List(Of String)

		' Split on an empty or Nothing string returns one empty item, so an empty sort list, or
		' one with a trailing comma such as "UserID,", reaches the zero-word check below and
		' throws.
		For Each strItem As String In Split(strOrderBy, ",")
			' Spaces and tabs both separate words, and repeated whitespace is dropped, so
			' "LastName   DESC" still gives exactly two words.
			Dim astrWords As String() = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' Each item must be a column alone or a column plus a direction; "LastName DESC NULLS"
			' or an empty item is rejected before any SQL is built.
			If astrWords.Length = 0 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' Strips any leading and trailing brackets so "[UserID]" and "UserID" both match the
			' list, and the name is bracketed again when the item is rebuilt.
			Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
			' Only names in the list get into the ORDER BY text; a misspelt or unknown column
			' fails here rather than in SQL Server.
			If Not astrSortColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort column: " & strColumn)
			Dim strDirection As String = ""
			If astrWords.Length = 2 Then
				' Upper-casing makes "desc", "Desc" and "DESC" all equal before the check.
				strDirection = astrWords(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & astrWords(1))
				' The leading space separates the direction from the bracketed column when the
				' item is rebuilt below.
				strDirection = " " & strDirection
			End If
			' A bare column gets no direction, leaving SQL Server's default ascending order.
			strItems.Add("[" & strColumn & "]" & strDirection)
		Next

		Return Join(strItems.ToArray, ", ")
	End Function

	''' <summary>
	''' Returns the rows whose UserID equals guidUserID, sorted by strOrderBy, in a clsDstbUsers
	''' dataset; with no transaction argument, the command runs outside any transaction the caller
	''' may have open on the connection.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal guidUserID As Guid) As clsDstbUsers

		Dim strSQL As String

		' GetSafeOrderBy runs inside this Try, so a rejected sort list arrives wrapped in a second
		' ApplicationException with this method's message prefix.
		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers] " & _
				"WHERE [UserID] = @UserID " & _
				"ORDER BY " & GetSafeOrderBy(strOrderBy)

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				' AddWithValue infers the SQL type from the Guid, so the filter compares
				' uniqueidentifier values.
				cmdToExecute.Parameters.AddWithValue("@UserID", guidUserID)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dstReturn As clsDstbUsers = New clsDstbUsers
					' Fills the dataset's "tbUsers" table; no matching row leaves an empty table,
					' and the dataset is still returned, never Nothing.
					sdaToFill.Fill(dstReturn, "tbUsers")
					Return dstReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			' Rethrows ThreadAbortException as is, so the general handler below does not turn an
			' aborting thread into an ApplicationException.
			Throw

		Catch ex As Exception

			' The original exception is kept as InnerException, and its message is appended to the
			' context text.
			Throw New ApplicationException("clsDbtbUsers.GetDataSet: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Fetches the rows with the given UserID into a new dataset, without ordering; as with the
	''' other methods that take no transaction, a connection with an open local transaction makes
	''' SqlClient refuse the command, so callers in a transaction use the GetDataRow overloads.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidUserID As Guid) As clsDstbUsers

		Dim strSQL As String

		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers] " & _
				"WHERE [UserID] = @UserID"

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdToExecute.Parameters.AddWithValue("@UserID", guidUserID)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dstReturn As clsDstbUsers = New clsDstbUsers
					sdaToFill.Fill(dstReturn, "tbUsers")
					Return dstReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDstbUsers

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				' Each name serves as the placeholder in the SQL and, without its "@", as the
				' column name, so a name without the prefix would produce an unbound column
				' comparison.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes "@" from both ends of the name; the remaining text is bracketed as
				' the column and is not checked against astrSortColumns.
				strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Only adds WHERE when at least one parameter was supplied, so an empty list leaves a
			' plain SELECT.
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dstReturn As clsDstbUsers = New clsDstbUsers
					' The typed dataset receives every matching row; callers read them from its
					' "tbUsers" table.
					sdaToFill.Fill(dstReturn, "tbUsers")
					Return dstReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDstbUsers

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only values of type String take LIKE; Nothing, DBNull, Guid, Boolean or date
				' values fall to the equality branch.
				If TypeOf spParam.Value Is String Then
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dstReturn As clsDstbUsers = New clsDstbUsers
					sdaToFill.Fill(dstReturn, "tbUsers")
					Return dstReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetRecord: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Reads the whole table inside the caller's transaction and returns its first row, or Nothing
	''' when the table is empty; there is no ORDER BY, so this code does not decide which row is
	''' first.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrtbUsers

		Dim drReturn As clsDrtbUsers = Nothing

		Dim strSQL As String

		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Using dttReturn As clsDttbUsers = New clsDttbUsers
						sdaToFill.Fill(dttReturn)
						' Only the first row is kept, converted to the typed row class; any
						' further rows are discarded.
						If dttReturn.Rows.Count > 0 Then drReturn = CType(dttReturn.Rows(0), clsDrtbUsers)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try

		' Reached only on success; Nothing here means the query returned no rows.
		Return drReturn
	End Function

	''' <summary>
	''' Equality-filtered lookup inside the caller's transaction, returning the first match or
	''' Nothing; the WHERE text is built exactly as in the ParamArray GetRecord.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrtbUsers

		Dim drReturn As clsDrtbUsers = Nothing

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				' Names without a leading "@" are refused before any command is created.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Using dttReturn As clsDttbUsers = New clsDttbUsers
						sdaToFill.Fill(dttReturn)
						' With several matches, rows after the first are ignored, so filters meant
						' to identify one user should use unique columns.
						If dttReturn.Rows.Count > 0 Then drReturn = CType(dttReturn.Rows(0), clsDrtbUsers)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try

		' Nothing when no row satisfied every condition.
		Return drReturn
	End Function

	''' <summary>
	''' Single-row form of the LIKE search: String values use LIKE and the rest use equality, all
	''' joined with AND, inside the caller's transaction.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrtbUsers

		Dim drReturn As clsDrtbUsers = Nothing

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The comparison operator is chosen from the runtime type of each parameter's
				' Value, not from its SqlDbType.
				If TypeOf spParam.Value Is String Then
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Using dttReturn As clsDttbUsers = New clsDttbUsers
						sdaToFill.Fill(dttReturn)
						' Only the first match is returned, so a broad pattern such as "%" gives
						' one arbitrary matching row.
						If dttReturn.Rows.Count > 0 Then drReturn = CType(dttReturn.Rows(0), clsDrtbUsers)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Looks up one user by UserID inside the caller's transaction, returning the typed row or
	''' Nothing when no row has that UserID.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal guidUserID As Guid) As clsDrtbUsers

		Dim drReturn As clsDrtbUsers = Nothing

		Dim strSQL As String

		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers] " & _
				"WHERE [UserID] = @UserID"

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' The Guid becomes a uniqueidentifier parameter, so the ID never enters the SQL
				' text.
				cmdToExecute.Parameters.AddWithValue("@UserID", guidUserID)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Using dttReturn As clsDttbUsers = New clsDttbUsers
						sdaToFill.Fill(dttReturn)
						' A missing user leaves drReturn as Nothing instead of raising an error.
						If dttReturn.Rows.Count > 0 Then drReturn = CType(dttReturn.Rows(0), clsDrtbUsers)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataRow: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Returns every row of tbUsers, in no defined order, in a new typed table, running under the
	''' caller's transaction.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDttbUsers

		Dim strSQL As String

		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dttReturn As clsDttbUsers = New clsDttbUsers
					' Fill with a DataTable loads the rows straight into this typed table; an
					' empty result yields an empty table, not Nothing.
					sdaToFill.Fill(dttReturn)
					Return dttReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns every row sorted by the ORDER BY that GetSafeOrderBy rebuilds, so an invalid sort
	''' list throws before the query runs.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDttbUsers

		Dim strSQL As String

		Try

			'Initialise the command text
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers] " & _
				"ORDER BY " & GetSafeOrderBy(strOrderBy)

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dttReturn As clsDttbUsers = New clsDttbUsers
					sdaToFill.Fill(dttReturn)
					Return dttReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Typed-table form of the equality filter; with no parameters it returns the whole table, like
	''' the overload without a ParamArray.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDttbUsers

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				' The "@" rule applies here too, since each name doubles as placeholder and column
				' name.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dttReturn As clsDttbUsers = New clsDttbUsers
					sdaToFill.Fill(dttReturn)
					Return dttReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDttbUsers

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If
			' The ORDER BY is always appended, so this overload cannot be called without a valid
			' sort list even when no parameters are given.
			strSQL += " ORDER BY " & GetSafeOrderBy(strOrderBy)

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dttReturn As clsDttbUsers = New clsDttbUsers
					sdaToFill.Fill(dttReturn)
					Return dttReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns every row matching the mixed LIKE and equality filter in a typed table; wildcards in
	''' String values are passed to SQL Server as written.
	''' </summary>
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDttbUsers

		'Declare local variables
		Dim strSQLParams As List(Of String)
		Dim strSQL As String

		Try

			'Initialise the command text
			strSQLParams = New List(Of String)
			strSQL = "SELECT [UserID], [RoleID], [Username], [Password], [FirstName], [LastName], [PositionDescription], [IsActive], [CreatedDate], [ModifiedDate] " & _
				"FROM [tbUsers]"

			'Generate the WHERE clauses
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A String value selects LIKE; any other value type keeps exact equality.
				If TypeOf spParam.Value Is String Then
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strSQLParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strSQLParams.Count > 0 Then
				strSQL += " WHERE " & Join(strSQLParams.ToArray, " AND ")
			End If

			'Define the SqlCommand object
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Declare the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				'Define the SqlDataAdapter
				Using sdaToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					'Fill the DataSet
					Dim dttReturn As clsDttbUsers = New clsDttbUsers
					' All matching rows are loaded, with no ORDER BY, so their order is whatever
					' SQL Server returns.
					sdaToFill.Fill(dttReturn)
					Return dttReturn
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbtbUsers.GetDataTable: Error retrieving data from table ""tbUsers"": " & _
				ex.Message, ex)

		End Try
	End Function

#End Region

End Class
