Partial Friend NotInheritable Class clsDbtbRigs

#Region "Retrieve / Get"

#Region "Retrieval Data Table"

''' <summary>
''' Gets a Data Table containing all the Records in the database
''' table that are "alike" the passed search value/parameter values.
''' </summary>
''' <param name="aspParams"></param>
''' <returns>Non-Typed System.Data.DataTable</returns>
''' <remarks>
'''Each passed parameter names the column it is tested against; the
'''conditions are AND'd together.
'''String values are compared using "LIKE", all non-strings using "=".<br/><br/>
'''If one were going to perform successive GetDataTableLike, narrowing each pass,
''' it would be prudent to start with GetDataTableLike(New System.Data.SqlClient.SqlParameter("@Whatever","%" & strWhatever & "%"))
''' to "select all" as a base for the first pass.<br/><br/>
'''Note that calling this method with nothing passed will select all records.
'''</remarks>
Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbRigs
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			' The parameter name minus its '@' becomes the column name, so "@RigName" tests
			' [RigName]. Every name must match a column of tbRigs exactly, or SQL Server rejects
			' the statement. The first name that lacks the '@' stops the whole call before any SQL
			' is sent.
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			If TypeOf spParam.Value Is String Then
				' The value is used as the LIKE pattern, so the caller supplies any wildcards. For
				' example, "%Rig%" matches any name containing "Rig". A string with no '%' or '_'
				' matches only rows whose text equals it.
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)   ' String comparison uses "Like"
			Else
				' A DBNull value is not a String, so it lands here as "= @X". Under SQL Server's
				' default null handling that comparison matches no rows.
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)   ' Not a String, uses "="
			End If
		Next
		' With no parameters the WHERE clause is left off and every row is returned. Each column
		' may appear only once per call, because a repeated parameter name makes SQL Server reject
		' the statement.
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		' If scConnection has an open transaction, stTransaction must be that transaction, or
		' SqlCommand refuses to run. Pass Nothing only when no transaction is open.
		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			' A SqlParameter can belong to only one parameter collection at a time. Callers should
			' therefore pass new parameter objects on each call, not ones already attached to
			' another command.
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataTableLike = New clsDttbRigs()
				' Fill opens a closed connection and closes it again afterwards; an open
				' connection is left open. No matching rows gives an empty table, not an error.
				daSelect.Fill(GetDataTableLike)
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		' The abort is rethrown as it is, so the general handler below does not wrap it in an
		' ApplicationException.
		Throw

	Catch ex As Exception
		' The inner exception keeps the SqlException, including its number and details, for
		' callers that need more than the message.
		Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Gets a Data Table containing all the Records in the database
''' table that "like" the passed search value/parameter values,
''' and, optionally, formatted by an ORDER BY clause
''' </summary>
''' <param name="strOrderBy">A comma-delimited string of columns to sort by, which may include ASC/DESC</param>
''' <param name="aspParams">One or more SqlClient.SqlParameter objects naming columns and values to search by</param>
''' <returns>Non-Typed System.Data.DataTable</returns>
''' <remarks>See extesive remarks at GetDataTableLike(,,)</remarks>
Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbRigs
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			If TypeOf spParam.Value Is String Then
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)   ' String comparison uses "Like"
			Else
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)   ' Not a String, uses "="
			End If
		Next
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		' Only letters, digits, underscore, whitespace, square brackets, commas and periods get
		' through. Quotes, semicolons, parentheses and dashes are therefore refused before the
		' text is added to the SQL. "[RigName] DESC, YearManufacture" passes. A Nothing value is
		' checked as an empty string, yet the statement still needs at least one column after
		' ORDER BY to be valid.
		If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		strSELECT_WHERE &= " ORDER BY " & strOrderBy

		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataTableLikeSort = New clsDttbRigs()
				daSelect.Fill(GetDataTableLikeSort)
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Gets a Data Table containing a single Record in the database
''' matching the passed Source Tables Primary Key(s)
''' </summary>
''' <param name="guidRigID">System.Guid value containing the value to match to this Source Table's corresponding value</param>
''' <returns>Non-Typed System.Data.DataTable</returns>
''' <remarks></remarks>
Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidRigID As System.Guid) As clsDttbRigs
	Try
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
		 & "WHERE [RigID] = @RigID"
		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			' AddWithValue infers UniqueIdentifier from the Guid, which matches [RigID] without
			' conversion.
			cmSELECT.Parameters.AddWithValue("@RigID", guidRigID)

			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataTable = New clsDttbRigs()
				' When no row has this RigID the table is simply empty. Callers must check the row
				' count rather than expect an exception.
				daSelect.Fill(GetDataTable)
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Gets the rows for one RigID, sorted by strOrderBy. strOrderBy follows the same character rule as
''' the other sorted methods and must name at least one column.
''' </summary>
Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidRigID As System.Guid) As clsDttbRigs
	Try
		' The check comes before the SQL is built, so text that fails it is never part of a
		' command.
		If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
		 & "WHERE [RigID] = @RigID ORDER BY " & strOrderBy
		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddWithValue("@RigID", guidRigID)

			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataTableSort = New clsDttbRigs()
				daSelect.Fill(GetDataTableSort)
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

#End Region

#Region "Retrieval Data Set"

''' <summary>
''' Gets a Typed Data Set containing <b>ALL</b> the Records in the database for this Source Table
''' </summary>
''' <returns>Typed Data Set for this Source Table</returns>
''' <remarks>Holy overrun, Robin!  That could be a lot of records!</remarks>
Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbRigs
	' Has no WHERE clause, so the whole table is read into memory at once.
	Try
		Dim strSELECT As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"
		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSet = New clsDstbRigs()
				' Rows go into the DataTable named "tbRigs" inside the dataset. Fill creates one
				' by that name if the dataset has none.
				daSelect.Fill(GetDataSet, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Gets every row of tbRigs, sorted. strOrderBy must pass the same character check and name at
''' least one column.
''' </summary>
Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbRigs
	Try
		If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		Dim strSELECT As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
		 & "ORDER BY " & strOrderBy

		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSetSort = New clsDstbRigs()
				daSelect.Fill(GetDataSetSort, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

#Region "Retrieve from Search Parameter(s)"

''' <summary>
''' Exact-match search. Unlike GetDataSetLike, every parameter is compared with "=", strings
''' included, so '%' and '_' in a value are matched as literal characters. With no parameters every
''' row is returned.
''' </summary>
Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			' Strings use "=" here too, so "Bel%" matches only the literal text "Bel%".
			strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSet = New clsDstbRigs()
				daSelect.Fill(GetDataSet, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Same exact-match rules as GetDataSet with parameters, plus the ORDER BY check. The WHERE clause
''' is built before ORDER BY is added, because SQL Server requires that order.
''' </summary>
Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		' A failed check throws inside the Try, so the caller gets it wrapped in the
		' ApplicationException below.
		If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		strSELECT_WHERE &= " ORDER BY " & strOrderBy

		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSetSort = New clsDstbRigs()
				daSelect.Fill(GetDataSetSort, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

#End Region

#Region "Retrieve search value(s), like"

''' <summary>
''' Gets a Typed Data Set containing all the Records in the database
''' table that are "alike" the passed search value/parameter values.
''' </summary>
''' <param name="aspParams"></param>
''' <returns>Typed Data Set for this Source Table</returns>
''' <remarks>
'''Each passed parameter names the column it is tested against; the
'''conditions are AND'd together.
'''String values are compared using "LIKE", all non-strings using "=".<br/><br/>
'''If one were going to perform successive GetDataTableLike, narrowing each pass,
''' it would be prudent to start with GetDataTableLike(New System.Data.SqlClient.SqlParameter("@Whatever","%" & strWhatever & "%"))
''' to "select all" as a base for the first pass.<br/><br/>
'''Note that calling this method with nothing passed will select all records.
'''</remarks>
Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs
	' Same rules as GetDataTableLike: strings use LIKE, everything else uses "=", and the
	' conditions are joined with AND. The result goes into the typed dataset instead of a bare
	' table.
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			If TypeOf spParam.Value Is String Then
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)   ' String comparison uses "Like"
			Else
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)   ' Not a String, uses "="
			End If
		Next
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSetLike = New clsDstbRigs()
				daSelect.Fill(GetDataSetLike, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Gets a Typed Data Set containing all the Records in the database
''' table that "like" the passed search value/parameter values,
''' and, optionally, formatted by an ORDER BY clause
''' </summary>
''' <param name="strOrderBy">A comma-delimited string of columns to sort by, which may include ASC/DESC</param>
''' <param name="scConnection">An Open, Accessible <see cref="System.Data.SqlClient.SqlConnection"/></param>
''' <param name="stTransaction">A Nullable <see cref="System.Data.SqlClient.SqlTransaction"/> or Nothing (null)</param>
''' <param name="aspParams">One or more SqlClient.SqlParameter objects naming columns and values to search by</param>
''' <returns>Typed Data Set for this Source Table</returns>
''' <remarks>See complete remarks at GetDataSetLike(,,).</remarks>
Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs
	' Same LIKE rules as GetDataSetLike, followed by the ORDER BY character check.
	Try
		' Begin with base SQL SELECT string
		Dim strBuildSELECT As New List(Of String)
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			If TypeOf spParam.Value Is String Then
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)   ' String comparison uses "Like"
			Else
				strBuildSELECT.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)   ' Not a String, uses "="
			End If
		Next
		If strBuildSELECT.Count > 0 Then strSELECT_WHERE &= " WHERE " & Join(strBuildSELECT.ToArray, " AND ")

		If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		' This is added after the WHERE clause, because ORDER BY must come last in the statement.
		strSELECT_WHERE &= " ORDER BY " & strOrderBy

		Using cmSELECT As New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddRange(aspParams)
			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSetLikeSort = New clsDstbRigs()
				daSelect.Fill(GetDataSetLikeSort, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

#End Region

''' <summary>
''' Gets a Typed Data Set containing a single Record in the database
''' matching the passed Source Tables Primary Key(s)
''' </summary>
''' <param name="guidRigID">System.Guid value containing the value to match to this Source Table's corresponding value</param>
''' <returns>Typed Data Set for this Source Table</returns>
''' <remarks></remarks>
Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidRigID As System.Guid) As clsDstbRigs
	Try
		' Gets the row for one RigID, or none. An unknown ID gives an empty "tbRigs" table inside
		' the dataset.
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
		 & "WHERE [RigID] = @RigID"
		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddWithValue("@RigID", guidRigID)

			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetDataSet = New clsDstbRigs()
				daSelect.Fill(GetDataSet, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function

''' <summary>
''' Runs the same query as GetDataSet by RigID and returns a dataset filled the same way. When
''' nothing matches, the "tbRigs" table has zero rows.
''' </summary>
Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidRigID As System.Guid) As clsDstbRigs
	Try
		Dim strSELECT_WHERE As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
		 & "WHERE [RigID] = @RigID"
		Using cmSELECT As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSELECT_WHERE, scConnection, stTransaction)
			cmSELECT.Parameters.AddWithValue("@RigID", guidRigID)

			Using daSelect As New SqlClient.SqlDataAdapter(cmSELECT)
				GetRecord = New clsDstbRigs()
				daSelect.Fill(GetRecord, "tbRigs")
			End Using
		End Using
	Catch exThd As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)

	End Try
End Function
#End Region

#End Region

End Class
