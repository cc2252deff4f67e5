Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbRoles

	'**************************************************************************************************
	'
	'	checks an ORDER BY list: column names (optionally bracketed or table-qualified),
	'	each with an optional ASC/DESC, separated by commas
	'
	'**************************************************************************************************
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Accepts only bare or bracketed identifiers, optionally qualified by one name and a dot,
		' each with an optional ASC or DESC, separated by commas. For example "RoleName DESC,
		' [tbRoles].[RoleID]" passes, while text with parentheses, quotes, semicolons or extra
		' words fails. Because \w+ also matches digits, "2" passes, and SQL Server reads it as the
		' second column of the select list.
		Const strPattern As String = "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$"
		' Null or empty input throws, so every Sort variant needs at least one column. The
		' exception is raised inside the callers' Try blocks, so it reaches their caller wrapped
		' in their ApplicationException.
		If (String.IsNullOrEmpty(strOrderBy) OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase)) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' The text is returned unchanged, so the caller's brackets, spacing and case go into the
		' query exactly as given.
		Return strOrderBy
	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object (Note: connection must be valid and open)
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDttbRoles

		' Returns a typed table, not a dataset. The SqlParameter objects passed in are added to
		' this command's collection, and a SqlParameter can belong to only one collection at a
		' time, so each call needs its own parameter objects.
		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				' The name serves both as the column name and as the placeholder in the query
				' text. Without the "@" the placeholder is not a SQL variable and the statement
				' fails at the server, so checking here gives a clearer message before any SQL
				' runs.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value gets LIKE, so the value must carry its own wildcards.
				' "Admin%" matches "Administrator", while a value without % or _ matches only that
				' exact text. Nothing, DBNull and non-string values are not Strings, so they fall
				' to the = branch.
				If (TypeOf spParam.Value Is String) Then
					' used the LIKE operator if we have a string
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' The column name is the parameter name with every leading and trailing "@"
					' trimmed, so "@RoleName" becomes "[RoleName] = @RoleName". Conditions are
					' joined with AND, so each extra parameter narrows the result; with no
					' parameters every row is returned.
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	add ORDER BY clause
			strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed data table object
					Dim dttDataTable As New clsDttbRoles

					'	execute query; populate data table object
					sdaDataAdapter.Fill(dttDataTable)

					'	return strongly-typed data table object
					Return dttDataTable
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			' Rethrown unchanged so an aborting thread is not reported as a data error wrapped in
			' ApplicationException.
			Throw
		Catch exX As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new one so the text alone names the cause.
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns data table
	'
	'	@param scConnection: SQL connection object
	'	@param intRoleID: ID (primary key)
	'
	'**************************************************************************************************
	Friend Overloads Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal intRoleID As Integer _
	) As clsDttbRoles

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" WHERE [RoleID] = @RoleID"

			' Fill opens a closed connection and closes it again afterwards; an open connection is
			' left open.
			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				' AddWithValue infers SqlDbType.Int from the Integer argument. A RoleID that does
				' not exist gives an empty table, not an exception.
				cmdCommand.Parameters.AddWithValue("@RoleID", intRoleID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed data table object
					Dim dttDataTable As New clsDttbRoles

					'	execute query; populate data table object
					daDataAdapter.Fill(dttDataTable)

					'	return strongly-typed data table object
					Return dttDataTable
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object
	'	@param intRoleID: ID (primary key)
	'
	'**************************************************************************************************
	Friend Overloads Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal intRoleID As Integer _
	) As clsDttbRoles

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" WHERE [RoleID] = @RoleID" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				cmdCommand.Parameters.AddWithValue("@RoleID", intRoleID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed data table object
					Dim dttDataTable As New clsDttbRoles

					'	execute query; populate data table object
					daDataAdapter.Fill(dttDataTable)

					'	return strongly-typed data table object
					Return dttDataTable
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection _
	) As clsDstbRoles

		' No WHERE and no ORDER BY, so every row is returned in whatever order the server
		' produces.
		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				' The table name given to Fill must match the typed dataset's table name.
				' Otherwise Fill adds a second, untyped table, and the typed table stays empty.
				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					daDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
	) As clsDstbRoles

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					daDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Unlike the Like variants, every parameter here is compared with =, strings
				' included. A value such as "Admin%" therefore matches only a value literally
				' equal to it.
				alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' ORDER BY is appended only after the WHERE conditions, because SQL requires that
				' order.
				alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	add ORDER BY clause
			strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSetLike( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf spParam.Value Is String) Then
					' used the LIKE operator if we have a string
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSetLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf spParam.Value Is String) Then
					' used the LIKE operator if we have a string
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	add ORDER BY clause
			strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param intRoleID: ID (primary key)
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal intRoleID As Integer _
	) As clsDstbRoles

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" WHERE [RoleID] = @RoleID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				cmdCommand.Parameters.AddWithValue("@RoleID", intRoleID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					daDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param strOrderBy: DB field name to order by (can handle multiple fields in comma-separated format)
	'	@param scConnection: SQL connection object
	'	@param intRoleID: ID (primary key)
	'
	'**************************************************************************************************
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal intRoleID As Integer _
	) As clsDstbRoles

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" WHERE [RoleID] = @RoleID" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				cmdCommand.Parameters.AddWithValue("@RoleID", intRoleID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					daDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param intRoleID: ID (primary key)
	'
	'**************************************************************************************************
	Friend Shared Function GetRecord( _
		ByVal scConnection As SqlConnection, _
		ByVal intRoleID As Integer _
	) As clsDstbRoles

		' Same query as GetDataSet by ID. The result is still a dataset, so callers read the row
		' from its tbRoles table, which is empty when the ID does not exist.
		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]" & _
				" WHERE [RoleID] = @RoleID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				cmdCommand.Parameters.AddWithValue("@RoleID", intRoleID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					daDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetRecord: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetRecord( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetRecord: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns strongly-typed dataset containing data table
	'
	'	@param scConnection: SQL connection object
	'	@param aspParams: parameter list (the generalized method parameter) of parameter value pairs;
	'		parameter names must begin with leading "@" (example: "@City", "Londen"))
	'
	'**************************************************************************************************
	Friend Shared Function GetRecordLike( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter() _
	) As clsDstbRoles

		Try

			Dim alstWhere As New List(Of String)	'	list of WHERE clause conditions
			'	start out with base SELECT query
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'	construct and append WHERE clauses for each parameter, based on parameter names
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf spParam.Value Is String) Then
					' used the LIKE operator if we have a string
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			'	update the SELECT query if we have parameters (WHERE clause(s)) to add
			If (alstWhere.Count > 0) Then strSQL += " WHERE " & Join(alstWhere.ToArray, " AND ")

			'	put together command object
			Using scmCommand As New SqlCommand(strSQL, scConnection)

				' add parameters (if any) to command object
				scmCommand.Parameters.AddRange(aspParams)

				'	put together data adapter object
				Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
					'	put together strongly-typed dataset object
					Dim dstDataSet As New clsDstbRoles

					'	execute query; populate dataset object
					sdaDataAdapter.Fill(dstDataSet, "tbRoles")

					'	return strongly-typed dataset object
					Return dstDataSet
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetRecord: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

	End Function

	'**************************************************************************************************
	'
	'	SELECT query; returns single data row
	'
	'	@param scConnection: SQL connection object
	'	@param stTransaction: SQL transaction object
	'
	'**************************************************************************************************
	Friend Overloads Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction _
	) As clsDrtbRoles

		' Declared outside the Try so the row found inside the Using blocks can be returned after
		' they close.
		Dim drtDataRow As clsDrtbRoles = Nothing

		Try

			Dim strSQL As String = _
				"SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			' The transaction must be passed when the connection has a pending local transaction,
			' because SqlCommand refuses to execute without it. Nothing is accepted for a
			' connection with no transaction.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					'	put together strongly-typed data table object
					Using dttDataTable As New clsDttbRoles
						' execute query; populate data table object
						daDataAdapter.Fill(dttDataTable)
						' With no ORDER BY, the first row is whichever row the server returns
						' first; with no rows the function returns Nothing. DirectCast works
						' because Fill on the typed table creates its rows through that table's
						' own row class.
						If (dttDataTable.Rows.Count > 0) Then drtDataRow = DirectCast(dttDataTable.Rows(0), clsDrtbRoles)

					End Using
				End Using

			End Using

		Catch thrX As Threading.ThreadAbortException
			Throw
		Catch exX As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataRow: Error retrieving data from table ""tbRoles"": " & exX.Message, exX)
		End Try

		Return drtDataRow

	End Function

End Class
