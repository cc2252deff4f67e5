Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Sort Order Check"
  ''' <summary>
  ''' Whitelist for CheckOrderBy, mirroring the SELECT column list below. A column added to the
  ''' queries cannot be sorted on until it is added here as well.
  ''' </summary>
  Private Shared ReadOnly astrOrderByColumns() As String = { _
      "JobStageID", "JobID", "StageNo", "RigName", "Manpower", _
      "Probability", "StartDate", "FinishDate", "JobStatus", "BudgetSale", _
      "BudgetMargin", "BudgetPercent", "FCSale", "FCMargin", "FCPercent", _
      "IsActive", "CreatedBy", "ModifiedBy", "CreatedDate", "ModifiedDate"}

  ' Only known columns with an optional ASC or DESC may be used to sort
  Private Shared Function CheckOrderBy(strOrderBy As String) As String
    Dim strItem As String
    Dim astrWords() As String
    Dim strColumn As String
    Dim blnFound As Boolean

    ' Each comma-separated item is checked on its own. An empty argument or a trailing comma
    ' leaves an item with no words, which throws.
    For Each strItem In Split(strOrderBy, ",")
      ' Spaces and tabs both separate words and runs of them collapse, so "JobID<tab><tab>DESC"
      ' counts as two words.
      astrWords = strItem.Split(New Char() {" "c, ControlChars.Tab}, _
          StringSplitOptions.RemoveEmptyEntries)
      blnFound = False
      ' Only "Column" or "Column ASC|DESC" is accepted. No words, or a third word such as a
      ' COLLATE clause, leaves blnFound False and throws.
      If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
        strColumn = astrWords(0)
        ' Brackets are stripped only when both are present with something inside. "[]" or "[JobID"
        ' is compared as written and so fails.
        If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso _
            strColumn.EndsWith("]") Then
          strColumn = strColumn.Substring(1, strColumn.Length - 2)
        End If
        For Each strName As String In astrOrderByColumns
          ' Case is ignored, so "stageno" matches "StageNo". The loop does not stop at the first
          ' match, which does not change the result.
          If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
            blnFound = True
          End If
        Next
        ' A second word other than ASC or DESC rejects the item even when the column matched.
        If astrWords.Length = 2 AndAlso _
            Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
            String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
          blnFound = False
        End If
      End If
      If Not blnFound Then
        ' The message carries the whole sort string, not just the failing item.
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next

    ' The input is returned unchanged, not normalised. Text that passed goes verbatim into ORDER
    ' BY, so "[StageNo] desc, JobID" stays exactly as written.
    Return strOrderBy
  End Function
#End Region

#Region "GetDataTable Methods"
  ''' <summary>
  ''' Returns the rows whose JobStageID matches as a typed table. No match gives an empty table,
  ''' never Nothing. The caller owns scConnection: Fill opens it if closed and closes it again, and
  ''' leaves an already open connection open.
  ''' </summary>
  Friend Shared Function GetDataTable(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDttbJobStages
    Dim clsDttbJobStages As clsDttbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    ' Every failure inside Try ends in a Throw, so the Return at the end is reached only after
    ' Fill succeeded and the table variable is set.
    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDttbJobStages = New clsDttbJobStages()
          ' Fill adds rows to whatever the table already holds; here it is always new, so it holds
          ' only this query's rows.
          sdaAdapter.Fill(clsDttbJobStages)
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      ' Any other error is wrapped in ApplicationException, with the original kept as
      ' InnerException and its message appended.
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataTable: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDttbJobStages
  End Function

  ''' <summary>
  ''' Same query as GetDataTable with a checked ORDER BY appended; strOrderBy must pass
  ''' CheckOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDttbJobStages
    Dim clsDttbJobStages As clsDttbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    ' CheckOrderBy runs inside Try, so an invalid sort order reaches the caller as the wrapped
    ' "Error retrieving data" exception. The "Invalid sort order" exception is its InnerException.
    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDttbJobStages = New clsDttbJobStages()
          sdaAdapter.Fill(clsDttbJobStages)
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataTable: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDttbJobStages
  End Function
#End Region

