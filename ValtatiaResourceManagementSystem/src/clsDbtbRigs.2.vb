' Four Update overloads rewrite one row of tbRigs, chosen by RigID, and return nothing. Two of
' them take a value for every listed column and overwrite all of those columns, sending DBNull
' where a string is Nothing or a Nullable is empty. The other two take SqlParameter objects from
' the caller and build the SET list from the parameter names. One overload of each kind opens its
' own connection from g_strConnectionString; the other runs on a connection the caller supplies
' and leaves that connection open. Every failure except ThreadAbortException is rethrown as an
' ApplicationException whose InnerException holds the original error.
Imports System.Data.SqlClient
Imports System.Text

Partial Friend NotInheritable Class clsDbtbRigs

#Region "   UPDATE"

#Region "       UPDATE BY DEFINED PARAMETERS"

#Region "           WITH CONNECTION STRING"

    ''' <summary>
    ''' Full-row overload that opens its own connection. Every column in the statement is
    ''' overwritten, so passing Nothing for a string or an empty Nullable sets that column to NULL;
    ''' it does not leave the column unchanged. Callers must first load and pass back any values
    ''' they mean to keep. The row count from ExecuteNonQuery is discarded, so a RigID that matches
    ''' no row finishes without an error.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal guidRigID As System.Guid, _
                                ByVal strRigName As String, _
                                ByVal strResourceID As String, _
                                ByVal strResourceType As String, _
                                ByVal strResourceSubType As String, _
                                ByVal strManufacturer As String, _
                                ByVal strRigModel As String, _
                                ByVal decTorque As System.Nullable(Of Decimal), _
                                ByVal blnYard As System.Nullable(Of Boolean), _
                                ByVal guidLocationID As System.Nullable(Of System.Guid), _
                                ByVal shtOperatingWeight As System.Nullable(Of Short), _
                                ByVal shtYearManufacture As System.Nullable(Of Short), _
                                ByVal dtDateInService As System.Nullable(Of Date), _
                                ByVal dtDateOutService As System.Nullable(Of Date), _
                                ByVal decResourceRate As System.Nullable(Of Decimal), _
                                ByVal decFuelRate As System.Nullable(Of Decimal), _
                                ByVal strRigIndex As String, _
                                ByVal decStandardDepth As System.Nullable(Of Decimal), _
                                ByVal decMaxDepth As System.Nullable(Of Decimal), _
                                ByVal blnIsActive As Boolean, _
                                ByVal dtCreatedDate As System.Nullable(Of Date), _
                                ByVal dtModifiedDate As System.Nullable(Of Date))

        ' Fixed statement text: caller data reaches the server only through the parameters added
        ' below, never by concatenation.
        Dim strSQLStatement As String
        ' Declared outside the Using so it is created inside the Try, and a bad connection string
        ' is wrapped by the catch below.
        Dim scConnection As SqlConnection

        ' The Try covers connection creation, opening and execution, so each of those failures
        ' reaches the same wrapping handler.
        Try
            ' Define UPDATE SQL statement
            strSQLStatement = "UPDATE [tbRigs] " & _
                                "SET " & _
                                 "[RigName] = @RigName, " & _
                                 "[ResourceID] = @ResourceID, " & _
                                 "[ResourceType] = @ResourceType, " & _
                                 "[ResourceSubType] = @ResourceSubType, " & _
                                 "[Manufacturer] = @Manufacturer, " & _
                                 "[RigModel] = @RigModel, " & _
                                 "[Torque] = @Torque, " & _
                                 "[Yard] = @Yard, " & _
                                 "[LocationID] = @LocationID, " & _
                                 "[OperatingWeight] = @OperatingWeight, " & _
                                 "[YearManufacture] = @YearManufacture, " & _
                                 "[DateInService] = @DateInService, " & _
                                 "[DateOutService] = @DateOutService, " & _
                                 "[ResourceRate] = @ResourceRate, " & _
                                 "[FuelRate] = @FuelRate, " & _
                                 "[RigIndex] = @RigIndex, " & _
                                 "[StandardDepth] = @StandardDepth, " & _
                                 "[MaxDepth] = @MaxDepth, " & _
                                 "[IsActive] = @IsActive, " & _
                                 "[CreatedDate] = @CreatedDate, " & _
                                 "[ModifiedDate] = @ModifiedDate " & _
                             "WHERE [RigID] = @RigID"

            ' Create connection
            scConnection = New SqlClient.SqlConnection(g_strConnectionString)

            ' Disposing at End Using closes the connection even when an exception skips the
            ' explicit Close further down.
            Using scConnection

                ' Open the connection
                scConnection.Open()

                ' The command is disposed before its connection, because the inner Using ends
                ' first.
                Using scCommand = New SqlClient.SqlCommand(strSQLStatement, scConnection)

                    With scCommand

                        ' RigID is a non-nullable Guid, so the WHERE clause always compares
                        ' against a real value and never against NULL.
                        .Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID

                        ' A parameter whose Value is Nothing counts as not supplied in ADO.NET, so
                        ' each Nothing string is swapped for DBNull.Value to store SQL NULL. An
                        ' empty string "" is not Nothing and is stored as an empty string.
                        If strRigName Is Nothing Then
                            .Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            ' No size is given for NVarChar, so SqlClient takes the size from the
                            ' length of the string being sent.
                            .Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                        End If
                        If strResourceID Is Nothing Then
                            .Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = strResourceID
                        End If
                        If strResourceType Is Nothing Then
                            .Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = strResourceType
                        End If
                        If strResourceSubType Is Nothing Then
                            .Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = strResourceSubType
                        End If
                        If strManufacturer Is Nothing Then
                            .Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = strManufacturer
                        End If
                        If strRigModel Is Nothing Then
                            .Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = strRigModel
                        End If
                        ' For each Nullable argument, HasValue False becomes DBNull and True sends
                        ' the unwrapped value, so an empty Nullable always writes NULL.
                        If Not decTorque.HasValue Then
                            .Parameters.Add("@Torque", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            ' No precision or scale is set on Decimal parameters, so SqlClient
                            ' derives them from the value itself; the column's own definition then
                            ' governs rounding or overflow on the server.
                            .Parameters.Add("@Torque", SqlDbType.Decimal).Value = decTorque.Value
                        End If
                        If Not blnYard.HasValue Then
                            .Parameters.Add("@Yard", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            ' Bit receives the Boolean directly: True is stored as 1 and False as
                            ' 0.
                            .Parameters.Add("@Yard", SqlDbType.Bit).Value = blnYard.Value
                        End If
                        If Not guidLocationID.HasValue Then
                            .Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                        Else
                            .Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID.Value
                        End If
                        ' The Short type already keeps OperatingWeight and YearManufacture within
                        ' SmallInt's range of -32768 to 32767, so these parameters cannot overflow
                        ' on the client side.
                        If Not shtOperatingWeight.HasValue Then
                            .Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = DBNull.Value
                        Else
                            .Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = shtOperatingWeight.Value
                        End If
                        If Not shtYearManufacture.HasValue Then
                            .Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = DBNull.Value
                        Else
                            .Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = shtYearManufacture.Value
                        End If
                        If Not dtDateInService.HasValue Then
                            ' SqlDbType.DateTime cannot hold dates before the year 1753, so a
                            ' value such as Date.MinValue fails when the command executes and
                            ' surfaces as the wrapped ApplicationException.
                            .Parameters.Add("@DateInService", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Parameters.Add("@DateInService", SqlDbType.DateTime).Value = dtDateInService.Value
                        End If
                        If Not dtDateOutService.HasValue Then
                            .Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = dtDateOutService.Value
                        End If
                        If Not decResourceRate.HasValue Then
                            ' ResourceRate and FuelRate are sent as Money, so the server's money
                            ' range and four-decimal scale apply to these decimals instead of the
                            ' Decimal rules used for Torque and the depths.
                            .Parameters.Add("@ResourceRate", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@ResourceRate", SqlDbType.Money).Value = decResourceRate.Value
                        End If
                        If Not decFuelRate.HasValue Then
                            .Parameters.Add("@FuelRate", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@FuelRate", SqlDbType.Money).Value = decFuelRate.Value
                        End If
                        If strRigIndex Is Nothing Then
                            .Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = strRigIndex
                        End If
                        ' StandardDepth and MaxDepth are written independently; no relation
                        ' between them, such as MaxDepth being at least StandardDepth, is checked
                        ' here.
                        If Not decStandardDepth.HasValue Then
                            .Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = decStandardDepth.Value
                        End If
                        If Not decMaxDepth.HasValue Then
                            .Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = decMaxDepth.Value
                        End If
                        ' IsActive is a plain Boolean with no Nothing check, so this overload
                        ' always writes 0 or 1 and can never set that column to NULL.
                        .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                        ' CreatedDate is overwritten like every other column. Passing Nothing
                        ' erases the stored creation date, so callers must pass back the original
                        ' value to keep it.
                        If Not dtCreatedDate.HasValue Then
                            .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate.Value
                        End If
                        ' ModifiedDate is not stamped automatically; whatever the caller passes,
                        ' including Nothing, is what gets stored.
                        If Not dtModifiedDate.HasValue Then
                            .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate.Value
                        End If
                        ' Execute query.
                        .ExecuteNonQuery()

                    End With

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the general handler below does not
            ' wrap it in an ApplicationException; a bare Throw also keeps its original stack
            ' trace.
            Throw
        Catch ex As Exception
            ' Wrapping changes the exception type callers see: a SqlException, such as a
            ' constraint violation, reaches them only through InnerException, and its message is
            ' appended after the method and table prefix.
            Throw New System.ApplicationException("clsDbtbRigs.Update: Error updating record in table ""tbRigs"": " & ex.Message, ex)
        End Try

    End Sub

    ' With dynamic SQL building and execution.
    Friend Overloads Shared Sub Update(ByVal guidRigID As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        ' Collects one "[Column] = @Column" fragment per supplied parameter, in the order the
        ' caller passed them.
        Dim listParamNames As New List(Of String)
        Dim strSQLStatement As String
        Dim scConnection As SqlConnection

        Try

            ' Each parameter name serves as both the column name and the placeholder, so
            ' "@RigName" becomes "[RigName] = @RigName". Names are checked because they are pasted
            ' into SQL text, while values still travel as parameters. The caller must set
            ' DBNull.Value explicitly to store NULL, because this overload does no
            ' Nothing-to-DBNull mapping.
            For Each spParam In aspParams
                ' Checked before the regex so that a name without the prefix gets its own specific
                ' message; the regex alone would reject it as well.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The pattern allows "@" followed only by word characters (letters, digits,
                ' underscore) up to the true end of the string. \z is used rather than $ so a
                ' trailing newline fails. Names such as "@Rig Name" or any name containing "]" or
                ' ";" are rejected before any SQL is built.
                If Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+\z") Then
                    Throw New System.ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading "@", but the regex has already limited the name
                ' to a single "@", so exactly one is stripped. For example, "@FuelRate" becomes
                ' "[FuelRate] = @FuelRate".
                listParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' With an empty parameter array the SET list is empty, the server rejects the
            ' statement, and the caller receives the wrapped ApplicationException. A parameter
            ' named "@RigID" would add "[RigID] = @RigID" to the SET list alongside the key added
            ' below.
            strSQLStatement = "UPDATE [tbRigs] SET " & _
                                String.Join(", ", listParamNames.ToArray) & _
                              " WHERE [RigID] = @RigID"

            ' Create connection
            scConnection = New SqlClient.SqlConnection(g_strConnectionString)

            Using scConnection

                ' Open the connection
                scConnection.Open()

                Using scCommand = New SqlClient.SqlCommand(strSQLStatement, scConnection)

                    With scCommand

                        ' The key parameter is added first; the caller's parameters follow. Order
                        ' does not matter because SqlClient binds by name.
                        .Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                        ' AddRange places the caller's SqlParameter objects themselves into this
                        ' command's collection, and a SqlParameter can belong to only one
                        ' collection. Callers should therefore pass new parameter objects on each
                        ' call rather than reusing them from another command.
                        .Parameters.AddRange(aspParams)
                        ' Execute query.
                        .ExecuteNonQuery()

                    End With

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Same reason as the full-row overload: keeps ThreadAbortException out of the
            ' ApplicationException wrapping.
            Throw
        Catch ex As Exception
            ' Validation failures from the name checks above are also caught here, so their
            ' message appears nested inside this one.
            Throw New System.ApplicationException("clsDbtbRigs.Update: Error updating record in table ""tbRigs"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "           WITH CONNECTION OBJECT"

    ''' <summary>
    ''' Full-row overload that runs on a caller-supplied connection. The connection is neither
    ''' opened nor closed here, so it must already be open, or ExecuteNonQuery fails and the error
    ''' is wrapped. No transaction is set on the command, so a connection with a pending local
    ''' SqlTransaction causes execution to fail.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal guidRigID As System.Guid, _
                                ByVal strRigName As String, _
                                ByVal strResourceID As String, _
                                ByVal strResourceType As String, _
                                ByVal strResourceSubType As String, _
                                ByVal strManufacturer As String, _
                                ByVal strRigModel As String, _
                                ByVal decTorque As System.Nullable(Of Decimal), _
                                ByVal blnYard As System.Nullable(Of Boolean), _
                                ByVal guidLocationID As System.Nullable(Of System.Guid), _
                                ByVal shtOperatingWeight As System.Nullable(Of Short), _
                                ByVal shtYearManufacture As System.Nullable(Of Short), _
                                ByVal dtDateInService As System.Nullable(Of Date), _
                                ByVal dtDateOutService As System.Nullable(Of Date), _
                                ByVal decResourceRate As System.Nullable(Of Decimal), _
                                ByVal decFuelRate As System.Nullable(Of Decimal), _
                                ByVal strRigIndex As String, _
                                ByVal decStandardDepth As System.Nullable(Of Decimal), _
                                ByVal decMaxDepth As System.Nullable(Of Decimal), _
                                ByVal blnIsActive As Boolean, _
                                ByVal dtCreatedDate As System.Nullable(Of Date), _
                                ByVal dtModifiedDate As System.Nullable(Of Date))

        Dim strSQLStatement As String
        ' Created inside the Try so a failure during construction is wrapped like any other.
        Dim scCommand As SqlCommand

        Try
            ' Define UPDATE SQL statement
            strSQLStatement = "UPDATE [tbRigs] " & _
                                "SET " & _
                                 "[RigName] = @RigName, " & _
                                 "[ResourceID] = @ResourceID, " & _
                                 "[ResourceType] = @ResourceType, " & _
                                 "[ResourceSubType] = @ResourceSubType, " & _
                                 "[Manufacturer] = @Manufacturer, " & _
                                 "[RigModel] = @RigModel, " & _
                                 "[Torque] = @Torque, " & _
                                 "[Yard] = @Yard, " & _
                                 "[LocationID] = @LocationID, " & _
                                 "[OperatingWeight] = @OperatingWeight, " & _
                                 "[YearManufacture] = @YearManufacture, " & _
                                 "[DateInService] = @DateInService, " & _
                                 "[DateOutService] = @DateOutService, " & _
                                 "[ResourceRate] = @ResourceRate, " & _
                                 "[FuelRate] = @FuelRate, " & _
                                 "[RigIndex] = @RigIndex, " & _
                                 "[StandardDepth] = @StandardDepth, " & _
                                 "[MaxDepth] = @MaxDepth, " & _
                                 "[IsActive] = @IsActive, " & _
                                 "[CreatedDate] = @CreatedDate, " & _
                                 "[ModifiedDate] = @ModifiedDate " & _
                             "WHERE [RigID] = @RigID"

            ' Bound to the caller's connection. No CommandTimeout is set, so the SqlCommand
            ' default applies.
            scCommand = New SqlClient.SqlCommand(strSQLStatement, scConnection)

            ' Only the command is disposed here. The caller keeps ownership of the connection,
            ' which stays open afterwards so several updates can share it.
            Using scCommand

                With scCommand

                    ' The parameter mapping matches the self-connecting full-row overload, so a
                    ' change to the column list or types has to be made in both statements and
                    ' both parameter blocks.
                    .Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID

                    ' Nothing becomes DBNull as above, because a Nothing Value would make
                    ' SqlClient report the parameter as missing.
                    If strRigName Is Nothing Then
                        .Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    If strResourceID Is Nothing Then
                        .Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = strResourceID
                    End If
                    If strResourceType Is Nothing Then
                        .Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = strResourceType
                    End If
                    If strResourceSubType Is Nothing Then
                        .Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = strResourceSubType
                    End If
                    If strManufacturer Is Nothing Then
                        .Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = strManufacturer
                    End If
                    If strRigModel Is Nothing Then
                        .Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = strRigModel
                    End If
                    ' Empty Nullables write NULL, so the same rule applies here: omitting a value
                    ' clears the column.
                    If Not decTorque.HasValue Then
                        .Parameters.Add("@Torque", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Torque", SqlDbType.Decimal).Value = decTorque.Value
                    End If
                    If Not blnYard.HasValue Then
                        .Parameters.Add("@Yard", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@Yard", SqlDbType.Bit).Value = blnYard.Value
                    End If
                    If Not guidLocationID.HasValue Then
                        .Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        .Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID.Value
                    End If
                    If Not shtOperatingWeight.HasValue Then
                        .Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = shtOperatingWeight.Value
                    End If
                    If Not shtYearManufacture.HasValue Then
                        .Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        .Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = shtYearManufacture.Value
                    End If
                    ' DateTime parameters have the same lower limit of 1753 here, and out-of-range
                    ' dates fail during execution.
                    If Not dtDateInService.HasValue Then
                        .Parameters.Add("@DateInService", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@DateInService", SqlDbType.DateTime).Value = dtDateInService.Value
                    End If
                    If Not dtDateOutService.HasValue Then
                        .Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = dtDateOutService.Value
                    End If
                    ' Money typing for both rates matches the self-connecting overload.
                    If Not decResourceRate.HasValue Then
                        .Parameters.Add("@ResourceRate", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ResourceRate", SqlDbType.Money).Value = decResourceRate.Value
                    End If
                    If Not decFuelRate.HasValue Then
                        .Parameters.Add("@FuelRate", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FuelRate", SqlDbType.Money).Value = decFuelRate.Value
                    End If
                    If strRigIndex Is Nothing Then
                        .Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = strRigIndex
                    End If
                    If Not decStandardDepth.HasValue Then
                        .Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = decStandardDepth.Value
                    End If
                    If Not decMaxDepth.HasValue Then
                        .Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = decMaxDepth.Value
                    End If
                    ' Always sent as 0 or 1; there is no way to send NULL through this parameter.
                    .Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    ' CreatedDate and ModifiedDate are written exactly as passed; neither is
                    ' generated here.
                    If Not dtCreatedDate.HasValue Then
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate.Value
                    End If
                    If Not dtModifiedDate.HasValue Then
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate.Value
                    End If
                    ' Execute query.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through without wrapping, with its stack trace intact.
            Throw
        Catch ex As Exception
            ' The caller's connection is left in whatever state the failure produced. Nothing here
            ' closes it or rolls anything back.
            Throw New System.ApplicationException("clsDbtbRigs.Update: Error updating record in table ""tbRigs"": " & ex.Message, ex)
        End Try

    End Sub

    ' With dynamic SQL building and execution.
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal guidRigID As System.Guid, _
                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        ' Same fragment list as the self-connecting dynamic overload, filled in parameter order.
        Dim listParamNames As New List(Of String)
        Dim strSQLStatement As String
        Dim scCommand As SqlCommand

        Try

            ' Each name is validated before any SQL is assembled, so one bad name stops the update
            ' before the server is contacted.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A name must be "@" plus word characters only, ending at \z, so brackets, spaces,
                ' semicolons and trailing newlines cannot reach the SQL text.
                If Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+\z") Then
                    Throw New System.ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' Strips the single leading "@" to form the bracketed column name, so "@MaxDepth"
                ' gives "[MaxDepth] = @MaxDepth".
                listParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' An empty parameter array yields "SET  WHERE", which the server rejects, and the
            ' caller sees the wrapped error.
            strSQLStatement = "UPDATE [tbRigs] SET " & _
                                String.Join(", ", listParamNames.ToArray) & _
                              " WHERE [RigID] = @RigID"

            ' Runs on the caller's open connection and, with no transaction set, fails if that
            ' connection has a pending local transaction.
            scCommand = New SqlClient.SqlCommand(strSQLStatement, scConnection)

            ' Disposes only the command. The connection and the caller's SqlParameter objects
            ' outlive this call.
            Using scCommand

                With scCommand

                    ' The key is added before the caller's parameters; binding is by name, so the
                    ' position has no effect on the statement.
                    .Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                    ' The caller's parameter objects join this command's collection, so they
                    ' should not be reused in another command afterwards.
                    .Parameters.AddRange(aspParams)
                    ' Execute query.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown untouched so the abort is not wrapped by the handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the name-validation errors above, with the
            ' original error kept as InnerException.
            Throw New System.ApplicationException("clsDbtbRigs.Update: Error updating record in table ""tbRigs"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

#End Region


End Class
