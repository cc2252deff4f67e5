' Reads rows from the tbSchedules table, returning them either in a clsDttbSchedules table or
' under the table name "tbSchedules" in a clsDstbSchedules dataset. Every method selects the same
' nine columns. Filters come from the caller's SqlParameters: each name without its '@' becomes a
' bracketed column compared to that same parameter, and the conditions are joined with AND. The
' Like variants compare string values with LIKE instead of "=", and the Sort variants check an
' ORDER BY string against a regex before appending it. Each call opens its own connection from
' g_strConnectionString, fills the result and disposes everything through nested Using blocks.
' Failures other than ThreadAbortException are rethrown as ApplicationException with a method-name
' prefix and the original as inner exception.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbSchedules

#Region "GetDataTable"

    ''' <summary>
    ''' Builds an equality WHERE clause from the supplied parameters and returns the matching rows.
    ''' Calling it with no parameters returns the whole table. Each parameter name decides both the
    ''' column and the placeholder, so callers pass only SqlParameters whose names are "@" plus a
    ''' tbSchedules column.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As _
        clsDttbSchedules

        Try
            ' Collects one "[Column] = @Column" condition per parameter, in the order the caller
            ' passed them.
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The name is used verbatim as the SQL placeholder, so it must carry the '@'. The
                ' exception thrown here happens before any connection is opened, and the general
                ' Catch below wraps it again.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@RigID" yields "[RigID] = @RigID". The
                ' bracketed name goes into the SQL text as is, so it must match a real column or
                ' the server rejects the query.
                alstrWhere.Add( _
                     "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & sp.ParameterName)
            Next

            ' This column list is repeated in every method of this file, so adding or renaming a
            ' column means editing each copy.
            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            ' With parameters "@RigID" and "@IsActive" the text becomes "... FROM [tbSchedules]
            ' WHERE [RigID] = @RigID AND [IsActive] = @IsActive". With none, no WHERE is added.
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            ' A fresh connection per call. The Using ensures it is disposed whether Fill returns
            ' normally or throws.
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    ' The caller's own parameter objects supply the values. Their names match the
                    ' placeholders one for one because the WHERE text was built from those same
                    ' names.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        ' Fill adds one row per result row. When nothing matches, dt is returned
                        ' empty rather than Nothing.
                        da.Fill(dt)
                        ' Returning inside the Using blocks still disposes the adapter, the
                        ' command and the connection before the caller receives dt.
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' Wraps every other failure, including the missing-'@' check above, keeping the
            ' original as InnerException.
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataTable: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Same filtering as the parameter overload of GetDataTable, followed by a validated ORDER BY.
    ''' The WHERE clause is built first because ORDER BY has to come after it in the SQL text.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As _
        clsDttbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                alstrWhere.Add( _
                     "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & sp.ParameterName)
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            ' strOrderBy is concatenated into SQL, so it must be a comma-separated list of plain
            ' or bracketed identifiers, optionally dotted, each optionally followed by ASC or
            ' DESC, ignoring case. "RigName DESC, [Created Date]" passes. "RigName; DELETE" fails
            ' on the ';', as does "[Rig-Name]" on the '-'. A Nothing value makes Regex.IsMatch
            ' throw ArgumentNullException, which the Catch wraps.
            If Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' An empty or all-blank strOrderBy also matches the regex, which leaves "ORDER BY"
            ' with no column. The server then rejects the query and the Catch wraps the error.
            strSQL &= " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        da.Fill(dt)
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The message prefix names GetDataTable even here, so the text alone does not tell
            ' which overload failed.
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataTable: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Like the parameter overload of GetDataTable, but string values are matched with LIKE, so the
    ''' caller controls wildcards such as "%" inside the value itself.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As _
        clsDttbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE. Numbers, Guids, Booleans,
                ' DBNull and Nothing, for which TypeOf ... Is String is False, all fall through to
                ' "=".
                If TypeOf sp.Value Is String Then
                    ' For "@RigName" = "North%" and "@IsActive" = True the clause becomes
                    ' "[RigName] LIKE @RigName AND [IsActive] = @IsActive". A string with no
                    ' wildcard still goes through LIKE.
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & sp.ParameterName)
                Else
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & sp.ParameterName)
                End If
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        da.Fill(dt)
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The prefix names GetDataTable, shared with the other table-returning methods.
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataTable: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Combines the LIKE/"=" choice of GetDataTableLike with the ORDER BY check of
    ''' GetDataTableSort. The sort string comes first because the ParamArray must be the last
    ''' parameter.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As _
        clsDttbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & sp.ParameterName)
                Else
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & sp.ParameterName)
                End If
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            ' A rejected sort string throws here, after the WHERE text is built but before any
            ' connection is opened.
            If Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        da.Fill(dt)
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataTable: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Fixed single-column filter on ScheduleID, taking the key directly instead of through
    ''' caller-built parameters.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
        ByVal guidScheduleID As Guid) As clsDttbSchedules

        Try
            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    ' AddWithValue infers the SQL type from the Guid argument, so the comparison
                    ' is made as a uniqueidentifier.
                    cm.Parameters.AddWithValue("@ScheduleID", guidScheduleID)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        da.Fill(dt)
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: " & _
                "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Key lookup with a validated ORDER BY. Here the check runs before the SQL is built, so a bad
    ''' sort string fails without any string work.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, ByVal guidScheduleID As Guid) As clsDttbSchedules

        Try
            ' Uses the same identifier-list pattern as the other Sort methods. See
            ' GetDataTableSort for what passes and what fails.
            If Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID ORDER BY " & strOrderBy

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddWithValue("@ScheduleID", guidScheduleID)

                    Using da As New SqlDataAdapter(cm)
                        Dim dt As New clsDttbSchedules
                        da.Fill(dt)
                        Return dt

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: " & _
                "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region


#Region "GetDataSet"

    ''' <summary>
    ''' Unfiltered read of the whole table into a new clsDstbSchedules.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDstbSchedules

        Try
            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDstbSchedules
                        ' Passing "tbSchedules" makes Fill load the dataset's table of that name,
                        ' creating it if the dataset has no such table. Callers read the rows
                        ' through that name.
                        da.Fill(ds, "tbSchedules")
                        Return ds

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Dataset methods use the GetDataSet prefix, so the message distinguishes dataset
            ' reads from table reads but not one dataset overload from another.
            Throw New ApplicationException("clsDbtbSchedules.GetDataSet: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Whole-table read ordered by a caller-supplied sort string that must pass the same regex used
    ''' by the table methods.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String) As clsDstbSchedules

        Try
            ' Validation runs before the connection is opened, so an invalid or Nothing sort
            ' string never reaches the server.
            If Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules] ORDER BY " & strOrderBy

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDstbSchedules
                        da.Fill(ds, "tbSchedules")
                        Return ds

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataSet: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Dataset counterpart of the parameter overload of GetDataTable. The WHERE building and the
    ''' '@' rule are identical, and only the container for the rows differs.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As _
        clsDstbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                alstrWhere.Add( _
                     "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & sp.ParameterName)
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            ' Zero parameters leave the query unfiltered, giving the same result as the
            ' parameterless GetDataSet.
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDstbSchedules
                        ' Uses the same "tbSchedules" table name as the other dataset fills, so
                        ' callers find the rows in the same place whichever overload they use.
                        da.Fill(ds, "tbSchedules")
                        Return ds

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataSet: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Dataset counterpart of the parameter overload of GetDataTableSort: an equality WHERE built
    ''' from the parameters, then a regex-checked ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As _
        clsDstbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                alstrWhere.Add( _
                     "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & sp.ParameterName)
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            ' The check runs after the WHERE text is built but before the connection opens. On
            ' failure the Catch below wraps the rejection with the GetDataSet prefix.
            If Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDstbSchedules
                        da.Fill(ds, "tbSchedules")
                        Return ds

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataSet: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike: string-valued parameters use LIKE, all others use
    ''' "=". It has no Sort variant, so ordering is left to the server.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As _
        clsDstbSchedules

        Try
            Dim alstrWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                         "Parameter: " & sp.ParameterName)
                End If
                ' Same type test as in GetDataTableLike. A string parameter holding "%" alone
                ' matches every non-null value in that column.
                If TypeOf sp.Value Is String Then
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & sp.ParameterName)
                Else
                    alstrWhere.Add( _
                         "[" & sp.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & sp.ParameterName)
                End If
            Next

            Dim strSQL As String = _
                "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] " & _
                   "FROM [tbSchedules]"
            If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDstbSchedules
                        da.Fill(ds, "tbSchedules")
                        Return ds

                    End Using ' da
                End Using ' cm
                cn.Close()
            End Using ' cn

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Wraps failures from building the clause, opening the connection or filling, with the
            ' original kept as InnerException.
            Throw New ApplicationException _
                ("clsDbtbSchedules.GetDataSet: " & _
                 "Error retrieving data from table ""tbSchedules"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

End Class
