Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbRigs

#Region " Methods "
#Region " Retrieval Methods "

#Region " GetDataSet "

	''' <summary>
	''' Opens and closes its own connection from g_strConnectionString. The dataset holds a table
	''' named "tbRigs", which is empty when no rig has this RigID.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal guidRigID As System.Guid) As clsDstbRigs

		' dstRigs is assigned only inside the Try. Every failure path throws, so the Return never
		' sees an unassigned value.
		Dim dstRigs As clsDstbRigs
		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs] WHERE [RigID] = @RigID"

			' Create a SqlConnection to the database.
			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				' Create SqlCommand to select data from tbRigs table.
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' RigID is sent as a parameter, so the Guid never becomes part of the SQL
					' text.
					scCommand.Parameters.AddWithValue("@RigID", guidRigID)

					' Create adapter and fill dataset
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dstRigs = New clsDstbRigs
						sdaAdapter.Fill(dstRigs, "tbRigs")
					End Using
				End Using

				scConnection.Close()

			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			' ThreadAbortException is caught first so that it is rethrown unwrapped. Every other
			' error, including a failure to connect, is wrapped with this method's name, and the
			' original is kept as InnerException.
			Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return dataset to calling routine
		Return dstRigs

	End Function

#End Region

#Region " GetDataSet (Sort specified) "

	''' <summary>
	''' Same query as GetDataSet, with the rows ordered by the validated sort expression. The sort
	''' is checked while the SQL is being built, before the connection is opened.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal guidRigID As System.Guid) As clsDstbRigs

		Dim dstRigs As clsDstbRigs
		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs] WHERE [RigID] = @RigID ORDER BY " & BuildOrderBy(strOrderBy)

			' Create a SqlConnection to the database.
			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				' Create SqlCommand to select data from tbRigs table.
				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.Parameters.AddWithValue("@RigID", guidRigID)

					' Create adapter and fill dataset
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dstRigs = New clsDstbRigs
						sdaAdapter.Fill(dstRigs, "tbRigs")
					End Using
				End Using

				scConnection.Close()

			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return dataset to calling routine
		Return dstRigs

	End Function

#End Region

#Region " GetRecord "

	''' <summary>
	''' Returns the same result as GetDataSet for the same RigID.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
			ByVal guidRigID As System.Guid) As clsDstbRigs

		Dim dstRigs As clsDstbRigs
		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs] WHERE [RigID] = @RigID"

			' Create a SqlConnection to the database.
			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				' Create SqlCommand to select data from tbRigs table.
				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.Parameters.AddWithValue("@RigID", guidRigID)

					' Create adapter and fill dataset
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dstRigs = New clsDstbRigs
						sdaAdapter.Fill(dstRigs, "tbRigs")
					End Using
				End Using

				scConnection.Close()

			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return dataset to calling routine
		Return dstRigs

	End Function

#End Region

#Region " GetRecord (Parameterized) "

	''' <summary>
	''' Exact-match filter on any tbRigs columns, named by the parameters. Opens its own connection.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

		Dim dstRigs As clsDstbRigs
		Try
			' Initialize a list of parameter strings to be put into the WHERE clause
			Dim alParamText As New List(Of String)

			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Add a where parameter for each one passed in.
			For Each spParam As SqlParameter In aspParams
				' The '@' check runs before any SQL is sent. A bad name stops the whole call and
				' is wrapped by the outer Catch.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The column name comes from the parameter name with the '@' trimmed, so
					' "@RigName" yields "[RigName] = @RigName". Parameter names must match tbRigs
					' columns. Trim also removes trailing '@' characters.
					alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' If there were any where parameters, build a WHERE clause and append it to the SQL string.
			If alParamText.Count > 0 Then strSQL &= " WHERE " & Join(alParamText.ToArray(), " AND ")

			' Create a SqlConnection to the database.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				' Create SqlCommand to select data from tbRigs table.
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Add the parameters
					scCommand.Parameters.AddRange(aspParams)

					' Create adapter and fill dataset
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dstRigs = New clsDstbRigs
						sdaAdapter.Fill(dstRigs, "tbRigs")
					End Using
				End Using

				scConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return dataset to calling routine
		Return dstRigs

	End Function

#End Region

