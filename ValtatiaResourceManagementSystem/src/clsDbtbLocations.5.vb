Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbLocations

#Region "Methods"

		''' <summary>
		''' Accepts a comma-separated list of column names, case-insensitive. Each name is bare word
		''' characters or in square brackets, may carry one dot qualifier, and may be followed by
		''' ASC or DESC. For example "[Suburb] DESC, LocationName" matches, while "Suburb DESC
		''' LIMIT" or text with a semicolon, quote or parenthesis does not.
		''' </summary>
		Private Shared ReadOnly rgxOrderBy As New Regex("^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)

		''' <summary>
		''' Returns the ORDER BY list if it only holds column names with optional ASC/DESC
		''' </summary>
		Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
			' Null or empty skips the pattern check and comes back unchanged.
			If String.IsNullOrEmpty(strOrderBy) OrElse rgxOrderBy.IsMatch(strOrderBy) Then
				Return strOrderBy
			End If
			' Callers build the ORDER BY text inside their own Try, so this exception reaches
			' their caller wrapped in a second ApplicationException. No query is run.
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End Function

		''' <summary>
		''' Returns a DataTable filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataTable</returns>
		Friend Overloads Shared Function GetDataTableLikeSort(strOrderBy as String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsDttbLocations

			' The '@' check and the ORDER BY check both run inside this Try, so every failure
			' surfaces as an ApplicationException with the original kept as InnerException. Fill
			' opens a closed connection and closes it again afterwards; an open connection is left
			' open.
			Try
				' Holds one condition per parameter, joined with AND below. Passing Nothing
				' instead of no arguments fails in the loop and is reported as a retrieval error.
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
								"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
								"[IsActive] " & _
								"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					' The parameter name doubles as the column name. It must start with '@' and,
					' once the '@' is removed, name a column of tbLocations. Only the value is
					' sent as a parameter; the name goes into the SQL text.
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					ElseIf TypeOf spParam.Value Is String Then
						' String values are compared with LIKE, so % and _ in the value act as
						' wildcards. For example @Suburb = "North%" gives "[Suburb] LIKE @Suburb"
						' and matches every suburb starting with North.
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

					Else
						' Any other value type, such as a Guid or Boolean, is compared with
						' equality.
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

					End If
				Next
				' With no parameters no WHERE is added, and every row is returned.
				If aslParams.Count > 0 Then
					' For example @Suburb and @IsActive give "WHERE [Suburb] LIKE @Suburb AND
					' [IsActive] = @IsActive".
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If

				' Add ORDER BY clause
				strSQLSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)


				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDttbLocations

						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData)
						'Return the data table to the calling code
						Return tblData
					End Using

				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				' Thread aborts are rethrown as they are, not reported as a data error.
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataTable filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataTable</returns>
		Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidLocationID As System.Guid) As clsDttbLocations

			' Filters on the identifier only. An unmatched identifier gives an empty table rather
			' than an error.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "WHERE [LocationID] = @LocationID"

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Add a new parameter object and assign the value collected from the user control
					cmdSelect.Parameters.AddWithValue("@LocationID", guidLocationID)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDttbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData)
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data" & _
											   " from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Returns a DataTable filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataTable</returns>
		Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidLocationID As System.Guid) As clsDttbLocations

			' SafeOrderBy runs while the SQL string is built, inside the Try, so a rejected ORDER
			' BY is wrapped like any other retrieval failure. The sort applies only to rows with
			' this identifier.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "WHERE [LocationID] = @LocationID" & _
											 " ORDER BY " & SafeOrderBy(strOrderBy)

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Add a new parameter object and assign the value collected from the user control
					cmdSelect.Parameters.AddWithValue("@LocationID", guidLocationID)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDttbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData)
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data" & _
											   " from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Returns a DataSet filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbLocations

			' Fill with the name "tbLocations" puts the rows into the data set's table of that
			' name. If the set had no such table, Fill would add one.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations]"

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving" & _
					" data from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDstbLocations

			' Returns every row of the table in the order given by strOrderBy.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "ORDER BY " & SafeOrderBy(strOrderBy)

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving" & _
					" data from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' Unlike the Like variants, every parameter here is compared with =, strings included,
			' so % and _ in a value are matched literally.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
								"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
								"[IsActive] " & _
								"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					Else
						' For example @PostCode gives "[PostCode] = @PostCode".
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSetSort(strOrderBy as String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' Uses the same equality filtering as GetDataSet with parameters, with the checked
			' ORDER BY placed after the WHERE clause.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
								"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
								"[IsActive] " & _
								"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					Else
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If

				' Add ORDER BY clause
				strSQLSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)


				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' Strings go through LIKE and other values through =, as in GetDataTableLikeSort. No
			' ORDER BY is added, so the server decides the row order.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
										"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
										"[IsActive] " & _
										"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					ElseIf TypeOf spParam.Value Is String Then
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

					Else
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If


				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy as String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' This is the data set form of GetDataTableLikeSort. Strings go through LIKE and other
			' values through =, and the checked ORDER BY comes last.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
										"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
										"[IsActive] " & _
										"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					ElseIf TypeOf spParam.Value Is String Then
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

					Else
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If

				' Add ORDER BY clause
				strSQLSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)


				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidLocationID As System.Guid) As clsDstbLocations

			' Runs the same query as GetDataTable with an identifier, with the rows filled into
			' the set's "tbLocations" table.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "WHERE [LocationID] = @LocationID"

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Add a new parameter object and assign the value collected from the user control
					cmdSelect.Parameters.AddWithValue("@LocationID", guidLocationID)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
											   " from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Returns a DataSet filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidLocationID As System.Guid) As clsDstbLocations

			' Only rows with this identifier are selected before the checked ORDER BY is applied.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "WHERE [LocationID] = @LocationID" & _
											 " ORDER BY " & SafeOrderBy(strOrderBy)

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Add a new parameter object and assign the value collected from the user control
					cmdSelect.Parameters.AddWithValue("@LocationID", guidLocationID)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data" & _
											   " from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Returns a DataSet filled with the records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidLocationID As System.Guid) As clsDstbLocations

			' Runs the same query as GetDataSet with an identifier. An unknown identifier returns
			' a set whose table is empty.
			Try
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
											 "[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], [IsActive] " & _
											 "FROM [tbLocations] " & _
											 "WHERE [LocationID] = @LocationID"

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)
					'Add a new parameter object and assign the value collected from the user control
					cmdSelect.Parameters.AddWithValue("@LocationID", guidLocationID)
					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data" & _
											   " from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Shared Function GetRecord(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' Every parameter is matched with =, and nothing limits the result to one row. A
			' filter that is not on a unique column can return several rows.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
								"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
								"[IsActive] " & _
								"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					Else
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If

				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function


		''' <summary>
		''' Returns a DataSet filled with records from the corresponding database table
		''' </summary>
		''' <returns>DataSet</returns>
		Friend Shared Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) _
			As clsDstbLocations

			' Strings are matched with LIKE, so a pattern such as "North%" can return many rows
			' despite the method name.
			Try
				Dim aslParams As New List(Of String)
				' Build SELECT command
				Dim strSQLSelect As String = "SELECT [LocationID], [LocationName], " & _
										"[StreetAddress2], [Suburb], [State], [PostCode], [Latitude], [Longitude], " & _
										"[IsActive] " & _
										"FROM [tbLocations]"

				' Build WHERE clause (if any)
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					ElseIf TypeOf spParam.Value Is String Then
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

					Else
						aslParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

					End If
				Next
				If aslParams.Count > 0 Then
					strSQLSelect &= " WHERE " & String.Join(" AND ", aslParams.ToArray())
				End If


				' Instantiate a new command for the database.
				Using cmdSelect As New SqlCommand(strSQLSelect, scConnection)

					' Required for Stored Procedure or Parameterised Query.
					cmdSelect.Parameters.AddRange(aspParams)

					'Create a SQL Data Adapter to pull data from the database
					Using sdaTable As New SqlDataAdapter(cmdSelect)
						'Create a new data table
						Dim tblData As New clsDstbLocations
						'Use the data adapter to fill the data table with data from the database
						sdaTable.Fill(tblData, "tbLocations")
						'Return the data table to the calling code
						Return tblData
					End Using
				End Using
			Catch thrdException As System.Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbtbLocations.GetRecord: Error retrieving data" & _
						" from table ""tbLocations"": " & excError.Message, excError)
			End Try

		End Function

#End Region

End Class
