Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbtbRoles


#Region " Methods "

#Region " GetDataTable "

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="aspParams">The search criteria for filtering and sorting the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDttbRoles

		' With no parameters the ParamArray is an empty array, so no WHERE is added and every row
		' is returned. Passing Nothing explicitly fails in the For Each and comes back wrapped in
		' an ApplicationException.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				' Without the leading '@', the clause would read "[RoleName] = RoleName" and
				' compare the column with itself, so the filter would be silently ignored. This
				' exception is raised inside the Try and reaches the caller wrapped by the Catch
				' below.
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' The parameter name doubles as the column name. Example: "@RoleName" becomes
				' "[RoleName] = @RoleName". Every parameter must be named after a tbRoles column,
				' and all conditions are joined with AND. A parameter whose Value is DBNull
				' compares with "=" and, under SQL Server's default ANSI_NULLS setting, matches no
				' rows.
				slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next

			'*** Append the where clauses to the sql
			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				' The connection is opened before Fill, so Fill leaves it open and does not manage
				' it itself. It stays open until Close or the End Using.
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTable = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTable)
					End Using
				End Using
				' End Using also closes the connection, and it does so even when Fill throws and
				' this line is skipped.
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			' A bare Throw keeps a thread abort as ThreadAbortException, so the general Catch
			' below does not turn it into an ApplicationException.
			Throw
		Catch Ex As Exception
			' Every other failure, including the '@' check above, is wrapped with the message text
			' prefixed and the original kept as InnerException. The message names GetDataTable in
			' all table-returning overloads.
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRoles

		' This works the same as GetDataTable(ParamArray), with the validated sort appended after
		' the WHERE.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next

			' The WHERE has to come before the ORDER BY that follows, or SQL Server rejects the
			' statement.
			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Append the ORDER BY section
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTableSort = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTableSort)
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			' An invalid sort expression from ValidateOrderBy is caught here and wrapped a second
			' time.
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' <remarks>Note that this method is not generated for integer columns (except for ID columns) nor bit columns,
	''' as performing a LIKE with ints and bits throws an error.  If you need this method for int or bit columns, simply
	''' remove these datatypes from the RaiseException function in modTemplates.GetDataTableLike
	''' </remarks>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDttbRoles

		' Strings are matched with LIKE and all other values with "=", so one call can mix pattern
		' and exact filters.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' Only String values switch to LIKE, so % and _ inside the value act as wildcards.
				' Example: Value "Adm%" matches every RoleName beginning with "Adm". A literal %
				' or _ has to be written as [%] or [_].
				If TypeOf prm.Value Is String Then
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					' Integers, other non-string values and DBNull fall back to exact equality,
					' because LIKE is not meant for them.
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next

			' An empty array returns every row, just as in the equality version.
			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTableLike = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTableLike)
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' <remarks>Note that this method is not generated for integer columns (except for ID columns) nor bit columns,
	''' as performing a LIKE with ints and bits throws an error.  If you need this method for int or bit columns, simply
	''' remove these datatypes from the RaiseException function in modTemplates.GetDataTableLike</remarks>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRoles

		' This combines the LIKE filtering of GetDataTableLike with the sort check used by
		' GetDataTableSort.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' This uses the same String test as GetDataTableLike, so a numeric RoleID
				' parameter is still matched exactly.
				If TypeOf prm.Value Is String Then
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next

			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Append the ORDER BY section
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTableLikeSort = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTableLikeSort)
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="intRoleID">The search criteria for filtering the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal intRoleID As Integer) As clsDttbRoles

		' The table is created before Fill, so an ID with no matching row returns an empty
		' clsDttbRoles and not Nothing.
		Try

			'*** Declare the SQL (SELECT)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID"

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				' AddWithValue takes the parameter type from the Integer argument, so @RoleID is
				' sent as an int.
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Create the parameters for the command
					cmdToExecute.Parameters.AddWithValue("@RoleID", intRoleID)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTable = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTable)
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a datatable.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <param name="intRoleID">The search criteria for filtering the data.</param>
	''' <returns>A clsDttbRoles datatable containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intRoleID As Integer) As clsDttbRoles

		' ValidateOrderBy runs while the SQL string is being built, before any connection is
		' opened, so an invalid sort costs no round trip.
		Try

			'*** Declare the SQL (SELECT)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] WHERE [RoleID] = @RoleID ORDER BY " & ValidateOrderBy(strOrderBy)

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Create the parameters for the command
					cmdToExecute.Parameters.AddWithValue("@RoleID", intRoleID)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the datatable
						GetDataTableSort = New clsDttbRoles
						'*** Fill the datatable
						adapToCreate.Fill(GetDataTableSort)
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataTable: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

#End Region ' Methods - GetDataTable