#Region " GetRecordLike (Parameterized) "

	''' <summary>
	''' Like GetRecord, but string values are matched with LIKE.
	''' </summary>
	Friend Shared Function GetRecordLike( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

		Dim dstRigs As clsDstbRigs
		Try
			' Initialize a list of parameter strings to be put into the WHERE clause
			Dim alParamText As New List(Of String)

			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Add a where parameter for each one passed in.
			For Each spParam As SqlParameter In aspParams
				' Same rule as in GetRecord: every parameter name needs a leading '@'.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Only a String value gets LIKE, and the caller supplies any wildcards, as in
					' "Rig%". A value with no wildcard behaves like an exact match. Any other
					' value type, including DBNull, uses "=".
					If TypeOf spParam.Value Is String Then
						alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' If there were any where parameters, build a WHERE clause and append it to the SQL string.
			If alParamText.Count > 0 Then strSQL &= " WHERE " & Join(alParamText.ToArray(), " AND ")

			' Create a SqlConnection to the database.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				' Create SqlCommand to select data from tbRigs table.
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Add the parameters
					scCommand.Parameters.AddRange(aspParams)

					' Create adapter and fill dataset
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dstRigs = New clsDstbRigs
						sdaAdapter.Fill(dstRigs, "tbRigs")
					End Using
				End Using

				scConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return dataset to calling routine
		Return dstRigs

	End Function

#End Region

#Region " GetDataRow (Parameterized) "

	''' <summary>
	''' The caller owns scConnection, and it is neither opened nor closed here. SqlDataAdapter.Fill
	''' opens a closed connection and closes it again, so an open connection stays open.
	''' </summary>
	Friend Overloads Shared Function GetDataRow( _
			ByVal scConnection As SqlConnection) As clsDbtbRigs.clsDrtbRigs

		Dim drtbRigs As clsDbtbRigs.clsDrtbRigs = Nothing
		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dttbRigs As New clsDbtbRigs.clsDttbRigs

						sdaAdapter.Fill(dttbRigs)
						' Only the first row is returned, and with no ORDER BY, which row comes
						' first is not fixed. When no rows match, the result stays Nothing, so
						' callers must check for it.
						If dttbRigs.Rows.Count > 0 Then drtbRigs = CType(dttbRigs.Rows(0), clsDbtbRigs.clsDrtbRigs)

					End Using
				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return datarow to calling routine
		Return drtbRigs

	End Function

	''' <summary>
	''' Exact-match filter using the caller's connection. It follows the same parameter rules as
	''' GetRecord.
	''' </summary>
	Friend Overloads Shared Function GetDataRow( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbRigs.clsDrtbRigs

		Dim drtbRigs As clsDbtbRigs.clsDrtbRigs = Nothing
		Try
			' Initialize a list of parameter strings to be put into the WHERE clause
			Dim alParamText As New List(Of String)

			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Add a where parameter for each one passed in.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' If there were any where parameters, build a WHERE clause and append it to the SQL string.
			If alParamText.Count > 0 Then strSQL &= " WHERE " & Join(alParamText.ToArray(), " AND ")

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.Parameters.AddRange(aspParams)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dttbRigs As New clsDbtbRigs.clsDttbRigs

						sdaAdapter.Fill(dttbRigs)
						' As above, more than one match still yields only the first row, and no
						' match yields Nothing.
						If dttbRigs.Rows.Count > 0 Then drtbRigs = CType(dttbRigs.Rows(0), clsDbtbRigs.clsDrtbRigs)

					End Using
				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return datarow to calling routine
		Return drtbRigs

	End Function

#End Region

#Region " GetDataRowLike (Parameterized) "

	Friend Overloads Shared Function GetDataRowLike( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbRigs.clsDrtbRigs

		Dim drtbRigs As clsDbtbRigs.clsDrtbRigs = Nothing
		Try
			' Initialize a list of parameter strings to be put into the WHERE clause
			Dim alParamText As New List(Of String)

			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Add a where parameter for each one passed in.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					If TypeOf spParam.Value Is String Then
						alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' If there were any where parameters, build a WHERE clause and append it to the SQL string.
			If alParamText.Count > 0 Then strSQL &= " WHERE " & Join(alParamText.ToArray(), " AND ")

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.Parameters.AddRange(aspParams)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dttbRigs As New clsDbtbRigs.clsDttbRigs

						sdaAdapter.Fill(dttbRigs)
						' A LIKE pattern can match many rigs, and only the first is kept.
						If dttbRigs.Rows.Count > 0 Then drtbRigs = CType(dttbRigs.Rows(0), clsDbtbRigs.clsDrtbRigs)

					End Using
				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return datarow to calling routine
		Return drtbRigs

	End Function

#End Region

#Region " GetDataRow (PrimaryKey) "

	Friend Overloads Shared Function GetDataRow( _
			ByVal scConnection As SqlConnection, _
			ByVal guidRigID As System.Guid) As clsDbtbRigs.clsDrtbRigs

		Dim drtbRigs As clsDbtbRigs.clsDrtbRigs = Nothing
		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs] WHERE [RigID] = @RigID"

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.Parameters.AddWithValue("@RigID", guidRigID)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dttbRigs As New clsDbtbRigs.clsDttbRigs

						sdaAdapter.Fill(dttbRigs)
						' Nothing is returned when no rig has this RigID.
						If dttbRigs.Rows.Count > 0 Then drtbRigs = CType(dttbRigs.Rows(0), clsDbtbRigs.clsDrtbRigs)

					End Using
				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataRow: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

		' Return datarow to calling routine
		Return drtbRigs

	End Function

#End Region

#Region " GetDataTable "

	''' <summary>
	''' Returns every row of tbRigs. The table is created here and handed to the caller, who becomes
	''' responsible for it.
	''' </summary>
	Friend Overloads Shared Function GetDataTable( _
			ByVal scConnection As SqlConnection) As clsDbtbRigs.clsDttbRigs

		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dttbRigs As New clsDbtbRigs.clsDttbRigs

					' The Return inside the Using blocks still disposes the adapter and command
					' afterward, but the returned table is not disposed.
					sdaAdapter.Fill(dttbRigs)

					' Return datatable to calling routine
					Return dttbRigs

				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " GetDataTableSort (Sort specified) "

	''' <summary>
	''' The sort text is validated before any database work. An invalid sort throws an
	''' ArgumentException, and the Catch below wraps it as an ApplicationException.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection) As clsDbtbRigs.clsDttbRigs

		Try
			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs] ORDER BY " & BuildOrderBy(strOrderBy)

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dttbRigs As New clsDbtbRigs.clsDttbRigs

					sdaAdapter.Fill(dttbRigs)

					' Return datatable to calling routine
					Return dttbRigs

				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " BuildOrderBy "

	''' <summary>
	''' Turns a caller's sort text into an ORDER BY list built only from the column names below and
	''' ASC or DESC, so nothing else from strOrderBy reaches the SQL. For example, "rigname desc,
	''' [Yard]" becomes "[RigName] DESC, [Yard]".
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String

		Dim astrColumns() As String = {"RigID", "RigName", "ResourceID", "ResourceType", "ResourceSubType", _
			"Manufacturer", "RigModel", "Torque", "Yard", "LocationID", _
			"OperatingWeight", "YearManufacture", "DateInService", "DateOutService", "ResourceRate", _
			"FuelRate", "RigIndex", "StandardDepth", "MaxDepth", "IsActive", _
			"CreatedDate", "ModifiedDate"}
		' Validated terms are collected in the order they were given, and that order sets the sort
		' priority.
		Dim alTerms As New List(Of String)

		' Each comma-separated term is checked on its own. An empty string, a trailing comma or
		' ",," gives an empty term and throws, so callers must pass at least one column.
		For Each strTerm As String In strOrderBy.Split(","c)
			' A term holds a column name and an optional direction, split on any whitespace.
			' "RigName DESC" is valid, but three words such as "RigName DESC NULLS" are rejected.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

			' Surrounding brackets are stripped so that "[Torque]" and "Torque" both match.
			Dim strName As String = astrParts(0).Trim("["c, "]"c)
			' Matching ignores case, and the spelling from the list is the one written into the
			' SQL.
			Dim strColumn As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
			If strColumn Is Nothing Then Throw New ArgumentException("Invalid sort column: " & astrParts(0))

			Dim strTermSql As String = "[" & strColumn & "]"
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
						String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' The direction is written in upper case. Leaving it out keeps the server's
					' default ascending order.
					strTermSql &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
				End If
			End If
			alTerms.Add(strTermSql)
		Next

		' The terms are joined with ", ". Because the input must contain at least one term, this
		' never returns an empty ORDER BY.
		Return String.Join(", ", alTerms.ToArray())

	End Function

