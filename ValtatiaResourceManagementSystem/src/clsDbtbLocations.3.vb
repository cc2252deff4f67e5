' Reads rows of the tbLocations table into either a typed table
' (clsDbtbLocations.clsDttbLocations) or a typed dataset (clsDstbLocations) through ADO.NET. Every
' retrieval method selects the same nine columns, may add a WHERE clause built from SqlParameter
' names, and may add an ORDER BY produced by BuildOrderByClause. Each one then opens a connection
' from g_strConnectionString, runs the command through a SqlDataAdapter and returns the filled
' object. Parameter names double as column names, so "@Suburb" yields "[Suburb] = @Suburb", and
' the Like variants use LIKE instead when the value is a String. Any failure other than a thread
' abort is rethrown as an ApplicationException that keeps the original as InnerException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbtbLocations
#Region "Table Access Methods"
	''' <summary>
	''' Turns a comma-separated sort expression into a checked ORDER BY list. For example, "suburb
	''' desc, [State]" splits into "suburb desc" and " [State]". The first becomes "[Suburb] DESC"
	''' and the second loses its brackets and becomes "[State]", giving "[Suburb] DESC, [State]".
	''' </summary>
	Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
		' Allowed sort columns. A term is written into the SQL using the spelling from this array,
		' never the caller's text, so only these names and an uppercased ASC or DESC can appear in
		' the clause.
		Dim astrColumns() As String = {"LocationID", "LocationName", "StreetAddress2", "Suburb", "State", _
				"PostCode", "Latitude", "Longitude", "IsActive"}
		Dim aslstTerms As New List(Of String)
		' An empty string still yields one empty term, and a trailing comma such as "Suburb,"
		' yields an empty last term. Either way the term has no parts and is rejected below. A
		' null strOrderBy fails here with a NullReferenceException.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on spaces and tabs with RemoveEmptyEntries accepts "Suburb   DESC", while
			' three words such as "Suburb DESC x" exceed two parts and throw.
			Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New ApplicationException("Invalid sort expression: " + strOrderBy)
			End If
			Dim strColumn As String = astrParts(0)
			' The length check leaves "[]" untouched, so it then fails the column match instead of
			' becoming an empty name.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' Comparison ignores case, and Array.Find returns Nothing when no column matches.
			Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ApplicationException("Invalid sort expression: " + strOrderBy)
			End If
			Dim strTermSQL As String = "[" + strMatch + "]"
			If astrParts.Length = 2 Then
				' Only ASC or DESC, in any case, is accepted as the second word; it is emitted
				' uppercased.
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
						String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strTermSQL += " " + astrParts(1).ToUpperInvariant()
				Else
					Throw New ApplicationException("Invalid sort expression: " + strOrderBy)
				End If
			End If
			aslstTerms.Add(strTermSQL)
		Next
		' With no terms rejected, every input term appears once, in the caller's order.
		Return Join(aslstTerms.ToArray(), ", ")
	End Function

	''' <exclude />	
	Friend Shared Overloads Function GetDataTableSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbLocations.clsDttbLocations
		Try
			' The sort is checked inside the Try, so an invalid expression reaches the caller
			' wrapped, with a message starting "clsDbtbLocations.GetDataTable".
			strOrderBy = BuildOrderByClause(strOrderBy)
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			' Each parameter becomes one equality test on the column that shares its name:
			' "@State" gives "[State] = @State". Trim removes '@' from both ends of the name.
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' With no parameters there is no WHERE, so every row is returned in the requested
			' order.
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
			strSQL += " ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					' The caller's parameter objects are attached directly, so their names must
					' match the placeholders built above.
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim odtData As New clsDbtbLocations.clsDttbLocations()
						' The connection is already open, so Fill uses it as is; the Using blocks
						' dispose the adapter, command and connection as the Return leaves them.
						spdaDBCommand.Fill(odtData)

						Return odtData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			' Other errors, including sort and parameter-name errors raised above, are wrapped
			' with the table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataTableLike( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbLocations.clsDttbLocations
		Try
			' Same filter building as GetDataTableSort, but with no ORDER BY, so row order is
			' whatever the server returns.
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' String values are matched with LIKE, so the caller puts wildcards in the value:
				' "@Suburb" = "North%" matches every suburb starting with North. Guid, Boolean or
				' numeric values use equality.
				If TypeOf spParam.Value Is String Then
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim odtData As New clsDbtbLocations.clsDttbLocations()
						spdaDBCommand.Fill(odtData)

						Return odtData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataTableLikeSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbtbLocations.clsDttbLocations
		Try
			' Combines both behaviours: the sort is checked first, then LIKE or equality filters
			' are built per parameter, and ORDER BY is appended last.
			strOrderBy = BuildOrderByClause(strOrderBy)
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' The choice depends on the value's runtime type, not on the parameter's
				' SqlDbType.
				If TypeOf spParam.Value Is String Then
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			strSQL += " ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim odtData As New clsDbtbLocations.clsDttbLocations()
						spdaDBCommand.Fill(odtData)

						Return odtData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataTable( _
			ByVal guidLocationID As Guid) As clsDbtbLocations.clsDttbLocations
		Try
			' Filters on the key only; when no row has this LocationID, the returned table is
			' empty rather than Nothing.
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] WHERE [LocationID] = @LocationID"
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					' AddWithValue infers the SQL type from the Guid argument, matching it against
					' the uniqueidentifier column value.
					spcmdToExecute.Parameters.AddWithValue("@LocationID", guidLocationID)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim odtData As New clsDbtbLocations.clsDttbLocations()
						spdaDBCommand.Fill(odtData)

						Return odtData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataTableSort( _
			ByVal strOrderBy As String, _
			ByVal guidLocationID As Guid) As clsDbtbLocations.clsDttbLocations
		Try
			' The sort is validated before the SQL is built, since the checked clause is
			' concatenated straight into the statement.
			strOrderBy = BuildOrderByClause(strOrderBy)
			' The trailing space after "@LocationID" separates the WHERE clause from "ORDER BY".
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] WHERE [LocationID] = @LocationID " + _
					"ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddWithValue("@LocationID", guidLocationID)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim odtData As New clsDbtbLocations.clsDttbLocations()
						spdaDBCommand.Fill(odtData)

						Return odtData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataTable: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
		
