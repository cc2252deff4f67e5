Partial Friend NotInheritable Class clsDbtbLocations

#Region "Methods - GetDataSet"

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing up to one record in the tbLocations table,
	''' sorted by the passed order by clause.
	''' </summary>
	''' <param name="strOrderBy">String used to order the data</param>
	''' <param name="guidLocationID">The LocationID of the record to retrieve</param>
	''' <returns>A populated clsDstbLocations with the retrieved record.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position
	''' in the returned dataset.</para>
	''' </remarks>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidLocationID As Guid) As clsDstbLocations

		' The Try also covers creating and opening the connection, so an open failure reaches the
		' caller as an ApplicationException, with the original kept as InnerException and its
		' message appended.
		Try
			' define the sql command text
			Const strCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations] " & _
									"WHERE [LocationID] = @LocationID"
			' The sort text is checked before any connection is created, so a rejected expression
			' throws without a round trip to the server. The ArgumentException is wrapped by the
			' Catch below.
			Dim strSqlCmd As String = strCmd & " ORDER BY " & CheckOrderBy(strOrderBy)

			' initialize the ADO objects
			' wrap the connection in a using statement to ensure it closed and disposed
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' open the connection
				scConnection.Open()
				' wrap the command in a using statement to ensure it is disposed
				Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
					With scCommand
						' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid value,
						' which matches a uniqueidentifier key column.
						.Parameters.AddWithValue("@LocationID", guidLocationID)
					End With
					' wrap the adapter in a using statement to ensure it is disposed
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' create the dataset
						GetDataSetSort = New clsDstbLocations
						' create the datatable, fill it, and add it to the dataset
						sdaAdapter.Fill(GetDataSetSort, "tbLocations")
					End Using
				End Using
				' close the connection
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This Catch must stay ahead of the general Exception catch, because the first
			' matching Catch is the one used. Rethrowing keeps a thread abort from being wrapped
			' in an ApplicationException.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region "Methods - GetRecord"

	''' <summary>
	''' Retrieves up to one record from the tbLocations table.
	''' </summary>
	''' <param name="guidLocationID">The LocationID of the record to retrieve</param>
	''' <returns>A populated clsDstbLocations with the retrieved record.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position
	''' in the returned dataset.</para>
	''' </remarks>
	Friend Shared Function GetRecord(ByVal guidLocationID As Guid) As clsDstbLocations

		' The Try also covers opening the connection, so an open failure is wrapped the same way
		' as a query failure.
		Try
			' define the sql command text
			Const strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations] " & _
									"WHERE [LocationID] = @LocationID"

			' initialize the ADO objects
			' wrap the connection in a using statement to ensure it closed and disposed
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' open the connection
				scConnection.Open()
				' wrap the command in a using statement to ensure it is disposed
				Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
					With scCommand
						' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so no
						' explicit type is set.
						.Parameters.AddWithValue("@LocationID", guidLocationID)
					End With
					' wrap the adapter in a using statement to ensure it is disposed
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' create the dataset
						GetRecord = New clsDstbLocations
						' create the datatable, fill it, and add it to the dataset
						sdaAdapter.Fill(GetRecord, "tbLocations")
					End Using
				End Using
				' close the connection
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing the records in the tbLocations table
	''' that match the passed parameters.
	''' </summary>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <returns>A populated clsDstbLocations with the retrieved records.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position
	''' in the returned dataset.</para>
	''' <para>Using parameterized SQL commands is easier and safer than concatenating strings to form 
	''' commands. The passed params array must have the actual column name and value. The column name is 
	''' derived by removing the leading "@" symbol from the ParameterName. Be sure the value's data type
	''' is in sync with the column's data type. such as Int32, String, DateTime. Checking the parameter's 
	''' value type may be checked and corrected as in: aspParams(0).Value = CType(aspParams(0).Value, String)
	''' </para>
	''' </remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbLocations

		' Each parameter becomes an equality test on the column named by its ParameterName without
		' the "@", and the tests are joined with AND. For example, "@Suburb" and "@IsActive" give
		' "WHERE [Suburb] = @Suburb AND [IsActive] = @IsActive". With no parameters there is no
		' WHERE clause and the whole table is returned. The parameter objects join this command's
		' collection, so callers should pass new ones on each call.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' The column name is taken from the parameter name, so a name without "@"
					' could not serve as both column and placeholder. This throws before any
					' connection is opened and is wrapped by the Catch below.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' add to array
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' initialize the ADO objects
			' wrap the connection in a using statement to ensure it closed and disposed
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' open the connection
				scConnection.Open()
				' wrap the command in a using statement to ensure it is disposed
				Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
					' add any parameters used for searches
					scCommand.Parameters.AddRange(aspParams)
					' wrap the adapter in a using statement to ensure it is disposed
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' create the dataset
						GetRecord = New clsDstbLocations
						' create the datatable, fill it, and add it to the dataset
						sdaAdapter.Fill(GetRecord, "tbLocations")
					End Using
				End Using
				' close the connection
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing the records in the tbLocations table
	''' using a search argument that includes the LIKE operater for string values.
	''' </summary>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <returns>A populated clsDstbLocations with the retrieved records.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned dataset.</para>
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbLocations

		' The parameter objects are added to the command below. A SqlParameter can belong to only
		' one SqlParameterCollection, so callers should build new parameter objects for each call
		' rather than reusing ones already passed. With no parameters the WHERE clause is omitted
		' and every row of tbLocations is returned.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)
			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' String values are compared with LIKE, so the caller supplies any % or _
					' wildcards. "Bel%" matches every value starting with "Bel", while a value
					' without wildcards behaves as an exact match. Values of any other type, such
					' as a Guid or Boolean, fall to the equality test below.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' initialize the ADO objects
			' wrap the connection in a using statement to ensure it closed and disposed
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' open the connection
				scConnection.Open()
				' wrap the command in a using statement to ensure it is disposed
				Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
					' add any parameters used for searches
					scCommand.Parameters.AddRange(aspParams)
					' wrap the adapter in a using statement to ensure it is disposed
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' create the dataset
						GetRecordLike = New clsDstbLocations
						' create the datatable, fill it, and add it to the dataset
						sdaAdapter.Fill(GetRecordLike, "tbLocations")
					End Using
				End Using
				' close the connection
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region "Methods - GetDataRow"

	''' <summary>
	''' Retrieves the first clsDbtbLocations.clsDrtbLocations of the tbLocations table.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <returns>A populated clsDbtbLocations.clsDrtbLocations, or Nothing if the table is empty.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned row.</para>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbtbLocations.clsDrtbLocations

		' The result is Nothing when the table is empty, because the function result is only
		' assigned when a row exists. With more than one row, which row is first is not fixed by
		' this query. scConnection is neither opened nor disposed here. SqlDataAdapter.Fill opens
		' a closed connection for the call and closes it again, and it leaves an already open
		' connection open. The caller keeps ownership.
		Try
			' define the sql command text
			Const strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					Using dttLocations As New clsDbtbLocations.clsDttbLocations
						' fill the datatable
						sdaAdapter.Fill(dttLocations)
						' if records were returned, select the first one to return
						If dttLocations.Rows.Count > 0 Then GetDataRow = CType(dttLocations.Rows(0), clsDbtbLocations.clsDrtbLocations)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a single clsDbtbLocations.clsDrtbLocations based on the passed parameters.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <returns>A populated clsDbtbLocations.clsDrtbLocations.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position
	''' in the returned row.</para>
	''' <para>Using parameterized SQL commands is easier and safer than concatenating strings to form 
	''' commands. The passed params array must have the actual column name and value. The column name is 
	''' derived by removing the leading "@" symbol from the ParameterName. Be sure the value's data type
	''' is in sync with the column's data type. such as Int32, String, DateTime. Checking the parameter's 
	''' value type may be checked and corrected as in: aspParams(0).Value = CType(aspParams(0).Value, String)
	''' </para>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbLocations.clsDrtbLocations

		' Only the first row of the result is returned. There is no ORDER BY, so when several rows
		' match, the query does not define which one comes first. With no parameters this is the
		' first row of the whole table. The function result is never assigned when nothing
		' matches, so Nothing is returned.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' Validation stops at the first bad name, before the command exists, so
					' scConnection is not touched when this throws.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' add to array
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' add any parameters used for searches
				scCommand.Parameters.AddRange(aspParams)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					Using dttLocations As New clsDbtbLocations.clsDttbLocations
						' fill the datatable
						sdaAdapter.Fill(dttLocations)
						' if records were returned, select the first one to return
						If dttLocations.Rows.Count > 0 Then GetDataRow = CType(dttLocations.Rows(0), clsDbtbLocations.clsDrtbLocations)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a single clsDbtbLocations.clsDrtbLocations using a search argument that includes the LIKE operater.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <returns>A populated clsDbtbLocations.clsDrtbLocations.</returns>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned row.</para>
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbLocations.clsDrtbLocations

		' String values use LIKE and others use equality, as in GetRecordLike. Only the first
		' matching row is returned, with no defined order among several matches, and Nothing is
		' returned when none match.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' Validation stops at the first bad name, before the command exists, so
					' scConnection is not touched when this throws.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' add any parameters used for searches
				scCommand.Parameters.AddRange(aspParams)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					Using dttLocations As New clsDbtbLocations.clsDttbLocations
						' fill the datatable
						sdaAdapter.Fill(dttLocations)
						' if records were returned, select the first one to return
						If dttLocations.Rows.Count > 0 Then GetDataRowLike = CType(dttLocations.Rows(0), clsDbtbLocations.clsDrtbLocations)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a single record in the tbLocations table based on the passed primary key.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="guidLocationID">
	''' Required Uniqueidentifier/GUID. Represents the primary key value in the tbLocations
	''' table to retrieve.
	''' </param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned row.</para>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal guidLocationID As Guid) As clsDbtbLocations.clsDrtbLocations

		' When no row has this LocationID, the function result is never assigned and Nothing is
		' returned. Guid.Empty is queried like any other value. The connection is handled by Fill
		' as in the other GetDataRow overloads, and the caller keeps ownership of it.
		Try
			' define the sql command text
			Const strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations] " & _
									"WHERE [LocationID] = @LocationID"

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				With scCommand
					' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so no explicit
					' type is set.
					.Parameters.AddWithValue("@LocationID", guidLocationID)
				End With
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					Using dttLocations As New clsDbtbLocations.clsDttbLocations
						' fill the datatable
						sdaAdapter.Fill(dttLocations)
						' if records were returned, populate the object
						If dttLocations.Rows.Count > 0 Then GetDataRow = CType(dttLocations.Rows(0), clsDbtbLocations.clsDrtbLocations)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataRow: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region "Methods - GetDataTable"

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing all of the fields and records 
	''' in the tbLocations table.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned table.</para>
	''' </remarks>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbtbLocations.clsDttbLocations

		' There is no filter or sort, so row order is whatever the server returns. Fill opens
		' scConnection only for the call if it is closed, and otherwise leaves it open. Disposal
		' stays with the caller.
		Try
			' define the sql command text
			Const strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					GetDataTable = New clsDbtbLocations.clsDttbLocations
					' fill the datatable
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing all of the fields and records 
	''' in the tbLocations table.
	''' </summary>
	''' <param name="strOrderBy">String used to order the data</param>
	''' <param name="scConnection">A SqlConnection</param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned table.</para>
	''' </remarks>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbtbLocations.clsDttbLocations

		' Row order comes only from strOrderBy. The connection is used as in GetDataTable, opened
		' by Fill only when it is closed and never disposed here.
		Try
			' define the sql command text
			Const strCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"
			' The sort text is checked before the command is built, so a rejected expression never
			' reaches scConnection.
			Dim strSqlCmd As String = strCmd & " ORDER BY " & CheckOrderBy(strOrderBy)

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					GetDataTableSort = New clsDbtbLocations.clsDttbLocations
					' fill the datatable
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing the requested fields and records
	''' in the tbLocations table.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned table.</para>
	''' <para>Using parameterized SQL commands is easier and safer than concatenating strings to form 
	''' commands. The passed params array must have the actual column name and value. The column name is 
	''' derived by removing the leading "@" symbol from the ParameterName. Be sure the value's data type
	''' is in sync with the column's data type. such as Int32, String, DateTime. Checking the parameter's 
	''' value type may be checked and corrected as in: aspParams(0).Value = CType(aspParams(0).Value, String)
	''' </para>
	''' </remarks>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbLocations.clsDttbLocations

		' Trim removes every leading and trailing "@", so "@Suburb" and "@@Suburb@" both map to
		' [Suburb]. The placeholder in the clause keeps the full ParameterName, so it still
		' matches the parameter added to the command.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' Validation stops at the first bad name, before the command exists, so
					' scConnection is not touched when this throws.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' add to array
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' add any parameters used for searches
				scCommand.Parameters.AddRange(aspParams)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					GetDataTable = New clsDbtbLocations.clsDttbLocations
					' fill the datatable
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing the requested fields and records
	''' in the tbLocations table.
	''' </summary>
	''' <param name="strOrderBy">String used to order the data</param>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned table.</para>
	''' <para>Using parameterized SQL commands is easier and safer than concatenating strings to form 
	''' commands. The passed params array must have the actual column name and value. The column name is 
	''' derived by removing the leading "@" symbol from the ParameterName. Be sure the value's data type
	''' is in sync with the column's data type. such as Int32, String, DateTime. Checking the parameter's 
	''' value type may be checked and corrected as in: aspParams(0).Value = CType(aspParams(0).Value, String)
	''' </para>
	''' </remarks>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbLocations.clsDttbLocations

		' The WHERE clause must be appended before ORDER BY, because SQL requires that order. The
		' sort text is checked only after the parameters have been validated, so a bad parameter
		' name is reported first.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' Validation stops at the first bad name, so none of the parameters are
					' attached to a command when this throws.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' add to array
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			' concatenate order by
			strSqlCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' add any parameters used for searches
				scCommand.Parameters.AddRange(aspParams)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					GetDataTableSort = New clsDbtbLocations.clsDttbLocations
					' fill the datatable
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Retrieves a disconnected in-memory cache containing the requested fields and records
	''' in the tbLocations table that satisfy the selection criteria. The search argument includes
	''' the LIKE operater.
	''' </summary>
	''' <param name="scConnection">A SqlConnection</param>
	''' <param name="aspParams">clsDbtbLocations.clsDrtbLocations SqlParameter array</param>
	''' <remarks>
	''' <para>The ordinal position of the columns in the select statement determines the column position 
	''' in the returned table.</para>
	''' </remarks>
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbLocations.clsDttbLocations

		' String values use LIKE and others use equality. With no parameters every row is
		' returned. The parameter objects join this command's collection, so they should not be
		' reused on a later call.
		Try
			' declare local objects
			Dim aryWhere As New List(Of String)

			' define the sql command text
			Dim strSqlCmd As String = "SELECT " & _
									"[LocationID]" & _
									", [LocationName]" & _
									", [StreetAddress2]" & _
									", [Suburb]" & _
									", [State]" & _
									", [PostCode]" & _
									", [Latitude]" & _
									", [Longitude]" & _
									", [IsActive] " & _
									"FROM [tbLocations]"

			' build the WHERE clause
			For Each spParam As SqlClient.SqlParameter In aspParams
				' validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' Validation stops at the first bad name, before the command exists, so
					' scConnection is not touched when this throws.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' add to array
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' concatenate any where clause
			If aryWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' wrap the command in a using statement to ensure it is disposed
			Using scCommand As New SqlClient.SqlCommand(strSqlCmd, scConnection)
				' add any parameters used for searches
				scCommand.Parameters.AddRange(aspParams)
				' wrap the adapter in a using statement to ensure it is disposed
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' create the typed datatable
					GetDataTableLike = New clsDbtbLocations.clsDttbLocations
					' fill the datatable
					sdaAdapter.Fill(GetDataTableLike)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This must precede the general Catch so a thread abort is rethrown unwrapped.
			Throw
		Catch exError As Exception
			' wrap the error information
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region "Methods - Helpers"

	''' <summary>
	''' Ensures an order by clause holds only column names, brackets, commas and sort directions.
	''' </summary>
	''' <param name="strOrderBy">String used to order the data</param>
	''' <returns>The unchanged order by clause.</returns>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' The pattern admits only word characters, whitespace, square brackets, commas and dots.
		' "[Suburb] DESC, LocationName" passes, while "Suburb;" or "ISNULL(Suburb, '')" is
		' rejected because semicolons, parentheses and quotes are outside the set. The pattern
		' ends in *, so an empty string matches, and Nothing skips the test altogether.
		If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			' Every caller invokes this inside its own Try, so callers receive this wrapped in an
			' ApplicationException with this exception as InnerException.
			Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
		End If
		' The text is not trimmed or rewritten. Whatever passed the pattern is appended verbatim
		' after " ORDER BY ", so any column named here must be one the SELECT list can be sorted
		' by.
		Return strOrderBy
	End Function

#End Region

End Class