#End Region

#Region " GetDataTable (Parameterized) "

	''' <summary>
	''' Exact-match filter using the caller's connection, returning every matching row.
	''' </summary>
	Friend Overloads Shared Function GetDataTable( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbRigs.clsDttbRigs

		Try
			' Initialize a list of parameter strings to be put into the WHERE clause
			Dim alParamText As New List(Of String)

			' Build SQL SELECT statement
			Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType]" & _
				", [Manufacturer], [RigModel], [Torque], [Yard], [LocationID]" & _
				", [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate]" & _
				", [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive]" & _
				", [CreatedDate], [ModifiedDate] FROM [tbRigs]"

			' Add a where parameter for each one passed in.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					alParamText.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' If there were any where parameters, build a WHERE clause and append it to the SQL string.
			If alParamText.Count > 0 Then strSQL &= " WHERE " & Join(alParamText.ToArray(), " AND ")

			' Create SqlCommand to select data from tbRigs table.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.Parameters.AddRange(aspParams)

				' Create adapter and fill datatable
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dttbRigs As New clsDbtbRigs.clsDttbRigs

					sdaAdapter.Fill(dttbRigs)

					' Return datatable to calling routine
					Return dttbRigs

				End Using
			End Using

			' Handle any errors that may have occurred.
		Catch exThreadAbort As Threading.ThreadAbortException
			' Let ThreadAbort exceptions to bubble up; do nothing here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#End Region
#End Region

End Class