#End Region
#Region "DataSet Access Methods"
	''' <exclude />	
	Friend Shared Overloads Function GetDataSet() As clsDstbLocations
		Try
			' No filter: every row of tbLocations is loaded into the dataset.
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						' Naming the source table "tbLocations" makes Fill put the rows into the
						' dataset's table of that name, creating one if the dataset has none.
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			' Dataset methods use the "GetDataSet" prefix in their error messages, so the message
			' shows which group failed.
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSetSort( _
			ByVal strOrderBy As String) As clsDstbLocations
		Try
			' The sort expression is validated and normalised before being appended to the
			' unfiltered SELECT.
			strOrderBy = BuildOrderByClause(strOrderBy)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSet( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbLocations
		Try
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			' Builds one "[Column] = @Column" test per parameter, joined with AND; a parameter
			' name without '@' throws before any connection is opened.
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbLocations
		Try
			' Sort checking happens first, so a bad sort expression fails even when the filter
			' parameters are valid.
			strOrderBy = BuildOrderByClause(strOrderBy)
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			' Appended after the optional WHERE so the statement stays well formed whether or not
			' filters exist.
			strSQL += " ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSetLike( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbLocations
		Try
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' As in GetDataTableLike, String values get LIKE and every other value type gets
				' equality.
				If TypeOf spParam.Value Is String Then
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSetLikeSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDstbLocations
		Try
			' Dataset form of GetDataTableLikeSort: checked sort, LIKE or equality filters, then
			' ORDER BY.
			strOrderBy = BuildOrderByClause(strOrderBy)
			Dim aslstWHERE As New List(Of String)
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations]"
			For	Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' A String value without wildcards still goes through LIKE, which then behaves
				' like an equality match apart from any wildcard characters inside the value.
				If TypeOf spParam.Value Is String Then
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslstWHERE.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslstWHERE.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWHERE.ToArray(), " AND ")
			End If
			strSQL += " ORDER BY " + strOrderBy
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					spcmdToExecute.Parameters.AddRange(aspParams)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
		
	''' <exclude />	
	Friend Shared Overloads Function GetDataSet( _
			ByVal guidLocationID As Guid) As clsDstbLocations
		Try
			' Key lookup into the dataset; no matching row leaves the dataset's tbLocations table
			' empty.
			Dim strSQL As String = "SELECT [LocationID], [LocationName], [StreetAddress2], [Suburb], [State], " + _
					"[PostCode], [Latitude], [Longitude], [IsActive] FROM [tbLocations] WHERE [LocationID] = @LocationID"
			Using spcnDB As New SqlConnection(g_strConnectionString)
				spcnDB.Open()
				Using spcmdToExecute As New SqlCommand(strSQL, spcnDB)
					' The placeholder name must match "@LocationID" in the SQL text above exactly.
					spcmdToExecute.Parameters.AddWithValue("@LocationID", guidLocationID)

					Using spdaDBCommand As New SqlDataAdapter(spcmdToExecute)
						Dim oDstData As New clsDstbLocations()
						spdaDBCommand.Fill(oDstData, "tbLocations")
						
						Return oDstData
					End Using
				End Using
				spcnDB.Close()
			End Using 'using(SqlConenction...
				
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbtbLocations.GetDataSet: Error retrieving data from table ""tbLocations"": " + exp.Message, exp)
		End Try
	End Function
#End Region
End Class
