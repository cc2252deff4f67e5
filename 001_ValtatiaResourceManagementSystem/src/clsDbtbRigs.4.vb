#Region " Imports "

Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Data.OleDb

#End Region

Partial Friend NotInheritable Class clsDbtbRigs

#Region " Instance Methods "

#Region " GetDataTable() "

    ''' <summary>
    ''' Retrieves a populated DataTable containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="strOrderBy">Specify field names and sort direction.</param>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDbtbRigs.clsDttbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                ' Each parameter name appears twice in the SQL text: once with '@' trimmed as the
                ' column name, and once as is as the placeholder. It must start with '@' to be a
                ' T-SQL variable, and the part after '@' must name a tbRigs column. The throw is
                ' wrapped by the outer Catch.
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' Trim removes '@' from both ends of the name. For example, "@RigName" becomes
                ' "[RigName] = @RigName".
                colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters the WHERE clause is left out and every row is returned. Filters
            ' are joined with AND only, e.g. "WHERE [Yard] = @Yard AND [IsActive] = @IsActive".
            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            ' The clause must be checked before it is appended. strOrderBy goes into the SQL text
            ' as is, not as a parameter, so this check is the only gate on it. Its
            ' ApplicationException is caught by the Catch below and wrapped a second time.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    ' The caller's own parameter objects are attached here. A SqlParameter can
                    ' belong to only one parameter collection, so AddRange throws if an instance
                    ' is still held by another command's collection.
                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataTableSort = New clsDttbRigs
                        ' The connection was opened above, so Fill leaves it open and the Using
                        ' block closes it. Columns in the result are matched to the typed table's
                        ' columns by name.
                        sdaAdapter.Fill(GetDataTableSort)

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            ' Every overload uses the GetDataTable name in this message, so it identifies the
            ' method family, not the exact overload. The caught exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataTable containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDbtbRigs.clsDttbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' String values are compared with LIKE, so the caller supplies any wildcards, e.g.
                ' "Atlas%" for names starting with Atlas. A '%' or '_' inside the value acts as a
                ' wildcard, and a string without wildcards matches only the whole value. Every
                ' other value, including DBNull.Value, gets an exact '=' test.
                If TypeOf spParam.Value Is String Then

                    ' Example: "@RigName" holding "Atlas%" gives "[RigName] LIKE @RigName".
                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Without parameters there is no WHERE clause, so all rows come back.
            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataTableLike = New clsDttbRigs
                        sdaAdapter.Fill(GetDataTableLike)

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataTable containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="strOrderBy">Specify field names and sort direction.</param>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDbtbRigs.clsDttbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDttbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' Same rule as in GetDataTableLike: strings get LIKE with caller-supplied
                ' wildcards, and all other values get '='.
                If TypeOf spParam.Value Is String Then

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            ' The filters are parameterized, but the sort clause is raw text. It must pass
            ' CheckOrderBy before it is appended.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataTableLikeSort = New clsDttbRigs
                        sdaAdapter.Fill(GetDataTableLikeSort)

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

#End Region


