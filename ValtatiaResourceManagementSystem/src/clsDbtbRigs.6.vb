' Reads rows of the tbRigs table into a typed table (clsDttbRigs) or a typed data set
' (clsDstbRigs), using a connection the caller supplies. Filtered overloads turn each
' SqlParameter's name, minus its leading '@', into a column name and join the conditions with AND;
' the "Like" variants use LIKE for string values and equality for everything else. Every "Sort"
' variant appends an ORDER BY clause built by FormatOrderBy, which accepts only columns listed in
' astrSortColumns with an optional ASC or DESC. Any failure except a thread abort is rethrown as
' an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbRigs

    ''' <summary>
    ''' Returns the rows whose columns equal every supplied parameter, sorted by strOrderBy. Each
    ''' parameter's name must be "@" followed by a tbRigs column name, because that name becomes
    ''' both the column and the placeholder in the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs
        Try

            ' Collects one condition per parameter; they are combined only after every parameter
            ' has passed the '@' check.
            Dim lstrParamClauses As New List(Of String)

            ' The same 22 columns are listed in every query here and in astrSortColumns, so adding
            ' or renaming a column means changing each of them.
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would produce a clause whose placeholder is a bare word, so
                ' it is rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' For example, "@RigName" becomes "[RigName] = @RigName". Trim removes '@' from
                ' both ends of the name, not only the start.
                lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty parameter array no WHERE clause is added, so every row is returned.
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            ' ORDER BY is appended after WHERE because SQL requires that order; FormatOrderBy
            ' throws on a bad term, and that error is wrapped by the Catch below.
            strSql += " ORDER BY " + FormatOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                ' The same parameter objects are attached to the command, so the placeholders
                ' written into the WHERE text bind to their values by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtt As New clsDttbRigs
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. The command and adapter are
                    ' disposed on return, while the filled table is handed to the caller.
                    sdaAdapter.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error, including the ApplicationExceptions thrown above, is wrapped with
            ' the table name, and the original is kept as the inner exception.
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the equality filter, except that string values are matched with LIKE, so the caller's
    ''' value can carry SQL wildcards. No ORDER BY is added, so the row order is whatever the server
    ''' returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The choice depends on the runtime type of Value: "Rig%" gives "[RigName] LIKE
                ' @RigName", while a Guid, number or Boolean falls through to equality. A DBNull
                ' or Nothing value is not a String and also gets "=".
                If TypeOf spParam.Value Is String Then
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are ANDed, so a row must satisfy every LIKE and every equality at once;
            ' no parameters means no filter.
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtt As New clsDttbRigs
                    sdaAdapter.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the ORDER BY handling of
    ''' GetDataTableSort; the WHERE clause is completed before the sort is appended.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            ' A null or malformed sort expression throws here, before the command is built, so no
            ' query is sent.
            strSql += " ORDER BY " + FormatOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtt As New clsDttbRigs
                    sdaAdapter.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks a rig up by its RigID. The result is an empty table when no row matches, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidRigID As System.Guid) As clsDttbRigs
        Try
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
                 & "WHERE [RigID] = @RigID"
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                ' AddWithValue infers the parameter type from the Guid, so the value is sent as a
                ' uniqueidentifier rather than as text.
                scmdCommand.Parameters.AddWithValue("@RigID", guidRigID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtt As New clsDttbRigs
                    sdaAdapter.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same single-ID lookup, with the rows ordered by strOrderBy.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidRigID As System.Guid) As clsDttbRigs
        Try
            ' FormatOrderBy runs while this string is being built, inside the Try, so an invalid
            ' sort expression is reported through the same wrapped ApplicationException as a
            ' database error.
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
                 & "WHERE [RigID] = @RigID ORDER BY " + FormatOrderBy(strOrderBy)
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddWithValue("@RigID", guidRigID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtt As New clsDttbRigs
                    sdaAdapter.Fill(dtt)
                    Return dtt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns every row of tbRigs, unfiltered and unsorted, inside a new clsDstbRigs.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDstbRigs
        Try
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    ' Rows go into the data set's table named "tbRigs"; Fill creates that table if
                    ' the set does not already contain it.
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows, ordered by the validated sort expression; no parameters are involved.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlConnection) As clsDstbRigs
        Try
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] ORDER BY " + FormatOrderBy(strOrderBy)
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                ' This check runs for every parameter before any SQL is executed, so one bad name
                ' fails the whole call.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus ORDER BY, returned as a data set; the WHERE text is finished before the
    ''' sort is appended so the clause order stays valid.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            ' strOrderBy may not be Nothing; FormatOrderBy throws on Nothing, empty text, unknown
            ' columns or unknown directions.
            strSql += " ORDER BY " + FormatOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set version of the LIKE search: string parameters are matched with LIKE, all other
    ''' values with equality, and the conditions are combined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' String values get LIKE even without wildcards, in which case the match behaves
                ' much like equality under the column's collation.
                If TypeOf spParam.Value Is String Then
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set version of the LIKE search with sorting; it builds the same WHERE text as
    ''' GetDataTableLikeSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs
        Try

            Dim lstrParamClauses As New List(Of String)

            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamClauses.Count > 0 Then strSql += " WHERE " + Join(lstrParamClauses.ToArray(), " AND ")

            ' Sorting is applied after all filter conditions have been joined.
            strSql += " ORDER BY " + FormatOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Single-rig lookup returned as a data set; its "tbRigs" table holds the matching rows, or
    ''' none.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidRigID As System.Guid) As clsDstbRigs
        Try
            Dim strSql As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], [ResourceSubType], " _
                 & "[Manufacturer], [RigModel], [Torque], [Yard], [LocationID], [OperatingWeight], [YearManufacture], " _
                 & "[DateInService], [DateOutService], [ResourceRate], [FuelRate], [RigIndex], [StandardDepth], [MaxDepth], " _
                 & "[IsActive], [CreatedDate], [ModifiedDate] FROM [tbRigs] " _
                 & "WHERE [RigID] = @RigID"
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                ' The fixed name "@RigID" matches the placeholder written in the query text above.
                scmdCommand.Parameters.AddWithValue("@RigID", guidRigID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dst As New clsDstbRigs
                    sdaAdapter.Fill(dst, "tbRigs")
                    Return dst
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error retrieving data from table ""tbRigs"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whitelist of sortable column names. FormatOrderBy emits the spelling stored here, not the
    ''' caller's, so "rigname" is written as "[RigName]".
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"RigID", "RigName", "ResourceID", "ResourceType", "ResourceSubType", _
        "Manufacturer", "RigModel", "Torque", "Yard", "LocationID", "OperatingWeight", "YearManufacture", _
        "DateInService", "DateOutService", "ResourceRate", "FuelRate", "RigIndex", "StandardDepth", "MaxDepth", _
        "IsActive", "CreatedDate", "ModifiedDate"}

    ''' <summary>
    ''' Turns caller text such as "rigname desc, [Yard]" into "[RigName] DESC, [Yard]". Each
    ''' comma-separated term must be a listed column, optionally bracketed, followed by at most one
    ''' word, ASC or DESC in any case; anything else throws.
    ''' </summary>
    Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String
        ' A missing sort expression is an error, not "no sorting"; callers that do not want
        ' sorting use the overloads without Sort.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Sort expression missing.")
        Dim lstrTerms As New List(Of String)
        ' Splitting on commas keeps empty terms, so "" or a trailing comma such as "RigName,"
        ' yields a term with no parts and is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks all separate words, and RemoveEmptyEntries makes
            ' repeated whitespace harmless: " RigName   DESC " gives two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts (an empty term) or more than two (for example "RigName ASC x") make the
            ' whole expression invalid.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Only a pair of surrounding brackets around at least one character is removed:
            ' "[Yard]" becomes "Yard", while "[]" and "[Yard" are left as they are and then fail
            ' the lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' The lookup ignores case, and Array.Find returns Nothing when no entry matches.
            Dim strName As String = Array.Find(astrSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strName Is Nothing Then Throw New ApplicationException("Invalid sort column: " & strOrderBy)
            ' Only the whitelisted name is placed in the SQL, wrapped in brackets, so the caller's
            ' own text never reaches the query.
            Dim strTermSql As String = "[" & strName & "]"
            If astrParts.Length = 2 Then
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                ' The direction is upper-cased first, so "desc" and "Desc" are both accepted and
                ' written as "DESC".
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & strOrderBy)
                strTermSql &= " " & strDirection
            End If
            lstrTerms.Add(strTermSql)
        Next
        ' Terms keep the caller's order; for example "Yard, RigName DESC" becomes "[Yard],
        ' [RigName] DESC".
        Return Join(lstrTerms.ToArray(), ", ")
    End Function

End Class
