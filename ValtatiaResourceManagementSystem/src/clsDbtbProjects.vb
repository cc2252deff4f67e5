Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading

Imports Valtatia.ResourceManagementSystem.clsDbtbProjects.clsDrtbProjects
Imports Valtatia.ResourceManagementSystem.clsDbtbProjects.clsDttbProjects

Partial Friend NotInheritable Class clsDbtbProjects

	#Region " Insert data to table [tbProjects] "

		''' <summary>
		''' Insert a row on table [tbProjects].
		''' </summary>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Function Insert(ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?) As System.Guid

			Dim guidProjectID As System.Guid

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The ID is created on the client so it can be returned. It reaches the caller
				' only when the insert succeeds, because any failure throws.
				guidProjectID = Guid.NewGuid()

				Using scConn As New SqlConnection(g_strConnectionString)
					scConn.Open()

					Using scCmd As New SqlCommand(strSQL, scConn)
						scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
						scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

						' SqlClient treats a parameter whose Value is Nothing as not supplied, and
						' the statement fails. NULL has to be sent as DBNull.Value. ProjectKey has
						' no such branch, so it must never be Nothing.
						If (strProjectName Is Nothing) Then
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
						End If

						' SqlDbType.DateTime accepts only 1753-01-01 through 9999-12-31 and rounds
						' to about 3 ms. DateTime.MinValue (year 1) is rejected rather than
						' stored.
						If (Not dtProjectStartTime.HasValue) Then
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
						End If

						scCmd.ExecuteNonQuery()
					End Using

					scConn.Close()
				End Using

			Catch ex As ThreadAbortException
				' ThreadAbortException is caught first so it is not wrapped below, and the runtime
				' raises it again anyway. This clause must stay ahead of the general Exception
				' clause.
				Throw
			Catch ex As Exception
				' The original exception is kept as InnerException, and its message is also copied
				' into the new text.
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try

			Return guidProjectID
		End Function


		''' <summary>
		''' Insert a row on table [tbProjects].
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Insert(ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The caller chooses the ID in this overload. Nothing here checks whether that ID
				' is already used.
				Using scConn As New SqlConnection(g_strConnectionString)
					scConn.Open()

					Using scCmd As New SqlCommand(strSQL, scConn)
						scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
						scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

						If (strProjectName Is Nothing) Then
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
						End If

						If (Not dtProjectStartTime.HasValue) Then
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
						End If

						scCmd.ExecuteNonQuery()
					End Using

					scConn.Close()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Insert a row on table [tbProjects].
		''' This overloaded method accept an existing connection.
		''' </summary>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?) As System.Guid

			Dim guidProjectID As System.Guid

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The caller's connection must already be open. It is left open, because the
				' caller owns it.
				guidProjectID = Guid.NewGuid()

				' SqlClient refuses a command without a transaction when the connection has a
				' pending local transaction. Use the transaction overload in that case.
				Using scCmd As New SqlCommand(strSQL, scConnection)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try

			Return guidProjectID
		End Function


		''' <summary>
		''' Insert a row on table [tbProjects].
		''' This overloaded method accept an existing connection.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The caller's connection must be open and is not closed here. A pending
				' transaction on it requires the transaction overload.
				Using scCmd As New SqlCommand(strSQL, scConnection)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Insert a row on table [tbProjects].
		''' This overloaded method accept an existing connection and transaction.
		''' </summary>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?) As System.Guid

			Dim guidProjectID As System.Guid

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The ID is returned only if the insert succeeds.
				guidProjectID = Guid.NewGuid()

				' The transaction is neither committed nor rolled back here. After a failure the
				' caller decides what to do with it.
				Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try

			Return guidProjectID
		End Function


		''' <summary>
		''' Insert a row on table [tbProjects].
		''' This overloaded method accept an existing connection and transaction.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				Dim strSQL As String = "INSERT INTO [tbProjects] ([ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime]) VALUES (@ProjectID, @ProjectKey, @ProjectName, @ProjectStartTime)"

				' The stTransaction must belong to scConnection. Commit or rollback is left to the
				' caller.
				Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Insert: Error inserting record to table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


	#End Region

	#Region " Update data on table [tbProjects] "

		''' <summary>
		''' Update a row on table [tbProjects].
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Update(ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				' All three columns are overwritten. Nothing for name or start time writes NULL
				' instead of keeping the stored value. Use the ParamArray overload to change only
				' chosen columns.
				Dim strSQL As String = "UPDATE [tbProjects] SET [ProjectKey] = @ProjectKey, [ProjectName] = @ProjectName, [ProjectStartTime] = @ProjectStartTime WHERE [ProjectID] = @ProjectID"

				Using scConn As New SqlConnection(g_strConnectionString)
					scConn.Open()

					Using scCmd As New SqlCommand(strSQL, scConn)
						scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
						scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

						If (strProjectName Is Nothing) Then
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
						End If

						If (Not dtProjectStartTime.HasValue) Then
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
						Else
							scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
						End If

						' A ProjectID that matches no row changes nothing. The affected-row count
						' is discarded, so the call still returns without error.
						scCmd.ExecuteNonQuery()
					End Using

					scConn.Close()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Update a row on table [tbProjects].
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="aspParams">Required. Parameters for Update.</param>
		Friend Overloads Shared Sub Update(ByVal guidProjectID As System.Guid, ParamArray aspParams As SqlParameter())

			Try
				Dim lstFields As New List(Of String)

				For Each spParam As SqlParameter In aspParams
					' This check runs inside the Try, so the caller receives it wrapped in a
					' second ApplicationException.
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If

					' Each parameter name is also the column name: "@ProjectName" becomes
					' "[ProjectName] = @ProjectName". Names must therefore match tbProjects
					' columns exactly, and "@ProjectID" must not be passed because the key
					' parameter is added under that name below.
					lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				Next

				' With no parameters the SET list is empty and the statement cannot be parsed. The
				' caller gets that error wrapped in an ApplicationException.
				Dim strSQL As String = "UPDATE [tbProjects] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [ProjectID] = @ProjectID"

				Using scConn As New SqlConnection(g_strConnectionString)
					scConn.Open()

					Using scCmd As New SqlCommand(strSQL, scConn)
						scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
						' The caller's SqlParameter objects join this command's collection, and
						' ADO.NET lets a parameter belong to only one collection. Build fresh
						' parameters for each call. Values are not converted here, so NULL must be
						' given as DBNull.Value.
						scCmd.Parameters.AddRange(aspParams)
						scCmd.ExecuteNonQuery()
					End Using

					scConn.Close()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Update a row on table [tbProjects].
		''' This overloaded method accept an existing connection.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				' This overwrites all three columns, as in the overload with its own connection.
				' Nothing writes NULL.
				Dim strSQL As String = "UPDATE [tbProjects] SET [ProjectKey] = @ProjectKey, [ProjectName] = @ProjectName, [ProjectStartTime] = @ProjectStartTime WHERE [ProjectID] = @ProjectID"

				' The connection must be open. A pending transaction on it requires the
				' transaction overload.
				Using scCmd As New SqlCommand(strSQL, scConnection)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Update rows on table [tbProjects].
		''' This overloaded method accept an existing connection.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="aspParams">Required. Parameters for Update.</param>
		Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidProjectID As System.Guid, ParamArray aspParams As SqlParameter())

			Try
				Dim lstFields As New List(Of String)

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If

					' Same naming rule as the overload that opens its own connection: the name
					' after '@' is used as the column name.
					lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				Next

				' No parameters means an empty SET list and a failed statement.
				Dim strSQL As String = "UPDATE [tbProjects] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [ProjectID] = @ProjectID"

				' The connection must be open. A pending transaction on it requires the
				' transaction overload.
				Using scCmd As New SqlCommand(strSQL, scConnection)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					' Parameters join this command's collection and cannot be reused in another
					' call.
					scCmd.Parameters.AddRange(aspParams)
					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Update a row on table [tbProjects].
		''' This overloaded method accept an existing connection and transaction.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="strProjectKey">Required. Column [ProjectKey] is set to this parameter.</param>
		''' <param name="strProjectName">Optional. Column [ProjectName] is set to this parameter.</param>
		''' <param name="dtProjectStartTime">Optional. Column [ProjectStartTime] is set to this parameter.</param>
		Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProjectID As System.Guid, ByVal strProjectKey As String, ByVal strProjectName As String, ByVal dtProjectStartTime As DateTime?)

			Try
				' All three columns are overwritten. Nothing for name or start time writes NULL.
				Dim strSQL As String = "UPDATE [tbProjects] SET [ProjectKey] = @ProjectKey, [ProjectName] = @ProjectName, [ProjectStartTime] = @ProjectStartTime WHERE [ProjectID] = @ProjectID"

				' The transaction is left open. The caller commits or rolls back.
				Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					scCmd.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey

					If (strProjectName Is Nothing) Then
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectName", SqlDbType.NVarChar).Value = strProjectName
					End If

					If (Not dtProjectStartTime.HasValue) Then
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCmd.Parameters.Add("@ProjectStartTime", SqlDbType.DateTime).Value = dtProjectStartTime
					End If

					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


		''' <summary>
		''' Update rows on table [tbProjects].
		''' This overloaded method accept an existing connection and transaction.
		''' </summary>
		''' <param name="guidProjectID">Required. Column [ProjectID] is set to this parameter.</param>
		''' <param name="aspParams">Required. Parameters for Update.</param>
		Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProjectID As System.Guid, ParamArray aspParams As SqlParameter())

			Try
				Dim lstFields As New List(Of String)

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If

					' Same naming rule: the name after '@' is used as the column name, and
					' "@ProjectID" is reserved for the key.
					lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				Next

				' No parameters means an empty SET list and a failed statement.
				Dim strSQL As String = "UPDATE [tbProjects] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [ProjectID] = @ProjectID"

				' The transaction is left open. The caller commits or rolls back.
				Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
					scCmd.Parameters.Add("@ProjectID", SqlDbType.UniqueIdentifier).Value = guidProjectID
					' Parameters join this command's collection and cannot be reused in another
					' call.
					scCmd.Parameters.AddRange(aspParams)
					scCmd.ExecuteNonQuery()
				End Using

			Catch ex As ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbtbProjects.Update: Error updating record in table ""tbProjects"": " & ex.Message, ex)
			End Try
		End Sub


	#End Region

	#Region " Retrieve data from table [tbProjects] "

		''' <summary>
		''' Retrieve a single row of data from table [tbProjects].
		''' </summary>
		Friend Shared Function GetDataRow() As clsDrtbProjects

		Dim drRow As clsDrtbProjects = Nothing

		Try
			' There is no WHERE or ORDER BY. Every row is loaded and the first one is returned,
			' and SQL Server does not fix which row comes first.
			Dim strSQL As String = "SELECT [ProjectID], [ProjectKey], [ProjectName], [ProjectStartTime] FROM [tbProjects]"

			Using conConnection As New SqlConnection(g_strConnectionString)
				conConnection.Open()

				Using cmCommand As New SqlCommand(strSQL, conConnection)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtData As New clsDttbProjects()
							daAdapter.Fill(dtData)

							' An empty table gives Nothing.
							If (dtData.Rows.Count() > 0) Then
								' The cast holds only while clsDttbProjects creates
								' clsDrtbProjects rows. Otherwise it fails with
								' InvalidCastException, which is wrapped below.
								drRow = CType(dtData.Rows(0), clsDrtbProjects)
							End If
						End Using
					End Using
				End Using

				conConnection.Close()
			End Using

		Catch ex As ThreadAbortException
			' Rethrown unwrapped so a thread abort is not reported as a data error.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbtbProjects.GetDataRow: Error retrieving data from table ""tbProjects"": " & ex.Message, ex)
		End Try

		Return drRow
	End Function


	#End Region
End Class
