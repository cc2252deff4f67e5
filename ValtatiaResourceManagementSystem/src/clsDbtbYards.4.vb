Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbtbYards

#Region " Retrieve Data "

#Region " Dataset Methods "

	''' <summary>
	'''Get a set of records from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="aspParams">Optional array of SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, _
											 ByVal ParamArray aspParams() As SqlParameter) _
											As clsDstbYards
		Try
			Dim astrClauses As New List(Of String)
			Dim spParam As SqlParameter

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each spParam In aspParams
				' The column name is taken from the parameter name, so "@BranchNo" filters on
				' [BranchNo]. This exception is thrown inside the Try, so callers receive it as
				' the InnerException of the wrapping ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException( _
				  "Parameter name missing leading '@'. Parameter: " & _
				   spParam.ParameterName)
				' Trim("@"c) removes '@' from both ends of the name. Example: "@RegionName" gives
				' "[RegionName] = @RegionName".
				astrClauses.Add( _
				 "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
				  spParam.ParameterName)
			Next

			' All clauses are combined with AND, so every parameter must match. With no parameters
			' there is no WHERE and every row is returned.
			If astrClauses.Count > 0 Then _
			 strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")

			' No transaction is set on this command. On a connection with a pending local
			' transaction SqlClient refuses to run it, so use the overloads that take a
			' SqlTransaction.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				' A SqlParameter can belong to only one command's collection at a time. Adding one
				' that is already attached to another command throws, so each call needs its own
				' parameter objects.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetRecord = New clsDstbYards
					' Filling by the name "tbYards" loads the rows into the dataset's table of
					' that name. SqlDataAdapter.Fill opens a closed connection and closes it
					' afterwards. A connection that is already open is left open.
					da.Fill(GetRecord, "tbYards")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unwrapped, keeping its type and stack. The runtime
			' raises it again at the end of any Catch anyway.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped with the method name, and the original is kept as
			' InnerException for diagnosis.
			Throw New ApplicationException( _
			 "clsDbtbYards.GetRecord: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Get a set of records from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="aspParams">Optional array of SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, _
											 ByVal ParamArray aspParams() As SqlParameter) _
											As clsDstbYards
		Try
			Dim astrClauses As New List(Of String)
			Dim spParam As SqlParameter

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException( _
				  "Parameter name missing leading '@'. Parameter: " & _
				   spParam.ParameterName)
				' Only String values become LIKE. The caller supplies any wildcards in the value,
				' for example "North%" for names starting with North. No '%' is added here, so a
				' value without wildcards matches the whole field. Other types, including DBNull,
				' fall through to "=", and "= NULL" never matches a row.
				If TypeOf spParam.Value Is String Then
					astrClauses.Add( _
					 "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
					  spParam.ParameterName)
				Else
					astrClauses.Add( _
					 "[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					  spParam.ParameterName)
				End If
			Next

			If astrClauses.Count > 0 Then _
			 strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetRecordLike = New clsDstbYards
					da.Fill(GetRecordLike, "tbYards")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetRecord: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " DataTableAdapter/DataRow Methods "

	''' <summary>
	'''Get a single row of data from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	Friend Overloads Shared Function GetDataRow( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction) _
		 As clsDrtbYards

		' Nothing is returned when no row matches. Callers must test for it before use.
		GetDataRow = Nothing

		Try
			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				Using da As New SqlDataAdapter(cmdToExecute)

					Using dttbYards As New clsDttbYards
						da.Fill(dttbYards)
						If dttbYards.Rows.Count > 0 Then
							' There is no ORDER BY, so with several rows SQL Server does not
							' define which one comes first. Only the first row is returned. It
							' stays attached to the table created above.
							GetDataRow = CType(dttbYards.Rows(0), clsDrtbYards)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	'''Get a single row of data from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="aspParams">SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Overloads Shared Function GetDataRow( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter) _
		As clsDrtbYards

		GetDataRow = Nothing

		Try
			Dim aspParam As SqlParameter
			Dim aspKeys As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then _
				   Throw New ApplicationException( _
				    "Parameter name missing leading '@'. Parameter: " & _
				     aspParam.ParameterName)
				aspKeys.Add( _
				 "[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				  aspParam.ParameterName)
			Next
			' The filter is built exactly as in GetRecord, with "=" clauses joined by AND. With no
			' parameters this returns the first row of the whole table.
			If aspKeys.Count > 0 Then strSQL &= " WHERE " & Join(aspKeys.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					Using dttbYards As New clsDttbYards
						da.Fill(dttbYards)
						If dttbYards.Rows.Count > 0 Then
							GetDataRow = CType(dttbYards.Rows(0), clsDrtbYards)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	'''Get a single row of data from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="aspParams">SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Overloads Shared Function GetDataRowLike( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter) _
		As clsDrtbYards

		GetDataRowLike = Nothing

		Try
			Dim aspParam As SqlParameter
			Dim aspKeys As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then _
				   Throw New ApplicationException( _
				    "Parameter name missing leading '@'. Parameter: " & _
				     aspParam.ParameterName)
				' String values use LIKE with the caller's own wildcards. Non-string values use
				' "=".
				If TypeOf aspParam.Value Is String Then
					aspKeys.Add( _
					 "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					  aspParam.ParameterName)
				Else
					aspKeys.Add( _
					 "[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					  aspParam.ParameterName)
				End If
			Next
			If aspKeys.Count > 0 Then strSQL &= " WHERE " & Join(aspKeys.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					Using dttbYards As New clsDttbYards
						da.Fill(dttbYards)
						If dttbYards.Rows.Count > 0 Then
							GetDataRowLike = CType(dttbYards.Rows(0), clsDrtbYards)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	'''Get a single row of data from table "tbYards".
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="guidYardID">The value used to find a row to retrieve.</param>
	Friend Overloads Shared Function GetDataRow( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal guidYardID As Guid) _
		As clsDrtbYards

		GetDataRow = Nothing

		Try
			Dim strSQL As String = _
			"SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] WHERE [YardID] = @YardID"

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				' AddWithValue infers the parameter type from the Guid, so it is sent as
				' uniqueidentifier to match [YardID].
				cmdToExecute.Parameters.AddWithValue("@YardID", guidYardID)
				Using da As New SqlDataAdapter(cmdToExecute)

					Using dttbYards As New clsDttbYards
						da.Fill(dttbYards)
						If dttbYards.Rows.Count > 0 Then
							GetDataRow = CType(dttbYards.Rows(0), clsDrtbYards)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataRow: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	'''Get a set of records from table "tbYards"
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	Friend Overloads Shared Function GetDataTable( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction) _
		 As clsDttbYards

		Try
			Dim strSQL As String = _
			"SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				Using da As New SqlDataAdapter(cmdToExecute)

					' A new table is created before Fill, so an empty result returns an empty
					' table, not Nothing.
					GetDataTable = New clsDttbYards
					da.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Get a set of records from table "tbYards"
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="stTransaction">SqlTransaction to be used for the retrieval.</param>
	''' <param name="strOrderBy">String to add sort criteria in the form of "field1 ASC, field2 DESC..."</param>
	Friend Overloads Shared Function GetDataTableSort( _
		   ByVal strOrderBy As String, _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction) _
		 As clsDttbYards

		Try
			' Column names and sort directions cannot be SQL parameters, so the sort text is
			' joined into the statement itself. CheckOrderBy limits it to the listed columns and
			' ASC or DESC. If it throws, the error is wrapped by the Catch below.
			Dim strSQL As String = _
			"SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards] ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetDataTableSort = New clsDttbYards
					da.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Get a set of records from table "tbYards"
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="stTransaction">SqlTransaction to be used for the retrieval.</param>
	''' <param name="aspParams">Optional array of SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Overloads Shared Function GetDataTable( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter) _
		As clsDttbYards

		Try
			Dim aspParam As SqlParameter
			Dim aspKeys As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then _
				   Throw New ApplicationException( _
				    "Parameter name missing leading '@'. Parameter: " & _
				     aspParam.ParameterName)
				aspKeys.Add( _
				 "[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				  aspParam.ParameterName)
			Next
			If aspKeys.Count > 0 Then strSQL &= " WHERE " & Join(aspKeys.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetDataTable = New clsDttbYards
					da.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Get a set of records from table "tbYards"
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="stTransaction">SqlTransaction to be used for the retrieval.</param>
	''' <param name="aspParams">Optional array of SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	''' <param name="strOrderBy">String to add sort criteria in the form of "field1 ASC, field2 DESC..."</param>
	Friend Overloads Shared Function GetDataTableSort( _
		   ByVal strOrderBy As String, _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter) _
		As clsDttbYards

		Try
			Dim aspParam As SqlParameter
			Dim aspKeys As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then _
				   Throw New ApplicationException( _
				    "Parameter name missing leading '@'. Parameter: " & _
				     aspParam.ParameterName)
				aspKeys.Add( _
				 "[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
				  aspParam.ParameterName)
			Next
			If aspKeys.Count > 0 Then strSQL &= " WHERE " & Join(aspKeys.ToArray, " AND ")

			' ORDER BY has to come after the WHERE clause, so it is appended only once the filters
			' are in place.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetDataTableSort = New clsDttbYards
					da.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Get a set of records from table "tbYards"
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the retrieval.</param>
	''' <param name="stTransaction">SqlTransaction to be used for the retrieval.</param>
	''' <param name="aspParams">Optional array of SqlParameters; should be formed as "[FieldName] = @FieldName"
	''' and separated with commas or "AND" clauses.</param>
	Friend Overloads Shared Function GetDataTableLike( _
		   ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter) _
		As clsDttbYards

		Try
			Dim aspParam As SqlParameter
			Dim aspKeys As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive] FROM [tbYards]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then _
				   Throw New ApplicationException( _
				    "Parameter name missing leading '@'. Parameter: " & _
				     aspParam.ParameterName)
				' String values use LIKE with the caller's own wildcards. Non-string values use
				' "=".
				If TypeOf aspParam.Value Is String Then
					aspKeys.Add( _
					 "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & _
					  aspParam.ParameterName)
				Else
					aspKeys.Add( _
					 "[" & aspParam.ParameterName.Trim("@"c) & "] = " & _
					  aspParam.ParameterName)
				End If
			Next
			If aspKeys.Count > 0 Then strSQL &= " WHERE " & Join(aspKeys.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdToExecute)

					GetDataTableLike = New clsDttbYards
					da.Fill(GetDataTableLike)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsDbtbYards.GetDataTable: Error retrieving data from table ""tbYards"": " _
			  & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''Checks that sort criteria only name columns of table "tbYards", each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">String with sort criteria in the form of "field1 ASC, field2 DESC..."</param>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		Dim astrColumns() As String = {"YardID", "BranchNo", "BranchName", "CompanyName", "BranchType", "RegionName", "StateName", "PhoneNo", "FaxNo", "LotUnitNo", "Address1", "Address2", "LockedBag", "PostalAddress1", "PostalAddress2", "EmailAddress", "IsActive"}

		' Each comma-separated part must be one or two words. An empty string, or a trailing comma
		' as in "BranchNo,", gives an empty part with no words, so it throws instead of producing
		' "ORDER BY" with nothing after it.
		For Each strPart As String In Split(strOrderBy, ",")
			Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			Dim blnValid As Boolean = False

			If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
				' Brackets are stripped only for the column check. The caller's text is returned
				' unchanged, so "[BranchName] DESC, yardid" passes and goes into the SQL as
				' written.
				Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
				For Each strKnown As String In astrColumns
					' Column names are matched ignoring case, so "branchno asc" is accepted as
					' well as "BranchNo ASC".
					If String.Equals(strColumn, strKnown, StringComparison.OrdinalIgnoreCase) Then blnValid = True
				Next
				' A second word must be ASC or DESC in any case. Anything longer, such as
				' "BranchName DESC NULLS", has three words and fails the length test above.
				If astrWords.Length = 2 AndAlso _
				 Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
				 Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then blnValid = False
			End If

			If Not blnValid Then _
			 Throw New ApplicationException("Invalid sort criteria: " & strOrderBy)
		Next

		' The input is returned rather than rebuilt from the list, so callers get exactly the sort
		' text they passed once every part has been checked.
		Return strOrderBy
	End Function

#End Region

#End Region

End Class