#Region " GetDataSet "

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet() As clsDstbRoles

		' With no filter, every row of tbRoles is loaded.
		Try

			'*** Declare the SQL (SELECT)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"
			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSet = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSet, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbRoles

		' The sort is validated before the connection opens, and a rejection surfaces wrapped with
		' the GetDataSet prefix.
		Try

			'*** Declare the SQL (SELECT)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles] ORDER BY " & ValidateOrderBy(strOrderBy)
			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSetSort = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSetSort, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <param name="aspParams">The search criteria for filtering and sorting the data.</param>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbRoles

		' This builds the same equality filter as GetDataTable(ParamArray), but it fills a data
		' set.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next

			'*** Append the where clauses to the sql
			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSet = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSet, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRoles

		' This uses the equality filter plus the validated sort, and it carries the same rule of
		' new parameters on every call.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next

			'*** Append the where clauses to the sql
			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Append the ORDER BY section
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSetSort = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSetSort, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' <remarks>Note that this method is not generated for integer columns (except for ID columns) nor bit columns,
	''' as performing a LIKE with ints and bits throws an error.  If you need this method for int or bit columns, simply
	''' remove these datatypes from the RaiseException function in modTemplates.GetDataTableLike</remarks>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbRoles

		' This applies the same LIKE rule as GetDataTableLike, with the rows going into the
		' tbRoles table of the data set.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' Only a String value triggers LIKE, and any other type is compared with "=".
				If TypeOf prm.Value Is String Then
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next

			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSetLike = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSetLike, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Retrieve data from the tbRoles table into a DataSet.</summary>
	''' <param name="strOrderBy">The name of the column or columns by which the result set should be sorted.</param>
	''' <param name="aspParams">The search criteria for filtering the data.</param>
	''' <returns>A clsDstbRoles dataset containing the retrieved data.</returns>
	''' <remarks>Note that this method is not generated for integer columns (except for ID columns) nor bit columns,
	''' as performing a LIKE with ints and bits throws an error.  If you need this method for int or bit columns, simply
	''' remove these datatypes from the RaiseException function in modTemplates.GetDataTableLike</remarks>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRoles

		' This applies the LIKE filtering followed by the validated ORDER BY, and the SQL is
		' assembled before the connection opens.
		Try

			'*** Create a list to hold the where clauses
			Dim slstWheres As New List(Of String)

			'*** Declare the SQL (the SELECT section)
			Dim strSQL As String = "SELECT [RoleID], [RoleName], [RoleDescription] FROM [tbRoles]"

			'*** Loop thru the parameters and build the WHERE section
			For Each prm As SqlParameter In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' This is the same String test as in the other LIKE overloads.
				If TypeOf prm.Value Is String Then
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					slstWheres.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next

			If slstWheres.Count > 0 Then strSQL &= " WHERE " & Join(slstWheres.ToArray, " AND ")

			'*** Append the ORDER BY section
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			'*** Connect to the database...
			Using conExisting As New SqlConnection(g_strConnectionString)
				conExisting.Open()
				'*** Create the sql command object that will select from the table
				Using cmdToExecute As New SqlCommand(strSQL, conExisting)
					'*** Add the parameters to the command object
					cmdToExecute.Parameters.AddRange(aspParams)
					'*** Create the data adapter
					Using adapToCreate As New SqlDataAdapter(cmdToExecute)
						'*** Create the dataset
						GetDataSetLikeSort = New clsDstbRoles
						'*** Fill the dataset
						adapToCreate.Fill(GetDataSetLikeSort, "tbRoles")
					End Using
				End Using
				conExisting.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbtbRoles.GetDataSet: Error retrieving data from table ""tbRoles"": " & Ex.Message, Ex)
		End Try
	End Function

#End Region ' Methods - GetDataSet

#Region " Helpers "

	''' -----------------------------------------------------------------------------------------------------------
	''' <summary>Check that a sort expression holds only column names, each optionally followed by ASC or DESC.</summary>
	''' <param name="strOrderBy">The sort expression to check.</param>
	''' <returns>The sort expression, unchanged.</returns>
	''' -----------------------------------------------------------------------------------------------------------
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' Each sort term is an optional table prefix, then a column name with optional brackets,
		' then optional ASC or DESC. Example: "[tbRoles].[RoleName] DESC, RoleID" passes as two
		' terms. "RoleName, LEN(RoleName)" fails because parentheses are not in the pattern. \w
		' does not match a space, so a bracketed name containing spaces such as "[Role Name]" is
		' rejected.
		Const strColumn As String = "\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*"
		' The Nothing test must come first, because Regex.IsMatch throws ArgumentNullException on
		' Nothing. An empty or all-blank string fails the pattern, since every term needs at least
		' one word character. IgnoreCase lets "asc" and "Desc" through. Column names are not
		' checked against tbRoles here, so an unknown name passes and fails later in SQL Server
		' during Fill.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' The text is returned exactly as given, so the caller's spacing and brackets reach SQL
		' Server verbatim.
		Return strOrderBy
	End Function

#End Region ' Methods - Helpers

#End Region ' Methods

End Class
