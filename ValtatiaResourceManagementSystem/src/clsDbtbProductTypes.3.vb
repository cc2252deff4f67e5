Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbProductTypes

#Region "Selecting Data"

	''' <summary>
	''' Rebuild an ORDER BY list from the columns of tbProductTypes, each optionally followed by ASC or DESC
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		' Only these three column names can reach the ORDER BY text. A term naming any other
		' column throws.
		Dim astrColumns As String() = {"ProductTypeID", "ProductTypeName", "IsActive"}
		Dim alTerms As New List(Of String)
		' Nothing is treated as an empty string. An empty string splits into one blank term, and
		' so does the part after a trailing comma as in "IsActive,". A blank term has no words and
		' fails the check below, so every sort variant needs at least one column.
		For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
			' Spaces, tabs and line breaks all separate the column from its direction, and a run
			' of them counts as one. So "ProductTypeName  DESC" gives two words.
			Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' A term must be a column alone, or a column plus one direction word. Anything longer,
			' such as a COLLATE clause, is rejected.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strColumn As String = astrParts(0)
			' Drops any table or schema prefix and then the brackets. Both
			' "[dbo].[tbProductTypes].[IsActive]" and "t.IsActive" reduce to "IsActive".
			strColumn = strColumn.Substring(strColumn.LastIndexOf("."c) + 1).Trim("["c, "]"c)
			Dim strMatch As String = Nothing
			For Each strKnown As String In astrColumns
				' Matching ignores case. The listed names are distinct, so at most one of them can
				' match.
				If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strKnown
			Next
			If strMatch Is Nothing Then Throw New ApplicationException("Invalid ORDER BY column: " & strOrderBy)
			' The spelling comes from the list, never from the caller's text, so "productTypeName
			' desc" is written as "[ProductTypeName] DESC".
			Dim strTermOut As String = "[" & strMatch & "]"
			' With no direction word the term is written bare, and SQL Server then sorts that
			' column ascending.
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
					strTermOut &= " ASC"
				ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strTermOut &= " DESC"
				Else
					Throw New ApplicationException("Invalid ORDER BY direction: " & strOrderBy)
				End If
			End If
			' Terms keep the caller's order, which sets their sort precedence. A column named
			' twice is written twice.
			alTerms.Add(strTermOut)
		Next
		' Example: "dbo.isactive DESC, ProductTypeName" becomes "[IsActive] DESC,
		' [ProductTypeName]".
		Return Join(alTerms.ToArray, ", ")
	End Function