#Region "GetDataSet Methods"
  ''' <summary>
  ''' No WHERE clause: every row of tbJobStages is returned.
  ''' </summary>
  Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          ' Rows go into the DataTable named "tbJobStages" in the dataset. If the dataset has no
          ' table of that name, Fill adds a new untyped one.
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Every row, sorted by a string that must pass CheckOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection) As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  Friend Shared Function GetDataSet(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        ' The name serves both as the column name and as the placeholder, so the leading '@' is
        ' required. Trim removes '@' from both ends of the name.
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      ' With no parameters there is no WHERE and every row is returned. Several parameters are
      ' combined with AND, so a row must satisfy all of them.
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        ' The caller's own SqlParameter objects are attached here. A SqlParameter can belong to
        ' only one command's collection at a time, so pass fresh objects on each call.
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Filtered like GetDataSet with parameters, then sorted by a string that must pass CheckOrderBy.
  ''' A bad sort string or parameter name is wrapped by the catch below.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If
      ' ORDER BY is appended after any WHERE clause, as SQL requires.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Like GetDataSet with parameters, except that values of type String are matched with LIKE and
  ''' all other values with "=".
  ''' </summary>
  Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            ' Wildcards come from the caller's value. @RigName = "Rig%" matches every name
            ' starting with "Rig". A value without % or _ matches only the exact text.
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            ' Guid, date, numeric and Boolean values, and a DBNull or Nothing value, are not
            ' String and so use "=".
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Pattern filter as in GetDataSetLike, then sorted by a string that must pass CheckOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If
      ' ORDER BY is appended after any WHERE clause, as SQL requires.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Same query as GetDataTable by JobStageID, but the rows are returned inside a typed dataset.
  ''' </summary>
  Friend Shared Function GetDataSet(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' The dataset form of GetDataTableSort. The sort string is checked inside Try, so a rejection
  ''' arrives wrapped.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, _
      scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID ORDER BY " & CheckOrderBy(strOrderBy)

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetDataSet: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function
#End Region

#Region "GetRecord Methods"
  ''' <summary>
  ''' Same query and result as GetDataSet by JobStageID. No match gives an empty table in the
  ''' dataset; only the error message differs.
  ''' </summary>
  Friend Shared Function GetRecord(scConnection As SqlConnection, _
      guidJobStageID As Guid) _
      As clsDstbJobStages
    Dim clsDstbJobStages As clsDstbJobStages
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Write the SQL Select statement
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages] WHERE [JobStageID] = @JobStageID"

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddWithValue("@JobStageID", guidJobStageID)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Single Record Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Nothing here limits the result to one record. Parameters that match several rows return all of
  ''' them, and no parameters return the whole table.
  ''' </summary>
  Friend Shared Function GetRecord(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          slParams.Add("[" & sspSqlParameter.ParameterName. _
              Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

  ''' <summary>
  ''' Pattern version of GetRecord: String values use LIKE with caller-supplied wildcards, and other
  ''' values use "=". Several rows may be returned.
  ''' </summary>
  Friend Shared Function GetRecordLike(scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) As clsDstbJobStages

    Dim clsDstbJobStages As clsDstbJobStages
    Dim slParams As List(Of String)
    Dim sspSqlParameter As SqlParameter
    Dim strSQL As String
    Dim cmdCommand As SqlCommand
    Dim sdaAdapter As SqlDataAdapter

    Try
      ' Add Where clause if necessary
      slParams = New List(Of String)()
      strSQL = "SELECT [JobStageID], [JobID], [StageNo], [RigName], [Manpower], " & _
          "[Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], " & _
          "[BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], " & _
          "[IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
          "FROM [tbJobStages]"
      For Each sspSqlParameter In aspParams
        If Not sspSqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sspSqlParameter.ParameterName)
        Else
          ' Parameter name is OK
          ' Is the value a string? If it is, then use LIKE instead of =
          If TypeOf sspSqlParameter.Value Is String Then
            slParams.Add("[" & _
                sspSqlParameter.ParameterName.Trim(New Char() _
                {"@"c}) & "] LIKE " & sspSqlParameter.ParameterName)
          Else
            slParams.Add("[" & sspSqlParameter.ParameterName. _
                Trim(New Char() {"@"c}) & "] = " & sspSqlParameter.ParameterName)
          End If
        End If
      Next
      If slParams.Count > 0 Then
        strSQL &= " WHERE " & _
           Join(slParams.ToArray(), " AND ")
      End If

      ' Open Command
      cmdCommand = New SqlCommand(strSQL, scConnection)
      Using cmdCommand
        With cmdCommand
          ' Add Parameters
          .Parameters.AddRange(aspParams)
        End With

        ' Open Adapter
        sdaAdapter = New SqlDataAdapter(cmdCommand)
        Using sdaAdapter
          ' Fill the ADO.NET Data Table
          clsDstbJobStages = New clsDstbJobStages()
          sdaAdapter.Fill(clsDstbJobStages, "tbJobStages")
        End Using
      End Using

    Catch Threx As System.Threading.ThreadAbortException
      ' Do not treat a ThreadAbortException as a real error,
      ' but re-Throw so framework can handle it
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbtbJobStages.GetRecord: Error retrieving data from table " & _
          """tbJobStages"": " & ex.Message, ex)
    End Try

    Return clsDstbJobStages
  End Function

#End Region

End Class
