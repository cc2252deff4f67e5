' Reads rows of the tbYards table through SqlClient into the typed dataset, table and row classes
' clsDstbYards, clsDttbYards and clsDrtbYards. The dataset methods open and dispose their own
' connection from g_strConnectionString, while the table and row methods run on a connection the
' caller passes in. The ParamArray overloads build the WHERE clause from the parameter names, so
' "@BranchNo" becomes "[BranchNo] = @BranchNo" and several conditions are joined with AND. The
' Like variants compare string values with LIKE, and the Sort variants check the ORDER BY text
' against a pattern before appending it. Failures come back wrapped in an ApplicationException,
' except ThreadAbortException, which is rethrown unchanged.
Imports Microsoft.VisualBasic

Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Text.RegularExpressions

Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsDbtbYards
	'--------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal guidYardID As Guid) As clsDstbYards
		' Ret GetDataSet value.
		Dim dstData As clsDstbYards

		Dim strSQL As String


		' Any failure in building, connecting or filling lands in the general Catch below, so
		' callers only ever see an ApplicationException or a ThreadAbortException.
		Try
			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID"

			' Each call opens its own connection and the Using disposes it even when Fill throws,
			' so no connection state is shared between calls.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					' AddWithValue infers the SQL type from the Guid, so the parameter is sent as
					' a uniqueidentifier.
					scCommand.Parameters.AddWithValue("@YardID", guidYardID)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						dstData = New clsDstbYards
						' The rows go into the dataset's table named "tbYards"; a YardID that
						' matches nothing leaves that table empty rather than failing.
						sdaDataAdapter.Fill(dstData, "tbYards")
					End Using

				End Using

				' The explicit Close only runs on success; on an exception the Using disposes the
				' connection instead.
				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' The original exception is kept as InnerException, so the SQL error detail is still
			' there after wrapping.
			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		' This line is reached only when Fill completed, because every failure above rethrows, so
		' the returned dataset is never Nothing.
		Return dstData
	End Function
	'--------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal guidYardID As Guid) As clsDstbYards
		' Ret GetDataSetSort value.
		Dim dstData As clsDstbYards

		Dim strSQL As String


		' The sort text is checked before any SQL is built, so a rejected expression never reaches
		' the database.
		Try
			' Only accept column names with an optional sort direction.
			For Each strSortItem As String In Split(strOrderBy, ",")
				' Each comma-separated item must be a bare or bracketed word, optionally followed
				' by ASC or DESC. For example, "BranchName DESC, [StateName]" passes, while
				' "BranchName," fails because the empty item after the comma matches nothing, and
				' "BranchName; x" fails on the semicolon.
				If Not Regex.IsMatch(Trim(strSortItem), "^(\[\w+\]|\w+)(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
					' This throw happens inside the Try, so the caller receives the general
					' wrapper exception with this one as its InnerException.
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
			Next

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID ORDER BY " & strOrderBy

			' The connection handling matches GetDataSet: it is opened per call and disposed by
			' the Using.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.Parameters.AddWithValue("@YardID", guidYardID)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						dstData = New clsDstbYards
						' Only rows with the given YardID are returned, in the validated order.
						sdaDataAdapter.Fill(dstData, "tbYards")
					End Using

				End Using

				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' The message names GetDataSet even though it is raised from GetDataSetSort.
			Throw New ApplicationException("clsDbtbYards.GetDataSet: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dstData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(ByVal guidYardID As Guid) As clsDstbYards
		' This procedure handles Function "GetRecord".
		' Function gets data from table "tbYards".
		' Main method name "GetRecord".
		' Ret GetRecord value.
		Dim dstData As clsDstbYards

		Dim strSQL As String


		Try
			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.Parameters.AddWithValue("@YardID", guidYardID)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						dstData = New clsDstbYards
						sdaDataAdapter.Fill(dstData, "tbYards")
					End Using

				End Using

				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetRecord: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dstData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDstbYards
		' This procedure handles Function "GetRecord".
		' Function gets data from table "tbYards".
		' Main method name "GetRecord".
		' Ret GetRecord value.
		Dim dstData As clsDstbYards

		' These locals belong to the dynamic WHERE builder, which turns parameter names into
		' column conditions.
		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			' Every clause collected here becomes one AND condition.
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			' Each parameter name without its "@" must be a column of tbYards, or the server
			' rejects the query when Fill runs.
			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					' The check runs before any connection is opened, so a badly named parameter
					' costs no database round trip.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Trim("@"c) strips "@" from both ends of the name, so "@StateName" yields
				' "[StateName] = @StateName".
				lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next
			' If no parameters are passed, no WHERE is added and every row of tbYards is returned.
			If (lstWhere.Count > 0) Then
				' Two parameters, "@StateName" and "@IsActive", give "WHERE [StateName] =
				' @StateName AND [IsActive] = @IsActive".
				strSQL = strSQL + " WHERE " + Join(lstWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					' The same parameter objects supply the values for the placeholders named in
					' the WHERE text, so each name appears once in the SQL and once in the
					' collection.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						dstData = New clsDstbYards
						' Matching rows fill the dataset's "tbYards" table; no match leaves it
						' empty.
						sdaDataAdapter.Fill(dstData, "tbYards")
					End Using

				End Using

				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetRecord: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dstData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbYards
		' Variant of "GetRecord" where string parameters are searched 'LIKE'.
		' Ret GetRecordLike value.
		Dim dstData As clsDstbYards

		' The builder has the same shape as GetRecord, but string values change which operator is
		' used.
		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			' The name check and the clause order are the same as in GetRecord.
			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' The caller supplies any wildcards: a value of "North%" for "@BranchName"
				' produces "[BranchName] LIKE @BranchName" and matches names that begin with
				' North. A value with no wildcard behaves much like an equality test.
				If (TypeOf aspParam.Value Is [String]) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					' Values that are not strings, such as a Guid or a Boolean, use "=". A DBNull
					' value also takes this branch, and under the default ANSI null handling that
					' comparison matches no rows.
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				' Mixed parameters combine freely, for example "[BranchName] LIKE @BranchName AND
				' [IsActive] = @IsActive".
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						dstData = New clsDstbYards
						sdaDataAdapter.Fill(dstData, "tbYards")
					End Using

				End Using

				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' The message names GetRecord although this is GetRecordLike; only the wording
			' differs.
			Throw New ApplicationException("clsDbtbYards.GetRecord: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dstData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrtbYards
		' This procedure handles Function "GetDataRow".
		' Function gets data from table "tbYards".
		' Main method name "GetDatarow".
		' Ret GetDataRow value.
		Dim drtData As clsDrtbYards

		' This overload applies no filter, so the row it returns is simply the first row the
		' server sends.
		Dim strSQL As String


		Try
			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			' The command runs on the caller's connection. SqlDataAdapter.Fill opens a closed
			' connection and closes it again afterwards, and leaves an already open connection
			' open.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dttData As New clsDttbYards

						' All rows of tbYards are read into a fresh typed table before the first
						' one is picked.
						sdaDataAdapter.Fill(dttData)

						' With zero rows drtData is never assigned, so the function returns
						' Nothing; callers must test for that.
						If (dttData.Rows.Count > 0) Then
							' Get one row.
							drtData = dttData.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' This wrapper carries the method name and the inner exception, as the dataset methods
			' do.
			Throw New ApplicationException("clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		' The result is either the first row or Nothing; no exception means no match, not an
		' error.
		Return drtData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrtbYards
		' This procedure handles Function "GetDataRow".
		' Function gets data from table "tbYards".
		' Main method name "GetDatarow".
		' Ret GetDataRow value.
		Dim drtData As clsDrtbYards

		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			' The WHERE builder is the same as in GetRecord, but the command reuses the caller's
			' connection.
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' "@YardID" produces "[YardID] = @YardID", so filtering on the key gives at most
				' one row.
				lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				' With no parameters the query is unfiltered and the first row of the whole table
				' is returned.
				strSQL = strSQL + " WHERE " + Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The parameter values bind to the placeholders named in the WHERE text built
				' above.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dttData As New clsDttbYards

						sdaDataAdapter.Fill(dttData)

						' When several rows match, only the first is kept and the rest are
						' discarded without warning.
						If (dttData.Rows.Count > 0) Then
							' Get one row.
							drtData = dttData.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return drtData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrtbYards
		' Variant of "GetDataRow" where string parameters are searched 'LIKE'.
		' Ret GetDataRowLike value.
		Dim drtData As clsDrtbYards

		' This is the single-row counterpart of GetRecordLike, running on the caller's connection.
		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' A string pattern such as "%Depot%" for "@BranchName" selects names containing
				' Depot, and the first match is returned.
				If (TypeOf aspParam.Value Is [String]) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					' Non-string values fall back to exact equality, as in GetDataRow.
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dttData As New clsDttbYards

						sdaDataAdapter.Fill(dttData)

						' As in the other row methods, zero matches leave the result as Nothing.
						If (dttData.Rows.Count > 0) Then
							' Get one row.
							drtData = dttData.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' The message names GetDataRow even though this is GetDataRowLike.
			Throw New ApplicationException("clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return drtData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal guidYardID As Guid) As clsDrtbYards
		' This procedure handles Function "GetDataRow".
		' Function gets data from table "tbYards".
		' Main method name "GetDatarow".
		' Ret GetDataRow value.
		Dim drtData As clsDrtbYards

		' A lookup by key on the caller's connection, the single-row form of GetRecord(Guid).
		Dim strSQL As String


		Try
			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The Guid parameter targets the key column, so at most one row is expected.
				scCommand.Parameters.AddWithValue("@YardID", guidYardID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dttData As New clsDttbYards

						sdaDataAdapter.Fill(dttData)

						' An unknown YardID yields Nothing rather than an exception.
						If (dttData.Rows.Count > 0) Then
							' Get one row.
							drtData = dttData.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		' The caller receives either the matching row or Nothing.
		Return drtData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDttbYards
		' This procedure handles Function "GetDataTable".
		' Function gets data from table "tbYards".
		' Main method name "GetDatatable".
		' Ret GetDataTable value.
		Dim dttData As clsDttbYards

		Dim strSQL As String


		Try
			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			' The caller's connection is used. Fill opens it only if it is closed and restores its
			' state afterwards.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' A new table is created on each call, so results from earlier calls are never
					' merged in.
					dttData = New clsDttbYards

					' Every row of tbYards is loaded with no filter and no order.
					sdaDataAdapter.Fill(dttData)
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dttData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection) As clsDttbYards
		' This procedure handles Function "GetDataTableSort".
		' Function gets data from table "tbYards".
		' Main method name "GetDatatable".
		' Ret GetDataTable value.
		Dim dttData As clsDttbYards

		' The sort text is concatenated into the SQL, which is why it is validated first.
		Dim strSQL As String


		Try
			' Only accept column names with an optional sort direction.
			For Each strSortItem As String In Split(strOrderBy, ",")
				' The same pattern as GetDataSetSort: "RegionName, BranchNo ASC" passes, while an
				' item holding brackets with spaces or a function call is rejected.
				If Not Regex.IsMatch(Trim(strSortItem), "^(\[\w+\]|\w+)(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
			Next

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] ORDER BY " & strOrderBy

			' No WHERE is applied, so this returns the whole table in the given order.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					dttData = New clsDttbYards

					sdaDataAdapter.Fill(dttData)
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' Validation errors surface here as the InnerException of this wrapper.
			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dttData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDttbYards
		' This procedure handles Function "GetDataTable".
		' Function gets data from table "tbYards".
		' Main method name "GetDatatable".
		' Ret GetDataTable value.
		Dim dttData As clsDttbYards

		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Conditions are built exactly as in GetRecord, with "=" for every value type.
				lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				' With no parameters no WHERE is added and the whole table is returned.
				strSQL = strSQL + " WHERE " + Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					dttData = New clsDttbYards

					' The returned table holds only matching rows, with no ORDER BY, so the row
					' order is whatever the server returns.
					sdaDataAdapter.Fill(dttData)
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dttData
	End Function
	'--------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDttbYards
		' This procedure handles Function "GetDataTableSort".
		' Function gets data from table "tbYards".
		' Main method name "GetDatatable".
		' Ret GetDataTable value.
		Dim dttData As clsDttbYards

		Dim aspParam As SqlParameter
		Dim lstWhere As List(Of String)
		Dim strSQL As String


		Try
			' The WHERE text must be complete before ORDER BY is appended, because SQL requires
			' that clause order.
			lstWhere = New List(Of String)

			' Form SQL.
			strSQL = "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				' Parameter name must start with "@" character.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' "@IsActive" produces "[IsActive] = @IsActive", as in the unsorted overload.
				lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				' For example, "... WHERE [StateName] = @StateName ORDER BY BranchName" once the
				' sort is appended below.
				strSQL = strSQL + " WHERE " + Join(lstWhere.ToArray, " AND ")
			End If

			' Only accept column names with an optional sort direction.
			For Each strSortItem As String In Split(strOrderBy, ",")
				' Here the sort check runs after the WHERE is built but still before any database
				' work, so a bad sort never reaches the server.
				If Not Regex.IsMatch(Trim(strSortItem), "^(\[\w+\]|\w+)(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
			Next

			' Only text that passed the pattern is appended, so the ORDER BY holds only column
			' names and ASC or DESC.
			strSQL = strSQL & " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The parameters bind to the placeholders in the WHERE text; the ORDER BY part
				' uses none.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					dttData = New clsDttbYards

					' The typed table receives the filtered, sorted rows; no match gives an empty
					' table rather than Nothing.
					sdaDataAdapter.Fill(dttData)
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Don't do anything error related with this type.
			Throw

		Catch excError As Exception
			' Both parameter-name errors and sort-validation errors reach the caller wrapped in
			' this exception.
			Throw New ApplicationException("clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " & excError.Message, excError)
		End Try

		Return dttData
	End Function
End Class
