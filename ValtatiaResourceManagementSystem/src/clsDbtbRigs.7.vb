' Reads rows of the SQL Server table tbRigs into a typed dataset (clsDstbRigs), a typed table
' (clsDttbRigs) or a single typed row (clsDrtbRigs). Every method selects the same fixed list of
' columns and differs only in how it filters and sorts: by one RigID, by caller-supplied
' SqlParameters turned into equality or LIKE conditions, and optionally by a sort expression that
' CheckOrderBy checks before it is pasted into the SQL text. The caller supplies the connection
' and, for most methods, a transaction. SqlDataAdapter.Fill opens a closed connection only for the
' duration of the call and leaves an open one open. Any error other than a thread abort comes back
' as an ApplicationException whose message names the method and whose InnerException holds the
' original error.
Option Explicit On
Option Infer Off
Option Strict On

Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbtbRigs


	#Region "clsDbtbRigs   DAL code to SELECT records from the table 'Rigs'."

	''' <summary>
	''' A sort expression cannot be passed as a SQL parameter, so it is concatenated into the query
	''' text and must pass this pattern first. The pattern, matched case-insensitively, allows only
	''' a comma-separated list of word-character column names, optionally in square brackets, each
	''' optionally followed by ASC or DESC. For example "Yard ASC, [RigName] desc" passes, while
	''' "RigName;" and an empty string fail because ";" is not allowed and \w+ needs at least one
	''' character. Accepted text is returned unchanged.
	''' </summary>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' OrElse stops at the Nothing test, so Regex.IsMatch is never called with a null input;
		' Nothing is reported with the same ArgumentException as a malformed expression.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
		End If
		Return strOrderBy
	End Function

	''' <summary>
	''' Returns the rows whose RigID equals guidRigID, ordered by strOrderBy. CheckOrderBy runs
	''' while the SQL string is built inside the Try block, so a rejected sort expression reaches
	''' the caller as the ApplicationException below, with the ArgumentException as its inner
	''' exception.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidRigID As Guid) As clsDstbRigs
		Try
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs] " + _
				"WHERE [RigID] = @RigID " + _
				"ORDER BY " + CheckOrderBy(strOrderBy)
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection)
				' AddWithValue infers the SQL type from the Guid value, so @RigID is sent as a
				' uniqueidentifier.
				cmdTemp.Parameters.AddWithValue("@RigID", guidRigID)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetDataSetSort = New clsDstbRigs
					' The table name "tbRigs" makes Fill put the rows into the dataset table of
					' that name and add such a table only if the dataset has none. No match leaves
					' a dataset with an empty table rather than Nothing.
					adpTemp.Fill(GetDataSetSort, "tbRigs")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SQL error details and stack
			' are not lost by the wrapping.
			Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same query as GetDataSetSort without ORDER BY. No transaction is given to the command, so it
	''' cannot take part in a local transaction that is pending on scConnection.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidRigID As Guid) As clsDstbRigs
		Try
			Const strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs] " + _
				"WHERE [RigID] = @RigID"
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmdTemp.Parameters.AddWithValue("@RigID", guidRigID)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetRecord = New clsDstbRigs
					adpTemp.Fill(GetRecord, "tbRigs")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDstbRigs
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				' The leading "@" is required because the same name is used both as the SQL
				' placeholder and, once stripped, as the column name. The exception raised here is
				' caught below and wrapped like any other error.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim("@"c) removes "@" from both ends of the name, so "@RigName" becomes the
				' column reference [RigName].
				astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			' Without this test an empty parameter list would leave a bare " WHERE " and invalid
			' SQL.
			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection)
				' The caller's SqlParameter objects themselves are added to this command's
				' collection; their names must match the placeholders written into strSQL above.
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetRecord = New clsDstbRigs
					adpTemp.Fill(GetRecord, "tbRigs")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDstbRigs
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the .NET type of Value, not on SqlDbType. A Nothing or
				' DBNull value is not a String, so it gets "=".
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetRecordLike = New clsDstbRigs
					adpTemp.Fill(GetRecordLike, "tbRigs")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrtbRigs
		' Set first so that an empty result comes back as Nothing rather than as a row.
		GetDataRow = Nothing
		Try
			Const strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"
			' The command joins stTransaction; passing Nothing runs it outside any transaction.
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					Using tblTemp As clsDttbRigs = New clsDttbRigs
						adpTemp.Fill(tblTemp)
						' The query has no ORDER BY, so when the table has several rows, SQL
						' Server does not guarantee which one comes first.
						If tblTemp.Rows.Count > 0 Then
							' The cast relies on clsDttbRigs creating its rows as clsDrtbRigs. If
							' it does not, the InvalidCastException is wrapped by the Catch below.
							GetDataRow = CType(tblTemp.Rows(0), clsDrtbRigs)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the first row that matches every parameter by equality, built as in GetRecord, or
	''' Nothing when no row matches. With several matches and no ORDER BY, which row is returned is
	''' not fixed by the query.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDrtbRigs
		GetDataRow = Nothing
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter named "@X" becomes the condition "[X] = @X", so the parameter
				' names must be tbRigs column names.
				astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					Using tblTemp As clsDttbRigs = New clsDttbRigs
						adpTemp.Fill(tblTemp)
						If tblTemp.Rows.Count > 0 Then
							GetDataRow = CType(tblTemp.Rows(0), clsDrtbRigs)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE-for-strings rule of GetRecordLike with GetDataRow's first-row-or-Nothing
	''' result, and runs inside stTransaction.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDrtbRigs
		GetDataRowLike = Nothing
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values get LIKE; every other value type is compared with "=".
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					Using tblTemp As clsDttbRigs = New clsDttbRigs
						adpTemp.Fill(tblTemp)
						If tblTemp.Rows.Count > 0 Then
							GetDataRowLike = CType(tblTemp.Rows(0), clsDrtbRigs)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up one rig by RigID within stTransaction. Returns Nothing when no row has that id, or
	''' the first row returned if several do.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRigID As Guid) As clsDrtbRigs
		GetDataRow = Nothing
		Try
			Const strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs] " + _
				"WHERE [RigID] = @RigID"
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' The parameter name matches the @RigID placeholder in the constant SQL; renaming
				' one without the other breaks the query.
				cmdTemp.Parameters.AddWithValue("@RigID", guidRigID)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					Using tblTemp As clsDttbRigs = New clsDttbRigs
						adpTemp.Fill(tblTemp)
						If tblTemp.Rows.Count > 0 Then
							GetDataRow = CType(tblTemp.Rows(0), clsDrtbRigs)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads every row of tbRigs, in no defined order. An empty table is returned as an empty
	''' clsDttbRigs, never Nothing.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDttbRigs
		Try
			Const strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"
			' The command is given stTransaction, so the read can run inside the caller's open
			' transaction.
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetDataTable = New clsDttbRigs
					adpTemp.Fill(GetDataTable)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the whole table ordered by the checked strOrderBy. For example, "Yard ASC, RigName"
	''' gives "... FROM [tbRigs] ORDER BY Yard ASC, RigName".
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDttbRigs
		Try
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs] " + _
				"ORDER BY " + CheckOrderBy(strOrderBy)
			' The ORDER BY text was already checked by CheckOrderBy while strSQL was built, before
			' the command is created.
			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetDataTableSort = New clsDttbRigs
					adpTemp.Fill(GetDataTableSort)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns all rows matching every parameter by equality, with conditions built as in
	''' GetRecord. An empty parameter list returns the whole table.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDttbRigs
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' "@Yard" becomes "[Yard] = @Yard"; the conditions are joined with AND below, so a
				' row must match all of them.
				astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetDataTable = New clsDttbRigs
					adpTemp.Fill(GetDataTable)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters like the ParamArray GetDataTable and then sorts. The parameters are checked before
	''' the sort expression, so a parameter name without "@" is reported first even when strOrderBy
	''' is also invalid.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDttbRigs
		Try
			Dim astrParams As New List(Of String)
			Dim strSQL As String = "SELECT " + _
				"[RigID], " + _
				"[RigName], " + _
				"[ResourceID], " + _
				"[ResourceType], " + _
				"[ResourceSubType], " + _
				"[Manufacturer], " + _
				"[RigModel], " + _
				"[Torque], " + _
				"[Yard], " + _
				"[LocationID], " + _
				"[OperatingWeight], " + _
				"[YearManufacture], " + _
				"[DateInService], " + _
				"[DateOutService], " + _
				"[ResourceRate], " + _
				"[FuelRate], " + _
				"[RigIndex], " + _
				"[StandardDepth], " + _
				"[MaxDepth], " + _
				"[IsActive], " + _
				"[CreatedDate], " + _
				"[ModifiedDate] " + _
				"FROM [tbRigs]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrParams.Count > 0 Then
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			End If

			' ORDER BY has to follow the WHERE clause, so it is appended last. For example, with
			' @Yard and "RigName DESC" the query ends "FROM [tbRigs] WHERE [Yard] = @Yard ORDER BY
			' RigName DESC".
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdTemp As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' Parameters are attached only after the full SQL text is built; their names must
				' match the placeholders written into the WHERE clause.
				cmdTemp.Parameters.AddRange(aspParams)
				Using adpTemp As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
					GetDataTableSort = New clsDttbRigs
					adpTemp.Fill(GetDataTableSort)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

End Class
