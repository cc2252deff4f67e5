Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStatus

#Region " Methods for SELECTing rows from table "

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection _
	 ) As clsDttbJobStatus

		' The Using blocks sit inside the Try, so the command and adapter are disposed before any
		' exception is wrapped.
		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					' Fill opens scConnection if it is closed and closes it again afterwards. A
					' connection that was already open is left open.
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Caught ahead of the general handler so a thread abort passes through unchanged
			' instead of being wrapped.
			Throw
		Catch ex As Exception
			' Every other failure is rethrown as an ApplicationException that keeps the original
			' as its inner exception. This includes a rejected parameter name or sort expression
			' thrown inside this Try.
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows with a sort from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			' This column list must stay in step with the columns of clsDttbJobStatus and with
			' astrSortColumns.
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				' Each parameter's name doubles as the column it filters, so "@IsActive" yields
				' "[IsActive] = @IsActive". The name must start with "@". After the "@" is trimmed
				' it must match a column of tbJobStatus, or the server rejects the statement.
				If Not sprParam.ParameterName.StartsWith("@") Then
					' Thrown inside the Try, so the caller receives it wrapped in the outer
					' ApplicationException, with this message appended to that one.
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				' Trim removes "@" from both ends of the name, not only from the front.
				strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
			Next
			' With no parameters there is no WHERE clause and every row is returned. Several
			' parameters are joined with AND, so a row must satisfy all of them.
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' The caller's SqlParameter objects are attached to this command. ADO.NET refuses
				' a parameter already held by another command's collection, so each call needs
				' fresh instances.
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' ORDER BY has to follow the WHERE clause, so it is appended only after the filters
			' are in place.
			strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	''' <remarks>If string values are included in the parameter array they will be used as LIKE comparisons, 
	''' otherwise elements are handled as standard equals (=) comparisons.</remarks>
	Friend Overloads Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				' Only the value's type decides between LIKE and =. A string value is a pattern,
				' so the caller supplies any % or _ wildcards, and a literal % or _ in the value
				' also acts as a wildcard. Any other value, including DBNull.Value, uses =.
				If TypeOf sprParam.Value Is String Then
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
				Else
					' Under the default ANSI_NULLS setting "= NULL" is never true, so a
					' DBNull.Value parameter returns no rows rather than the rows where the column
					' is null. The same holds in the equality-only overloads.
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
				End If
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	''' <remarks>If string values are included in the parameter array they will be used as LIKE comparisons, 
	''' otherwise elements are handled as standard equals (=) comparisons.</remarks>
	Friend Overloads Shared Function GetDataTableLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: string values become LIKE patterns and all other
				' values use =.
				If TypeOf sprParam.Value Is String Then
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
				Else
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
				End If
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Appended after the filters because ORDER BY must follow WHERE.
			strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="guidJobStatusID">guidJobStatusID column value to filter by.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal guidJobStatusID As Guid _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' AddWithValue infers the SQL type from the Guid, so the value is sent as
				' uniqueidentifier. Guid.Empty is sent like any other value and matches only a row
				' with that identifier.
				cmdCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows with a sort from table "dbo.tbJobStatus" into typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="guidJobStatusID">guidJobStatusID column value to filter by.</param>
	''' <returns>Typed DataTable containing data requested.</returns>
	Friend Overloads Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal guidJobStatusID As Guid _
	 ) As clsDttbJobStatus

		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dttResult
					Dim dttResult As New clsDttbJobStatus
					adpAdapter.Fill(dttResult)
					' Return results
					Return dttResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.</remarks>
	Friend Overloads Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					' Rows go into the table named "tbJobStatus". If the typed DataSet has no
					' table by that name, Fill adds a new one instead of using the typed table.
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows with a sort into table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.</remarks>
	Friend Overloads Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.</remarks>
	Friend Overloads Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.</remarks>
	Friend Overloads Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Appended after the filters because ORDER BY must follow WHERE.
			strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.
	''' If string values are included in the parameter array they will be used as LIKE comparisons, 
	''' otherwise elements are handled as standard equals (=) comparisons.</remarks>
	Friend Overloads Shared Function GetDataSetLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: string values become LIKE patterns and all other
				' values use =.
				If TypeOf sprParam.Value Is String Then
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
				Else
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
				End If
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Get rows from table "dbo.tbJobStatus" into a typed DataSet with a default table name.
	''' </summary>
	''' <param name="strOrderBy">String containing column and order to sort by, e.g. "[CustomerName] DESC, [CustomerCode] ASC".</param>
	''' <param name="scConnection">Required SqlConnection. Must be initialised before calling the method and closed when finished.</param>
	''' <param name="aspParams">Optional ParamArray of SqlParameters as input parameters.</param>
	''' <returns>Typed DataSet containing data requested.</returns>
	''' <remarks>Using a typed DataSet with a default table name allows modification of column name in underlying SQL SELECT statement 
	''' with no change required to the Typed DataSet, Stored Procedure, BLL code, or anything 'upward' from the BLL.
	''' If string values are included in the parameter array they will be used as LIKE comparisons, 
	''' otherwise elements are handled as standard equals (=) comparisons.</remarks>
	Friend Overloads Shared Function GetDataSetLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsDstbJobStatus

		Try
			' Define strSql
			Dim strSqlParams As New List(Of String)
			Dim strSql As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

			' Loop through parameters and add to strSql
			For Each sprParam As SqlParameter In aspParams
				If Not sprParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: string values become LIKE patterns and all other
				' values use =.
				If TypeOf sprParam.Value Is String Then
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
				Else
					strSqlParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
				End If
			Next
			If strSqlParams.Count > 0 Then strSql &= " WHERE " & Join(strSqlParams.ToArray, " AND ")

			' Appended after the filters because ORDER BY must follow WHERE.
			strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Define cmdCommand
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.Parameters.AddRange(aspParams)
				' Define adpAdapter
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Define dstResult
					Dim dstResult As New clsDstbJobStatus
					adpAdapter.Fill(dstResult, "tbJobStatus")
					' Return results
					Return dstResult
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' These are the columns that may appear in an ORDER BY. They mirror the SELECT list used
	''' throughout this class, and a column added there can only be sorted on once it is added here
	''' as well.
	''' </summary>
	Private Shared ReadOnly astrSortColumns() As String = {"JobStatusID", "JobStatusName", "IsActive"}

	''' <summary>
	''' Turns the caller's sort text into an ORDER BY list built only from names in astrSortColumns
	''' and the words ASC or DESC, so no caller text reaches the SQL verbatim. For example,
	''' "jobstatusname desc, [IsActive]" becomes "[JobStatusName] DESC, [IsActive]". An empty
	''' string, a trailing comma or an unknown column throws, and Nothing fails on Split. Callers
	''' run it inside their Try, so any of these failures reaches them wrapped in their
	''' ApplicationException.
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		Dim strItems As New List(Of String)
		For Each strPart As String In strOrderBy.Split(","c)
			' Splitting on spaces, tabs and line breaks with empty entries removed lets
			' "JobStatusName   DESC", or a part broken over lines, count as exactly two tokens.
			Dim astrTokens() As String = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' Zero tokens means an empty part, as in "A,,B" or a trailing comma. More than two
			' means extra words, as in "IsActive DESC X". Both are rejected rather than passed on.
			If astrTokens.Length < 1 OrElse astrTokens.Length > 2 Then
				Throw New System.ApplicationException("Invalid sort expression: " & strPart)
			End If
			Dim strColumn As String = astrTokens(0)
			' Square brackets around the name are optional, so "[IsActive]" and "IsActive" are
			' treated alike. "[]" strips to an empty name and then fails the lookup.
			If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' Matching ignores case, and the spelling from astrSortColumns is what gets emitted,
			' not the caller's. Array.Find returns Nothing when no entry matches.
			Dim strMatch As String = Array.Find(astrSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New System.ApplicationException("Invalid sort column: " & astrTokens(0))
			End If
			Dim strItem As String = "[" & strMatch & "]"
			' With no direction given, SQL Server sorts ascending. Upper-casing lets "desc" and
			' "Desc" pass the check below.
			If astrTokens.Length = 2 Then
				Dim strDirection As String = astrTokens(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
					Throw New System.ApplicationException("Invalid sort direction: " & astrTokens(1))
				End If
				strItem &= " " & strDirection
			End If
			strItems.Add(strItem)
		Next
		' A column named twice is not rejected; both items are kept in the order given.
		Return Join(strItems.ToArray, ", ")
	End Function

#End Region

End Class
