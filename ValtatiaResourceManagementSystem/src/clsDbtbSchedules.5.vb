' Reads rows of tbSchedules into the typed table clsDttbSchedules or the typed dataset
' clsDstbSchedules over a connection the caller supplies. Each method builds one SELECT of the
' same nine columns and may filter it by a single ScheduleID, by equality on caller parameters, or
' by LIKE for string-valued parameters. It may also add an ORDER BY that CheckedOrderBy has
' vetted. Parameter names double as column names, so "@RigID" becomes "[RigID] = @RigID". The
' statement runs through a SqlDataAdapter that fills a new object and returns it; thread aborts
' pass through unchanged and other failures are wrapped in ApplicationException with the original
' as inner exception.
Partial Friend NotInheritable Class clsDbtbSchedules

#Region "GetDataTable"

#Region "GetDataTable(Selective)"

	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				' The leading '@' is required because one name serves two roles: as written it is
				' the SQL placeholder, and with the '@' trimmed it is the column name.
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' Only the name is written into the SQL text; the value travels separately as a
				' parameter. Trim removes '@' characters from both ends of the name, so "@RigID"
				' yields the column [RigID].
				astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				' The WHERE is added only when at least one parameter was given, because an empty
				' WHERE would be invalid SQL.
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If
			' CheckedOrderBy throws for anything outside its pattern. An empty or blank string
			' passes the check and leaves a bare "ORDER BY", which the server rejects; that error
			' arrives wrapped in the ApplicationException below.
			strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' The caller's own parameter objects are attached. SqlClient refuses a parameter
				' that still belongs to another command's collection, so pass new parameter
				' objects on each call.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dttTable As New clsDttbSchedules
					' Fill opens the connection if it is closed and closes it again afterwards. An
					' already open connection is left open, which lets the caller run several
					' reads inside one transaction or session.
					sdadAdapter.Fill(dttTable)
					Return dttTable
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown as it is rather than wrapped, so the abort is not
			' disguised as a data error.
			Throw
		Catch exError As Exception
			' Every GetDataTable variant reports itself as "GetDataTable" in the message. The
			' inner exception keeps the original SQL or connection error.
			Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				ElseIf TypeOf sqlParam.Value Is String Then
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dttTable As New clsDttbSchedules
					sdadAdapter.Fill(dttTable)
					Return dttTable
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE-for-strings filter of GetDataTableLike with the vetted sort of
	''' GetDataTableSort. Filtering happens first, and the ORDER BY is appended after the WHERE.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				ElseIf TypeOf sqlParam.Value Is String Then
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dttTable As New clsDttbSchedules
					sdadAdapter.Fill(dttTable)
					Return dttTable
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#Region "GetDataTable(Single)"
	''' <summary>
	''' Fetches the rows whose ScheduleID equals the given Guid. An ID that matches nothing yields
	''' an empty table rather than Nothing or an exception.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid) As clsDttbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' AddWithValue infers the SQL type from the Guid, so the comparison is done as a
				' uniqueidentifier.
				scmdCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dttTable As New clsDttbSchedules
					sdadAdapter.Fill(dttTable)
					Return dttTable
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

''' <summary>
''' Same lookup by ScheduleID with a sort appended. The sort still has to pass CheckedOrderBy even
''' though the filter is fixed.
''' </summary>
Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid) As clsDttbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID" & " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dttTable As New clsDttbSchedules
					sdadAdapter.Fill(dttTable)
					Return dttTable
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#End Region

#Region "GetDataSet"

#Region "GetDataSet(All)"

	''' <summary>
	''' Loads every row of tbSchedules, unfiltered and in server order, into a new typed dataset.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDstbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					' Naming the source table "tbSchedules" makes the adapter fill the dataset
					' table of that name, creating it if the dataset has none. Callers can then
					' read the result as dstDataSet.Tables("tbSchedules").
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' All GetDataSet variants share this message prefix, so the prefix alone does not show
			' which overload failed.
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

''' <summary>
''' Returns every row sorted by the vetted clause. Nothing or a blank clause leaves a bare ORDER BY,
''' which the server rejects.
''' </summary>
Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDstbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]" & " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#Region "GetDataSet(Selective)"

	''' <summary>
	''' The dataset counterpart of the equality-filtered table read. Parameters are checked for the
	''' '@' prefix one by one, and the first bad name aborts the call before any SQL runs.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' Each parameter adds one "[column] = @column" condition. Passing the same name
				' twice yields a duplicate condition, and adding the duplicate parameter to the
				' command then fails.
				astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

''' <summary>
''' The equality filter plus the vetted sort, returned in a dataset. The ORDER BY is appended after
''' the optional WHERE, so a call with no parameters sorts the whole table.
''' </summary>
Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If
			' The sort is validated after the filter has been built. An invalid clause throws only
			' after the parameter names have passed their own check.
			strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' The dataset counterpart of GetDataTableLike. String values are matched with LIKE and all
	''' other values with "=", and the result is unsorted.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				ElseIf TypeOf sqlParam.Value Is String Then
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' The dataset counterpart of GetDataTableLikeSort. It applies the mixed LIKE and equality
	''' filter, then the validated ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbSchedules

		Try
			Dim astrWhere As New List(Of String)

			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If Not sqlParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				ElseIf TypeOf sqlParam.Value Is String Then
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					astrWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If
			' Appended last, so the statement reads SELECT ... WHERE ... ORDER BY in the order SQL
			' requires.
			strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#Region "GetDataSet(Single)"

	''' <summary>
	''' Returns a dataset holding the rows for one ScheduleID. A Guid with no matching row leaves
	''' the "tbSchedules" table empty.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid) As clsDstbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Lookup by ScheduleID in a dataset with a caller-chosen sort. The clause is checked before
	''' the command is built, so an invalid sort throws without touching the connection.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid) As clsDstbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID" & " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbtbSchedules.GetDataSet: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#End Region

#Region "GetRecord"

	''' <summary>
	''' Runs the same query as the single-ID GetDataSet. It differs only in the name given in its
	''' error message, which lets failures be traced to this entry point.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid) As clsDstbSchedules

		Try
			Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"

			Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmdCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)
				Using sdadAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					Dim dstDataSet As New clsDstbSchedules
					sdadAdapter.Fill(dstDataSet, "tbSchedules")
					Return dstDataSet
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' Wrapping here gives callers one exception type to catch, while InnerException keeps
			' the underlying SqlException.
			Throw New ApplicationException("clsDbtbSchedules.GetRecord: Error retrieving data from table ""tbSchedules"": " & exError.Message, exError)
		End Try
	End Function

#End Region

	' Only column names, brackets, commas, dots and ASC/DESC keywords may form a sort clause.
	Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
		' The pattern accepts a comma-separated list of items, case-insensitively. Each item is
		' one or more dot-joined names, either bare word characters or bracketed words and spaces,
		' optionally followed by ASC or DESC. "RigName DESC, [CreatedDate]" and
		' "tbSchedules.RigID" pass; "LEN(RigName)" fails because parentheses are not allowed. The
		' whole list is optional, so an empty or blank string matches, and Nothing skips the check
		' entirely.
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' The clause is returned unchanged, including any surrounding whitespace, which SQL
		' ignores.
		Return strOrderBy
	End Function

End Class