#Region " [1] Get - Records "

    ''' <summary>
    ''' Retrieves a populated DataTable containing data from the tbRigs table.
    ''' </summary>
    ''' <returns>A clsDbtbRigs.clsDttbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataTable(ByVal guidRigID As System.Guid) As clsDttbRigs

        Try
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs] " & _
                                   "WHERE [RigID] = @RigID"

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    ' AddWithValue infers the UniqueIdentifier type from the Guid. If no row has
                    ' this RigID, the result is an empty table, not an error.
                    spCommand.Parameters.AddWithValue("@RigID", guidRigID)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataTable = New clsDttbRigs
                        sdaAdapter.Fill(GetDataTable)

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataTable containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="strOrderBy">Specify field names and sort direction.</param>
    ''' <returns>A clsDbtbRigs.clsDttbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidRigID As System.Guid) As clsDttbRigs

        Try
            ' This check runs before the string is built, because strOrderBy is concatenated
            ' straight into the SQL text.
            CheckOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs] " & _
                                   "WHERE [RigID] = @RigID " & _
                                   "ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddWithValue("@RigID", guidRigID)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataTableSort = New clsDttbRigs
                        sdaAdapter.Fill(GetDataTableSort)

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataTable: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

#End Region

#Region " GetDataSet() "

    ''' <summary>
    ''' Retrieves a populated DataSet containing data from the tbRigs table.
    ''' </summary>
    ''' <returns>A clsDstbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataSet() As clsDstbRigs

        Try
            ' There is no filter and no ORDER BY, so every row comes back in whatever order the
            ' server returns it.
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSet = New clsDstbRigs
                        ' Fill maps the result to a table named "tbRigs". Rows go into the data
                        ' set's existing table of that name, or a new table is added if there is
                        ' none.
                        sdaAdapter.Fill(GetDataSet, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            ' This message names the GetDataSet family for every DataSet overload. The caught
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataSet containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="strOrderBy">Specify field names and sort direction.</param>
    ''' <returns>A clsDstbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDstbRigs

        Try
            ' The check comes first, since strOrderBy becomes part of the SQL text rather than a
            ' parameter.
            CheckOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs] " & _
                                   "ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSetSort = New clsDstbRigs
                        sdaAdapter.Fill(GetDataSetSort, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataSet containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDstbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

        ' Calling GetDataSet with no arguments resolves to the parameterless overload. Passing an
        ' empty array here also returns every row.
        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                ' The name must start with '@', because the same name is used both as the
                ' placeholder and, trimmed, as the column.
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' Filters here are exact matches only, even for strings; GetDataSetLike is the
                ' overload that uses LIKE.
                colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSet = New clsDstbRigs
                        sdaAdapter.Fill(GetDataSet, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataSet containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="strOrderBy">Specify field names and sort direction.</param>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDstbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            ' The sort text is validated after the WHERE clause is built, but before it is
            ' appended to the SQL.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSetSort = New clsDstbRigs
                        sdaAdapter.Fill(GetDataSetSort, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataSet containing data from the tbRigs table.
    ''' </summary>
    ''' <param name="aspParams">Parameters used to filter the results.</param>
    ''' <returns>A clsDstbRigs instance containing the results.</returns>
    ''' <exception cref="ApplicationException">Thrown when a data access error occurs.</exception>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' String values use LIKE, with the caller supplying any wildcards. Non-string
                ' values, DBNull.Value included, use '='.
                If TypeOf spParam.Value Is String Then

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSetLike = New clsDstbRigs
                        sdaAdapter.Fill(GetDataSetLike, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a populated DataSet from tbRigs. String parameters filter with LIKE and all others
    ''' with '='; the rows are then sorted by strOrderBy. An ApplicationException is thrown when a
    ''' parameter name lacks '@', when the sort text holds a disallowed character, or when data
    ''' access fails.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDstbRigs

        Try
            Dim colConstraints As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [RigID], [RigName], [ResourceID], [ResourceType], " & _
                                   "[ResourceSubType], [Manufacturer], [RigModel], " & _
                                   "[Torque], [Yard], [LocationID], [OperatingWeight], " & _
                                   "[YearManufacture], [DateInService], [DateOutService], " & _
                                   "[ResourceRate], [FuelRate], [RigIndex], [StandardDepth], " & _
                                   "[MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                                   "FROM [tbRigs]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)

                End If

                ' As in the other Like overloads, the runtime type of Value decides between LIKE
                ' and '='.
                If TypeOf spParam.Value Is String Then

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colConstraints.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If colConstraints.Count > 0 Then

                strSQL &= " WHERE " & Join(colConstraints.ToArray(), " AND ")

            End If

            ' strOrderBy goes into the SQL text unparameterized, so it must pass this check before
            ' it is appended.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using csnConnection As New SqlConnection(g_strConnectionString)

                csnConnection.Open()

                Using spCommand As New SqlCommand(strSQL, csnConnection)

                    spCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(spCommand)

                        GetDataSetLikeSort = New clsDstbRigs
                        ' Rows go into the table named "tbRigs" in the typed data set, or into a
                        ' new table of that name if there is none.
                        sdaAdapter.Fill(GetDataSetLikeSort, "tbRigs")

                    End Using

                End Using

                csnConnection.Close()

            End Using

        Catch expError As System.Threading.ThreadAbortException

            ' This happens when you make use of a Response.Redirect() 
            ' within ASP.NET.  No need to do anything.
            Throw

        Catch expError As Exception

            Throw New ApplicationException("clsDbtbRigs.GetDataSet: Error " & _
                "retrieving data from table ""tbRigs"": " & expError.Message, _
                expError)

        End Try

    End Function

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Ensures that an ORDER BY clause holds only field names, brackets, commas and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">Field names and sort direction.</param>
    ''' <exception cref="ApplicationException">Thrown when the clause holds any other character.</exception>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

        ' A Nothing clause returns without inspection. An empty string passes too, since the loop
        ' has no characters to test.
        If strOrderBy Is Nothing Then Return

        For Each chrValue As Char In strOrderBy

            ' Only letters, digits, underscore, space, comma, dot and square brackets pass. For
            ' example, "[RigName] DESC, Yard" passes, while "RigName;" or "RigName--" throws.
            ' Char.IsLetterOrDigit also accepts non-ASCII letters and digits.
            If Not Char.IsLetterOrDigit(chrValue) AndAlso "_ ,.[]".IndexOf(chrValue) < 0 Then

                Throw New ApplicationException("Invalid character in ORDER BY clause: " & strOrderBy)

            End If

        Next

    End Sub

#End Region

#End Region

End Class
