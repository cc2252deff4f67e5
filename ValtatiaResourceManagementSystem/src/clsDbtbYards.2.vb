' Builds and runs SELECT queries on the tbYards table. Results come back either in a clsDttbYards
' table or in a clsDstbYards set, filled under the table name "tbYards". Most methods turn each
' supplied SqlParameter into a WHERE condition on the column named after that parameter, joined
' with AND; the Like variants use LIKE for string values. The Sort variants append an ORDER BY
' that must first pass CheckYardsOrderBy. Each call opens its own connection from
' g_strConnectionString, fills the result and disposes the connection, command and adapter before
' returning, and any failure except a thread abort reaches the caller as an ApplicationException
' wrapping the original.
Partial Friend NotInheritable Class clsDbtbYards

	''' <summary>
	''' Accepts only column lists (optionally with ASC/DESC) as sort expressions.
	''' </summary>
	Private Shared Function CheckYardsOrderBy(ByVal strOrderBy As String) As String
		' The pattern accepts one or more comma-separated items, each a run of word characters,
		' dots and square brackets, optionally followed by ASC or DESC in any letter case. For
		' example "[BranchName] desc, RegionName" passes, while an empty string, a name with an
		' inner space, quotes, semicolons or "LEN(BranchName)" all fail. Column names are not
		' checked against the table, so an unknown column only fails when the query runs. A null
		' strOrderBy makes Regex.IsMatch throw ArgumentNullException before this branch is
		' reached.
		If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' The string is returned unchanged, so callers concatenate exactly the text that was
		' matched.
		Return strOrderBy
	End Function

#Region "Get Data Table"
#Region "Get data table (sorted)"
	''' <summary>
	''' Retrieves Data from Table "tbYards" and returns a DataTable.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbYards

		' The parameter-name and sort checks below throw inside this Try, so they reach the caller
		' wrapped in the retrieval ApplicationException, whose message then reads "...: Invalid
		' sort expression: ..." and whose inner exception is the specific one.
		Try

			' Collects one condition per parameter, in the order the parameters were passed.
			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				' The leading '@' is required because the same name serves both as the SQL
				' placeholder and, once stripped, as the column name.
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' Trim removes '@' from both ends, so "@BranchNo" yields "[BranchNo] = @BranchNo".
				' Each parameter name must therefore equal a tbYards column, or the query fails
				' when executed.
				gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
			Next

			' With no parameters the WHERE clause is omitted and every row is returned. Parameters
			' @BranchNo and @IsActive give "WHERE [BranchNo] = @BranchNo AND [IsActive] =
			' @IsActive".
			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			' ORDER BY goes after the WHERE clause, as SQL requires. An empty or rejected
			' strOrderBy throws here, before any connection is opened.
			gstrSQL += " ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					' The caller's parameter objects are attached to this command as they are, and
					' ADO.NET lets a SqlParameter belong to only one collection at a time, so each
					' call needs its own parameter instances.
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						' Assigning to the function name sets the return value; Fill adds the
						' matching rows, and the table stays empty when none match.
						GetDataTableSort = New clsDttbYards
						' Fill leaves an already-open connection open. The explicit Close below
						' shuts it on success, and disposal at the end of the Using block shuts it
						' when an exception escapes.
						gsqlDataAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			' A thread abort is rethrown unchanged rather than wrapped. This Catch must stay
			' before the general one, because ThreadAbortException derives from Exception and
			' would otherwise be caught there.
			Throw
		Catch gException As Exception

			' The original exception is kept as InnerException and its message is appended. Every
			' DataTable overload reports itself as GetDataTable, so the stack trace, not the text,
			' tells which one failed.
			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data table (Like)"
	''' <summary>
	''' Retrieves Data from Table "tbYards" and returns a DataTable.
	''' </summary>
	''' <remarks>
	''' String values will be compared using LIKE operator.
	''' </remarks>
	Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbYards

		Try

			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' Only values whose runtime type is String use LIKE, so wildcards in the value
				' take effect: "North%" for @RegionName matches every region starting with North,
				' while a value without % or _ matches only equal text. Values left as Nothing,
				' DBNull, Guids, numbers and Booleans fall through to "=".
				If TypeOf gspParam.Value Is String Then
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] LIKE " & gspParam.ParameterName)
				Else
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
				End If
			Next

			' Without an ORDER BY, the row order is whatever the server returns.
			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataTableLike = New clsDttbYards
						gsqlDataAdapter.Fill(GetDataTableLike)
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table " & _
							"""tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data table (Like and sorted)"
	''' <summary>
	''' Retrieves Data from Table "tbYards" and returns a DataTable.
	''' </summary>
	''' <remarks>
	''' String values will be compared using LIKE operator.
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbYards

		Try

			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' Uses the same operator choice as GetDataTableLike: LIKE for String values, "="
				' for everything else.
				If TypeOf gspParam.Value Is String Then
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] LIKE " & gspParam.ParameterName)
				Else
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
				End If
			Next

			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			' The sort check runs after every parameter name has been checked, so a bad name is
			' reported before a bad sort expression.
			gstrSQL += " ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataTableLikeSort = New clsDttbYards
						gsqlDataAdapter.Fill(GetDataTableLikeSort)
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data table (by guidYardID)"
	''' <summary>
	''' Retrieves Data from Table "tbYards" and returns a DataTable.
	''' <para>Retrieves Records from the [YardID] field that match the guidYardID argument.</para>
	''' </summary>
	''' <param name="guidYardID">A Guid value containing the Guid to search for within the [YardID] field.</param>
	Friend Overloads Shared Function GetDataTable(ByVal guidYardID As Guid) As clsDttbYards

		Try

			' Fixed parameterised query on the key column; the table receives the rows whose
			' YardID equals guidYardID.
			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID"

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					' AddWithValue infers the SQL type from the Guid value, so it is sent as a
					' uniqueidentifier.
					gsqlCommand.Parameters.AddWithValue("@YardID", guidYardID)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataTable = New clsDttbYards
						gsqlDataAdapter.Fill(GetDataTable)
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table " & _
						  """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data table (sorted by guidYardID)"
	''' <summary>
	''' Retrieves Data from Table "tbYards" and returns a DataTable.
	''' </summary>
	''' <param name="guidYardID">A Guid value containing the Guid to search for within the [YardID] field.</param>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidYardID As Guid) As clsDttbYards

		Try

			' The sort check runs while the query string is built, still inside the Try, so a
			' rejection is wrapped like any other retrieval error. A call passing a string and a
			' Guid resolves to this overload, while a string followed by SqlParameter arguments
			' resolves to the ParamArray one.
			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddWithValue("@YardID", guidYardID)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataTableSort = New clsDttbYards
						gsqlDataAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region
#End Region

#Region "Get Data Set"
#Region "Get data set (all)"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSet() As clsDstbYards

		Try

			' No filter and no ORDER BY: every row is returned in server order.
			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSet = New clsDstbYards
						' The name "tbYards" tells Fill which table of the set receives the rows;
						' if the set has no table of that name, Fill adds one.
						gsqlDataAdapter.Fill(GetDataSet, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						  """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data set (all, sorted)"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbYards

		Try

			' strOrderBy is validated before the connection is opened, so a rejected expression
			' never reaches the server.
			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSetSort = New clsDstbYards
						gsqlDataAdapter.Fill(GetDataSetSort, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data set"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbYards

		Try

			Dim gspParams As New List(Of String)

			' A call with no arguments resolves to the parameterless GetDataSet rather than this
			' ParamArray overload; both build the same unfiltered query in that case.
			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' Every value is compared with "=", strings included, so "%" in a value is matched
				' literally as part of an exact comparison rather than as a wildcard.
				gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
			Next

			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSet = New clsDstbYards
						gsqlDataAdapter.Fill(GetDataSet, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data set (sorted)"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbYards

		Try

			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
			Next

			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			' Filtering and sorting combine in that order, for example "... WHERE [IsActive] =
			' @IsActive ORDER BY BranchName".
			gstrSQL += " ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSetSort = New clsDstbYards
						' Rows go into the set's "tbYards" table, as in the other DataSet methods.
						gsqlDataAdapter.Fill(GetDataSetSort, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data set (Like)"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbYards

		Try

			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' As in the DataTable Like methods, the operator depends on the runtime type of
				' Value, not on the declared SqlDbType.
				If TypeOf gspParam.Value Is String Then
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] LIKE " & gspParam.ParameterName)
				Else
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
				End If
			Next

			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSetLike = New clsDstbYards
						gsqlDataAdapter.Fill(GetDataSetLike, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region

#Region "Get data set (Like, sorted)"
	''' <summary>
	''' Retrieves data from Table "tbYards" and returns a DataSet. 
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbYards

		Try

			Dim gspParams As New List(Of String)

			Dim gstrSQL As String = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each gspParam As SqlClient.SqlParameter In aspParams
				If Not gspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & gspParam.ParameterName)
				End If
				' String values become LIKE conditions and all others "=", so a Guid passed for
				' @YardID still matches exactly.
				If TypeOf gspParam.Value Is String Then
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] LIKE " & gspParam.ParameterName)
				Else
					gspParams.Add("[" & gspParam.ParameterName.Trim("@"c) & "] = " & gspParam.ParameterName)
				End If
			Next

			If gspParams.Count > 0 Then
				gstrSQL += " WHERE " & Join(gspParams.ToArray(), " AND ")
			End If

			' The sort expression is appended only after all conditions are joined.
			gstrSQL += " ORDER BY " & CheckYardsOrderBy(strOrderBy)

			Using gsqlConnection As New SqlClient.SqlConnection(g_strConnectionString)
				gsqlConnection.Open()
				Using gsqlCommand As New SqlClient.SqlCommand(gstrSQL, gsqlConnection)
					gsqlCommand.Parameters.AddRange(aspParams)
					Using gsqlDataAdapter As New SqlClient.SqlDataAdapter(gsqlCommand)
						GetDataSetLikeSort = New clsDstbYards
						gsqlDataAdapter.Fill(GetDataSetLikeSort, "tbYards")
					End Using
				End Using
				gsqlConnection.Close()
			End Using

		Catch gthrException As Threading.ThreadAbortException

			Throw
		Catch gException As Exception

			' The wrapped message names GetDataSet for every DataSet overload, including this one.
			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table " & _
						   """tbYards""" & ": " & gException.Message, gException)
		End Try

	End Function
#End Region
#End Region

End Class