#Region "Get Multiple Records"

	''' <summary>
	''' Fill a typed DataSet ordered by a ORDER BY clause, matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="strOrderBy">Name of the column to order the query by - may include ASC or DESC after the column name</param>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDstbProductTypes
		' BuildOrderBy and the parameter-name check both run inside this Try. Their
		' ApplicationException comes out wrapped in a second one, with the original as
		' InnerException. Only a thread abort passes through unwrapped.
		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			' Each parameter name doubles as the column name, so "@IsActive" filters on
			' [IsActive]. A name without the leading "@" is rejected before any connection is
			' opened.
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
			Next
			' With no parameters the WHERE is left out, and the query returns every row of the
			' table.
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			' Add the ORDER BY parameter
			strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' The connection is opened and disposed within this call, so nothing stays open for
			' the caller.
			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					' The command text was built from this same array, so every placeholder has
					' its parameter. A SqlParameter can belong to only one command's collection,
					' so callers need new parameter objects on each call.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetDataSetSort = New clsDstbProductTypes
						' Rows go into the table named "tbProductTypes" in the new set. When
						' nothing matches, the set comes back with no rows rather than as Nothing.
						sdaSelect.Fill(GetDataSetSort, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetDataSet

	''' <summary>
	''' Fill a typed DataSet matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDstbProductTypes
		' This variant has no ORDER BY, so the row order is whatever SQL Server returns.
		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				' Only String values use LIKE, so callers put any wildcards such as "%" or "_" in
				' the value itself. Other values, such as a Guid or a Boolean, are matched
				' exactly.
				If TypeOf spThis.Value Is String Then
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
				Else
					' A DBNull value is not a String, so it is compared with "=". Under the
					' default ANSI_NULLS setting that comparison matches no row.
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
				End If
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetDataSetLike = New clsDstbProductTypes
						sdaSelect.Fill(GetDataSetLike, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetDataSet

	''' <summary>
	''' Fill a typed DataSet ordered by a ORDER BY clause, matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="strOrderBy">Name of the column to order the query by - may include ASC or DESC after the column name</param>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDstbProductTypes
		' The sort string is checked inside this Try, so a Nothing or empty value surfaces as a
		' wrapped ApplicationException.
		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				' Same rule as GetDataSetLike: String values use LIKE and take their wildcards
				' from the value, while all other values use "=".
				If TypeOf spThis.Value Is String Then
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
				Else
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
				End If
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			' Add the ORDER BY parameter
			strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					' These parameter objects now belong to this command, so a second call needs
					' new ones.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetDataSetLikeSort = New clsDstbProductTypes
						sdaSelect.Fill(GetDataSetLikeSort, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetDataSet

	''' <summary>
	''' Fill a typed DataSet
	''' </summary>
	''' <param name="guidProductTypeID">Key value</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataSet(ByVal guidProductTypeID As Guid) As clsDstbProductTypes
		Try

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					' AddWithValue infers uniqueidentifier from the Guid type.
					scmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetDataSet = New clsDstbProductTypes
						' A key with no match gives an empty table, not an exception.
						sdaSelect.Fill(GetDataSet, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetDataSet

	''' <summary>
	''' Fill a typed DataSet ordered by a ORDER BY clause
	''' </summary>
	''' <param name="strOrderBy">Name of the column to order the query by - may include ASC or DESC after the column name</param>
	''' <param name="guidProductTypeID">Key value</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidProductTypeID As Guid) As clsDstbProductTypes
		' The sort string is validated even for a key lookup, so Nothing or an empty string still
		' throws. The ORDER BY only changes the result if the key matches more than one row.
		Try

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID ORDER BY " & BuildOrderBy(strOrderBy)

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					scmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetDataSetSort = New clsDstbProductTypes
						sdaSelect.Fill(GetDataSetSort, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataSet: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetDataSet

#End Region

#Region "Get Single Record"

	''' <summary>
	''' Fill a typed DataSet
	''' </summary>
	''' <param name="guidProductTypeID">Key value</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetRecord(ByVal guidProductTypeID As Guid) As clsDstbProductTypes
		' This runs the same query as GetDataSet(Guid). Only the method name in the error message
		' differs.
		Try

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					scmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetRecord = New clsDstbProductTypes
						sdaSelect.Fill(GetRecord, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetRecord

	''' <summary>
	''' Fill a typed DataSet with a single record matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDstbProductTypes
		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			' Parameter names supply the column names, as in GetDataSetSort. With no parameters
			' every row is returned.
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetRecord = New clsDstbProductTypes
						' Every matching row is filled, because nothing in the query limits the
						' result to one record.
						sdaSelect.Fill(GetRecord, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetRecord

	''' <summary>
	''' Fill a typed DataSet with a single record matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a DataSet populated with the requested row and column values is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataSet is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDstbProductTypes
		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				' String values use LIKE, so one pattern can match several rows, and all of them
				' are filled.
				If TypeOf spThis.Value Is String Then
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
				Else
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
				End If
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			Using scnConnection As New SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSelect, scnConnection)
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaSelect As New SqlDataAdapter(scmdSelect)
						GetRecordLike = New clsDstbProductTypes
						sdaSelect.Fill(GetRecordLike, "tbProductTypes")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
	End Function	' GetRecord

#End Region

#Region "Populate a Single DataRow"

	''' <summary>
	''' Populate a single typed DataRow
	''' </summary>
	''' <param name="scConnection">SqlConnection - reuse an open connection</param>
	''' <returns>If successful, a populated DataRow is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>
	'''	A typed DataRow is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbtbProductTypes.clsDrtbProductTypes
		' This stays Nothing when the table has no rows, and the caller receives Nothing rather
		' than an exception.
		Dim drtbReturn As clsDrtbProductTypes = Nothing

		Try

			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

			' The caller owns this connection, and it is never closed or disposed here. If it is
			' closed, SqlDataAdapter.Fill opens it for the call and closes it again.
			Using scmdSelect As New SqlCommand(strSelect, scConnection)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dttbProductTypes As New clsDttbProductTypes
						sdaSelect.Fill(dttbProductTypes)
						If dttbProductTypes.Rows.Count > 0 Then
							' With no WHERE and no ORDER BY, SQL Server decides which row comes
							' first.
							drtbReturn = DirectCast(dttbProductTypes.Rows(0), clsDrtbProductTypes)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
		Return drtbReturn
	End Function	' GetDataRow

#End Region

#Region "Get Single Record"

	''' <summary>
	''' Populate a single DataRow matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="scConnection">SqlConnection - reuse an open connection</param>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a populated DataRow is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataRow is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDbtbProductTypes.clsDrtbProductTypes
		' Nothing is returned when no row matches the criteria.
		Dim drtbReturn As clsDrtbProductTypes = Nothing

		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				' Criteria are ANDed exact matches. With no parameters, the first row of the whole
				' table is returned.
				alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			Using scmdSelect As New SqlCommand(strSelect, scConnection)
				' These parameter objects now belong to this command, so a second call needs new
				' ones.
				scmdSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dttbProductTypes As New clsDttbProductTypes
						sdaSelect.Fill(dttbProductTypes)
						If dttbProductTypes.Rows.Count > 0 Then
							' Only the first of possibly several matches is returned. Without an
							' ORDER BY, which match that is is not fixed.
							drtbReturn = DirectCast(dttbProductTypes.Rows(0), clsDrtbProductTypes)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
		Return drtbReturn
	End Function	' GetDataRow

	''' <summary>
	''' Populate a single DataRow matching multiple criteria, ANDed together
	''' </summary>
	''' <param name="scConnection">SqlConnection - reuse an open connection</param>
	''' <param name="aspParams">Array of SqlParameters.  For every SqlParameter, ParameterName gets the name of the column, and Value gets the value to filter for</param>
	''' <returns>If successful, a populated DataRow is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>A SqlParameter is specified in the method signature, below, by using "ParamArray aspParams As SqlParameter()".  Callers
	''' can send a list of SqlParameters, or even a list comprised of a mixed set of SqlParameters and arrays of SqlParameters.
	'''
	'''	A typed DataRow is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDbtbProductTypes.clsDrtbProductTypes
		Dim drtbReturn As clsDrtbProductTypes = Nothing

		Try

			' Create a list of criteria
			Dim alParameterNames As New List(Of String)

			' Build a WHERE clause
			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"
			For Each spThis As SqlParameter In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				' Only String values use LIKE. Non-string values and DBNull use "=", and under
				' default ANSI_NULLS a DBNull compared that way matches no row.
				If TypeOf spThis.Value Is String Then
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
				Else
					alParameterNames.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
				End If
			Next
			If alParameterNames.Count > 0 Then
				strSelect &= " WHERE " & Join(alParameterNames.ToArray, " AND ")
			End If

			Using scmdSelect As New SqlCommand(strSelect, scConnection)
				scmdSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dttbProductTypes As New clsDttbProductTypes
						sdaSelect.Fill(dttbProductTypes)
						If dttbProductTypes.Rows.Count > 0 Then
							' A pattern can match many rows, but only the first one read is
							' returned.
							drtbReturn = DirectCast(dttbProductTypes.Rows(0), clsDrtbProductTypes)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
		Return drtbReturn
	End Function	' GetDataRow


	''' <summary>
	''' Populate a single DataRow
	''' </summary>
	''' <param name="scConnection">SqlConnection - reuse an open connection</param>
	''' <param name="guidProductTypeID">Key value</param>
	''' <returns>If successful, a populated DataRow is returned.  If unsuccessful, an ApplicationException is thrown</returns>
	''' <remarks>
	'''	A typed DataRow is returned by this function
	'''
	''' Note: the hyperlic 'Entyty Engine 'code generator sometimes gets the type wrong for primary key columns.  Make sure you check the signature on this
	''' function and verify that the SqlParameter values are the correct type and that the correct column is referenced in the SqlParameter.ParameterName
	'''
	''' </remarks>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidProductTypeID As Guid) As clsDbtbProductTypes.clsDrtbProductTypes
		' Nothing is returned when no row has this key.
		Dim drtbReturn As clsDrtbProductTypes = Nothing

		Try

			Dim strSelect As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes] WHERE [ProductTypeID] = @ProductTypeID"

			Using scmdSelect As New SqlCommand(strSelect, scConnection)
				' AddWithValue infers uniqueidentifier from the Guid type, and the connection
				' stays under the caller's control.
				scmdSelect.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dttbProductTypes As New clsDttbProductTypes
						sdaSelect.Fill(dttbProductTypes)
						If dttbProductTypes.Rows.Count > 0 Then
							drtbReturn = DirectCast(dttbProductTypes.Rows(0), clsDrtbProductTypes)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Ignore thread aborts
			Throw
		Catch ex As Exception
			' Error occured: Throw a new exception with some relevant information -- then re-throw the exception to the calling method
			Throw New ApplicationException("clsDbtbProductTypes.GetDataRow: Error retrieving data from table ""tbProductTypes"": " & ex.Message, ex)
		End Try
		Return drtbReturn
	End Function	' GetDataRow

#End Region

#End Region

End Class	' clsDbtbProductTypes
