Partial Friend NotInheritable Class clsDbtbJobs

#Region "SELECT"

#Region "GetDataRow"

  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDrtbJobs

    ' Stays Nothing unless Fill returns at least one row. That is how the caller tells "not
    ' found" apart from an error, since errors throw.
    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        ' Every parameter must be named "@Column". The check runs before any SQL is sent, so a
        ' bad name never reaches the server.
        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        ' The parameter name doubles as the column name, so "@JobCode" becomes "[JobCode] =
        ' @JobCode". Trim strips '@' from both ends. A name that is not a column of tbJobs fails
        ' on the server and comes back wrapped in the ApplicationException below.
        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      ' Filters combine with AND only. An empty ParamArray adds no WHERE, so every row is read
      ' and the first one returned.
      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' When a transaction is passed, the connection must be open and the transaction must
      ' belong to it. If the connection has a pending transaction and stTransaction is Nothing,
      ' SqlClient refuses to run the command.
      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        ' A SqlParameter can sit in only one command's collection at a time, so callers should
        ' pass new parameter objects on each call.
        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          ' The returned row keeps its reference to this table after the Using block ends, so
          ' the caller can still read its columns.
          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            ' Only the first matching row is returned, and Nothing when none match. With no
            ' ORDER BY, which row comes first when several match is up to the server.
            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      ' A thread abort is rethrown unchanged, so it is not wrapped in the ApplicationException
      ' below and keeps its type for callers that test for it.
      Throw

    Catch exError As Exception

      ' The original exception is kept as InnerException. Its message is appended so the table
      ' name and the server's text show together.
      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

  ''' <summary>
  ''' Same as GetDataRow, except that string parameters filter by pattern.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDrtbJobs

    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        ' The operator depends on the value type. A String value uses LIKE, and the caller
        ' supplies any wildcards: "J1%" matches "J100" and "J150". Any other value, DBNull
        ' included, uses "=". Under default ANSI_NULLS, "=" never matches NULL columns.
        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

  ''' <summary>
  ''' Looks up a single job by its key. AddWithValue with a Guid sends the value as
  ''' uniqueidentifier.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDrtbJobs

    Dim drtbJobs As clsDbtbJobs.clsDrtbJobs = Nothing

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dttJob As New clsDbtbJobs.clsDttbJobs

            dapAdapter.Fill(dttJob)

            If dttJob.Rows.Count > 0 Then drtbJobs = dttJob.Rows(0)

          End Using

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataRow: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return drtbJobs

  End Function

#End Region

#Region "GetDataTable"

  ''' <summary>
  ''' ORDER BY text is pasted into the SQL as is, so this rejects statement separators, quotes and
  ''' comment markers. Nothing passes unchecked.
  ''' </summary>
  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

    If strOrderBy Is Nothing Then Return

    If strOrderBy.Contains(";") OrElse strOrderBy.Contains("'") OrElse _
     strOrderBy.Contains("--") OrElse strOrderBy.Contains("/*") Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If

  End Sub

  ''' <summary>
  ''' Returns every row in tbJobs, in whatever order the server produces. It returns an empty
  ''' table, not Nothing, when there are no rows.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobs.clsDttbJobs

    ' Left unassigned until Fill is reached. If anything throws first, the Catch rethrows, so an
    ' unassigned table is never returned.
    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns every row in tbJobs, sorted by the caller's ORDER BY text, e.g. "[JobCode] DESC".
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      ' This runs inside the Try, so its ApplicationException is caught and wrapped again with
      ' the "Error retrieving data" prefix.
      CheckOrderBy(strOrderBy)

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Same filtering as the parameter version of GetDataRow, but returns all matches. With no
  ''' parameters it returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Exact-match filter plus a sort. The clause is validated before the SQL is built.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' ORDER BY must follow WHERE in T-SQL, so this is appended after the filter text.
      strCmd &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns all rows where string parameters match by LIKE and other parameters match by
  ''' equality.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' The LIKE/equality filter of GetDataTableLike, followed by the caller's ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ParamArray aspParams() As SqlClient.SqlParameter) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strWhere As New Collections.Generic.List(Of String)
      Dim pParameter As SqlClient.SqlParameter

      Dim strCmd As String = _
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      For Each pParameter In aspParams

        If Not pParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
          "Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)

        If TypeOf pParameter.Value Is String Then
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & pParameter.ParameterName)
        Else
          strWhere.Add("[" & pParameter.ParameterName.Trim("@"c) & "]" & " = " & pParameter.ParameterName)
        End If

      Next

      If strWhere.Count > 0 Then strCmd &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strCmd &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, _
       stTransaction)

        scCommand.Parameters.AddRange(aspParams)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Returns a table holding the job with this JobID, or no rows if there is none.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

  ''' <summary>
  ''' Key lookup with an ORDER BY appended after the JobID filter.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal guidJobID As System.Guid) As clsDbtbJobs.clsDttbJobs

    Dim dttJob As clsDbtbJobs.clsDttbJobs

    Try

      CheckOrderBy(strOrderBy)

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs] WHERE [JobID] = @JobID ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        scCommand.Parameters.AddWithValue("@JobID", guidJobID)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dttJob = New clsDbtbJobs.clsDttbJobs
          dapAdapter.Fill(dttJob)

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataTable: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try
    Return dttJob

  End Function

#End Region

#Region "GetDataSet"

  ''' <summary>
  ''' Fills the typed dataset with every row of tbJobs.
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbJobs

    Dim dstJobs As clsDstbJobs

    Try

      Dim strCmd As String =
      "SELECT [JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate] FROM [tbJobs]"

      Using scCommand As New SqlClient.SqlCommand(strCmd, _
       scConnection, stTransaction)

        Using dapAdapter As New SqlClient.SqlDataAdapter(scCommand)

          dstJobs = New clsDstbJobs
          ' Rows go into the dataset table named "tbJobs". If the dataset has no table by that
          ' name, Fill adds one.
          dapAdapter.Fill(dstJobs, "tbJobs")

        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException( _
        "clsDbtbJobs.GetDataSet: Error retrieving data from table ""tbJobs"": " _
         & exError.Message, exError)

    End Try

    Return dstJobs

  End Function

#End Region

#End Region

End Class
