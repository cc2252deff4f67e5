' Writes one new row into the tbRigs table through three Insert overloads that share the same
' 22-column parameterised INSERT statement and the same rule for turning absent values into SQL
' NULL. Two overloads build, open and dispose their own SqlConnection from g_strConnectionString.
' The third runs its command on a connection the caller has already opened and still owns
' afterwards, so several inserts can share one connection. Two overloads create the RigID with
' Guid.NewGuid and hand it back only after the insert succeeds, while the Sub takes the RigID from
' the caller and returns nothing. Any failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Partial Friend NotInheritable Class clsDbtbRigs

#Region " Insert Functions "

    ''' <summary>
    ''' Inserts a record into the tbRigs table.
    ''' </summary>
    ''' <returns>The newly generated [RigID].</returns>
    Friend Shared Function Insert(ByVal strRigName As String, _
                                  ByVal strResourceID As String, _
                                  ByVal strResourceType As String, _
                                  ByVal strResourceSubType As String, _
                                  ByVal strManufacturer As String, _
                                  ByVal strRigModel As String, _
                                  ByVal decTorque As Nullable(Of Decimal), _
                                  ByVal blnYard As Nullable(Of Boolean), _
                                  ByVal guidLocationID As Nullable(Of Guid), _
                                  ByVal shtOperatingWeight As Nullable(Of Short), _
                                  ByVal shtYearManufacture As Nullable(Of Short), _
                                  ByVal dtDateInService As Nullable(Of Date), _
                                  ByVal dtDateOutService As Nullable(Of Date), _
                                  ByVal decResourceRate As Nullable(Of Decimal), _
                                  ByVal decFuelRate As Nullable(Of Decimal), _
                                  ByVal strRigIndex As String, _
                                  ByVal decStandardDepth As Nullable(Of Decimal), _
                                  ByVal decMaxDepth As Nullable(Of Decimal), _
                                  ByVal blnIsActive As Boolean, _
                                  ByVal dtCreatedDate As Nullable(Of Date), _
                                  ByVal dtModifiedDate As Nullable(Of Date)) As Guid

        ' Every column is listed with a matching named placeholder, so each of the 22 placeholders
        ' must get a parameter below or SQL Server rejects the statement for the undeclared one.
        ' Because the columns are named explicitly, a NULL sent for a column is stored as NULL and
        ' any column default is not applied. To add a column, extend both lists here and in the
        ' two other overloads, then add its parameter.
        Const c_strSql As String = "INSERT INTO [tbRigs] " & _
                                        "(" & _
                                          "[RigID], " & _
                                          "[RigName], " & _
                                          "[ResourceID], " & _
                                          "[ResourceType], " & _
                                          "[ResourceSubType], " & _
                                          "[Manufacturer], " & _
                                          "[RigModel], " & _
                                          "[Torque], " & _
                                          "[Yard], " & _
                                          "[LocationID], " & _
                                          "[OperatingWeight], " & _
                                          "[YearManufacture], " & _
                                          "[DateInService], " & _
                                          "[DateOutService], " & _
                                          "[ResourceRate], " & _
                                          "[FuelRate], " & _
                                          "[RigIndex], " & _
                                          "[StandardDepth], " & _
                                          "[MaxDepth], " & _
                                          "[IsActive], " & _
                                          "[CreatedDate], " & _
                                          "[ModifiedDate]" & _
                                        ") VALUES (" & _
                                          "@RigID, " & _
                                          "@RigName, " & _
                                          "@ResourceID, " & _
                                          "@ResourceType, " & _
                                          "@ResourceSubType, " & _
                                          "@Manufacturer, " & _
                                          "@RigModel, " & _
                                          "@Torque, " & _
                                          "@Yard, " & _
                                          "@LocationID, " & _
                                          "@OperatingWeight, " & _
                                          "@YearManufacture, " & _
                                          "@DateInService, " & _
                                          "@DateOutService, " & _
                                          "@ResourceRate, " & _
                                          "@FuelRate, " & _
                                          "@RigIndex, " & _
                                          "@StandardDepth, " & _
                                          "@MaxDepth, " & _
                                          "@IsActive, " & _
                                          "@CreatedDate, " & _
                                          "@ModifiedDate" & _
                                        ")"

        ' Holds the key generated below. It is returned only when the Try block completes, because
        ' both Catch branches throw.
        Dim guidNewID As Guid
        ' Declared before the Using so that Using (scConnection) takes over this instance and
        ' disposes it however the block is left.
        Dim scConnection As SqlClient.SqlConnection
        Dim scCommand As SqlClient.SqlCommand

        ' Everything from key generation to execution sits inside this Try. A failure to build or
        ' open the connection is therefore wrapped in the same way as a failure of the INSERT
        ' itself.
        Try

            ' The key is created on the client before any database work, so the method knows the
            ' new RigID without reading it back from the server. If the insert fails, the Guid is
            ' simply dropped and nothing refers to it.
            guidNewID = Guid.NewGuid

            ' Open a connection to the database
            scConnection = New SqlClient.SqlConnection(g_strConnectionString)
            ' Disposal at End Using runs on every exit path, including the exceptions rethrown
            ' below, so an error part-way through does not leave this connection open.
            Using (scConnection)
                ' Opening fails if the connection string is invalid or the server cannot be
                ' reached. That error is caught below and wrapped like an insert failure, so
                ' callers cannot tell the two apart by exception type alone.
                scConnection.Open()

                ' Execute the INSERT operation
                scCommand = New SqlClient.SqlCommand(c_strSql, scConnection)

                ' The command is disposed when this inner block ends, before the connection is
                ' closed and disposed by the outer one.
                Using (scCommand)
                    ' RigID is written from guidNewID, so the stored key is exactly the Guid this
                    ' function returns. This column is never NULL here.
                    scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidNewID

                    ' Strings are tested with Is Nothing. Nothing becomes DBNull.Value and is
                    ' stored as NULL, while an empty string is not Nothing and is stored as an
                    ' empty NVarChar. The branch matters because SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied. Parameters are matched by name, so
                    ' the order of the Add calls does not have to follow the column list.
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If

                    If strResourceID Is Nothing Then
                        scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = strResourceID
                    End If

                    If strResourceType Is Nothing Then
                        scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = strResourceType
                    End If

                    If strResourceSubType Is Nothing Then
                        scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = strResourceSubType
                    End If

                    If strManufacturer Is Nothing Then
                        scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = strManufacturer
                    End If

                    If strRigModel Is Nothing Then
                        scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = strRigModel
                    End If

                    ' Value types arrive as Nullable(Of T) and are tested with HasValue. When a
                    ' value is present, assigning the Nullable to the Object-typed Value boxes the
                    ' underlying Decimal. For example, a torque of 12.5 is sent as the Decimal
                    ' 12.5, and an absent torque is sent as DBNull.Value.
                    If Not decTorque.HasValue Then
                        scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = decTorque
                    End If

                    ' Yard is stored in three states: Nothing stores NULL, True stores 1 and False
                    ' stores 0 in the Bit column.
                    If Not blnYard.HasValue Then
                        scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = blnYard
                    End If

                    ' LocationID is optional. A Guid given here is stored as passed, and this
                    ' method does not check that it matches any other row.
                    If Not guidLocationID.HasValue Then
                        scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                    End If

                    ' Short maps exactly onto SmallInt, so every value a caller can pass, from
                    ' -32768 to 32767, fits the parameter type without narrowing.
                    If Not shtOperatingWeight.HasValue Then
                        scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = shtOperatingWeight
                    End If

                    If Not shtYearManufacture.HasValue Then
                        scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = shtYearManufacture
                    End If

                    ' SqlDbType.DateTime accepts only dates from the year 1753 onward. An earlier
                    ' Date therefore fails when the command executes and reaches the caller as the
                    ' wrapped ApplicationException. Times are kept at the DateTime type's coarse
                    ' fraction-of-a-second precision, not the full .NET tick resolution.
                    If Not dtDateInService.HasValue Then
                        scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = dtDateInService
                    End If

                    If Not dtDateOutService.HasValue Then
                        scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = dtDateOutService
                    End If

                    ' ResourceRate and FuelRate go to Money columns, which keep four decimal
                    ' places within a fixed range. This code makes no range or rounding check of
                    ' its own, so an out-of-range rate fails only at execution and is wrapped
                    ' below.
                    If Not decResourceRate.HasValue Then
                        scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = decResourceRate
                    End If

                    If Not decFuelRate.HasValue Then
                        scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = decFuelRate
                    End If

                    ' RigIndex follows the same rule as the six string columns above: only Nothing
                    ' becomes NULL, and an empty string is kept.
                    If strRigIndex Is Nothing Then
                        scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = strRigIndex
                    End If

                    ' The depth values use plain Decimal like Torque, not Money like the rates. A
                    ' present value is boxed to its underlying Decimal.
                    If Not decStandardDepth.HasValue Then
                        scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = decStandardDepth
                    End If

                    If Not decMaxDepth.HasValue Then
                        scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = decMaxDepth
                    End If

                    ' IsActive is a non-nullable Boolean, so this column and RigID are the two
                    ' that this overload can never write as NULL.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                    ' CreatedDate and ModifiedDate are taken from the caller, not from the server
                    ' clock. Passing Nothing stores NULL rather than any default, because both
                    ' columns are named in the INSERT list.
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If

                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Execute the INSERT statement against the database.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection gracefully.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is caught before the general handler so that it is rethrown
            ' unchanged, with its original type and stack trace, instead of being wrapped in
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Every other error, from key generation through execution, is replaced by an
            ' ApplicationException whose message begins with the method and table name and whose
            ' InnerException keeps the original. For example, a server message M becomes:
            ' clsDbtbRigs.Insert: Error inserting record to table "tbRigs": M. Callers that need
            ' the original exception type must read InnerException.
            Throw New ApplicationException("clsDbtbRigs.Insert: Error inserting record to table ""tbRigs"": " & ex.Message, ex)

        End Try

        ' This line is reached only after ExecuteNonQuery returns without an exception, so the
        ' Guid identifies a row the server accepted.
        Return guidNewID

    End Function

    ''' <summary>
    ''' Inserts a record into the tbRigs table.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidRigID As Guid, _
                             ByVal strRigName As String, _
                             ByVal strResourceID As String, _
                             ByVal strResourceType As String, _
                             ByVal strResourceSubType As String, _
                             ByVal strManufacturer As String, _
                             ByVal strRigModel As String, _
                             ByVal decTorque As Nullable(Of Decimal), _
                             ByVal blnYard As Nullable(Of Boolean), _
                             ByVal guidLocationID As Nullable(Of Guid), _
                             ByVal shtOperatingWeight As Nullable(Of Short), _
                             ByVal shtYearManufacture As Nullable(Of Short), _
                             ByVal dtDateInService As Nullable(Of Date), _
                             ByVal dtDateOutService As Nullable(Of Date), _
                             ByVal decResourceRate As Nullable(Of Decimal), _
                             ByVal decFuelRate As Nullable(Of Decimal), _
                             ByVal strRigIndex As String, _
                             ByVal decStandardDepth As Nullable(Of Decimal), _
                             ByVal decMaxDepth As Nullable(Of Decimal), _
                             ByVal blnIsActive As Boolean, _
                             ByVal dtCreatedDate As Nullable(Of Date), _
                             ByVal dtModifiedDate As Nullable(Of Date))

        ' The column list and placeholders are the same as in the first overload. A change to one
        ' statement has to be repeated in the other two, or the overloads will write different
        ' rows.
        Const c_strSql As String = "INSERT INTO [tbRigs] " & _
                                        "(" & _
                                          "[RigID], " & _
                                          "[RigName], " & _
                                          "[ResourceID], " & _
                                          "[ResourceType], " & _
                                          "[ResourceSubType], " & _
                                          "[Manufacturer], " & _
                                          "[RigModel], " & _
                                          "[Torque], " & _
                                          "[Yard], " & _
                                          "[LocationID], " & _
                                          "[OperatingWeight], " & _
                                          "[YearManufacture], " & _
                                          "[DateInService], " & _
                                          "[DateOutService], " & _
                                          "[ResourceRate], " & _
                                          "[FuelRate], " & _
                                          "[RigIndex], " & _
                                          "[StandardDepth], " & _
                                          "[MaxDepth], " & _
                                          "[IsActive], " & _
                                          "[CreatedDate], " & _
                                          "[ModifiedDate]" & _
                                        ") VALUES (" & _
                                          "@RigID, " & _
                                          "@RigName, " & _
                                          "@ResourceID, " & _
                                          "@ResourceType, " & _
                                          "@ResourceSubType, " & _
                                          "@Manufacturer, " & _
                                          "@RigModel, " & _
                                          "@Torque, " & _
                                          "@Yard, " & _
                                          "@LocationID, " & _
                                          "@OperatingWeight, " & _
                                          "@YearManufacture, " & _
                                          "@DateInService, " & _
                                          "@DateOutService, " & _
                                          "@ResourceRate, " & _
                                          "@FuelRate, " & _
                                          "@RigIndex, " & _
                                          "@StandardDepth, " & _
                                          "@MaxDepth, " & _
                                          "@IsActive, " & _
                                          "@CreatedDate, " & _
                                          "@ModifiedDate" & _
                                        ")"

        ' No key is generated in this overload. RigID comes entirely from guidRigID, which is why
        ' it is a Sub with nothing to return.
        Dim scConnection As SqlClient.SqlConnection
        Dim scCommand As SqlClient.SqlCommand

        ' As in the first overload, connection setup and execution share one Try, so both kinds of
        ' failure are wrapped alike.
        Try

            ' Open a connection to the database
            scConnection = New SqlClient.SqlConnection(g_strConnectionString)
            ' The connection exists only for this call and is disposed at End Using, whether the
            ' insert succeeds or throws.
            Using (scConnection)
                scConnection.Open()

                ' Execute the INSERT operation
                scCommand = New SqlClient.SqlCommand(c_strSql, scConnection)

                Using (scCommand)
                    ' The caller's guidRigID is written as given. Nothing here checks it against
                    ' existing rows, so any rejection of the key comes from the server and is
                    ' wrapped below.
                    scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID

                    ' Strings use the same rule as the first overload: Nothing is stored as NULL,
                    ' and an empty string is stored as an empty value.
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If

                    If strResourceID Is Nothing Then
                        scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = strResourceID
                    End If

                    If strResourceType Is Nothing Then
                        scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = strResourceType
                    End If

                    If strResourceSubType Is Nothing Then
                        scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = strResourceSubType
                    End If

                    If strManufacturer Is Nothing Then
                        scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = strManufacturer
                    End If

                    If strRigModel Is Nothing Then
                        scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = strRigModel
                    End If

                    ' A present Nullable value is boxed to its underlying type when assigned to
                    ' Value, and an absent one becomes DBNull.Value, exactly as in the first
                    ' overload.
                    If Not decTorque.HasValue Then
                        scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = decTorque
                    End If

                    If Not blnYard.HasValue Then
                        scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = blnYard
                    End If

                    If Not guidLocationID.HasValue Then
                        scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                    End If

                    ' OperatingWeight and YearManufacture both go to SmallInt, so any Short the
                    ' caller passes fits without conversion.
                    If Not shtOperatingWeight.HasValue Then
                        scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = shtOperatingWeight
                    End If

                    If Not shtYearManufacture.HasValue Then
                        scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = shtYearManufacture
                    End If

                    ' DateInService and DateOutService are written independently. This method does
                    ' not compare them, so any ordering between the two is left to the caller or
                    ' the database.
                    If Not dtDateInService.HasValue Then
                        scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = dtDateInService
                    End If

                    If Not dtDateOutService.HasValue Then
                        scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = dtDateOutService
                    End If

                    ' ResourceRate and FuelRate map to Money, while Torque, StandardDepth and
                    ' MaxDepth map to plain Decimal. A rate outside Money's range fails at
                    ' execution.
                    If Not decResourceRate.HasValue Then
                        scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = decResourceRate
                    End If

                    If Not decFuelRate.HasValue Then
                        scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = decFuelRate
                    End If

                    If strRigIndex Is Nothing Then
                        scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = strRigIndex
                    End If

                    If Not decStandardDepth.HasValue Then
                        scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = decStandardDepth
                    End If

                    If Not decMaxDepth.HasValue Then
                        scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = decMaxDepth
                    End If

                    ' IsActive cannot be NULL because the argument is a non-nullable Boolean. A
                    ' caller that omits a meaningful value still writes False or True.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                    ' The audit dates come from the caller. Nothing writes NULL, not a server-side
                    ' default.
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If

                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Execute the INSERT statement against the database.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection gracefully.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, for the same reason as in the first overload.
            Throw

        Catch ex As Exception

            ' The wrapping is the same as in the first overload. The message prefix is shared by
            ' all three overloads, so it does not show which overload failed.
            Throw New ApplicationException("clsDbtbRigs.Insert: Error inserting record to table ""tbRigs"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the tbRigs table.
    ''' </summary>
    ''' <returns>The newly generated [RigID].</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                  ByVal strRigName As String, _
                                  ByVal strResourceID As String, _
                                  ByVal strResourceType As String, _
                                  ByVal strResourceSubType As String, _
                                  ByVal strManufacturer As String, _
                                  ByVal strRigModel As String, _
                                  ByVal decTorque As Nullable(Of Decimal), _
                                  ByVal blnYard As Nullable(Of Boolean), _
                                  ByVal guidLocationID As Nullable(Of Guid), _
                                  ByVal shtOperatingWeight As Nullable(Of Short), _
                                  ByVal shtYearManufacture As Nullable(Of Short), _
                                  ByVal dtDateInService As Nullable(Of Date), _
                                  ByVal dtDateOutService As Nullable(Of Date), _
                                  ByVal decResourceRate As Nullable(Of Decimal), _
                                  ByVal decFuelRate As Nullable(Of Decimal), _
                                  ByVal strRigIndex As String, _
                                  ByVal decStandardDepth As Nullable(Of Decimal), _
                                  ByVal decMaxDepth As Nullable(Of Decimal), _
                                  ByVal blnIsActive As Boolean, _
                                  ByVal dtCreatedDate As Nullable(Of Date), _
                                  ByVal dtModifiedDate As Nullable(Of Date)) As Guid

        ' The statement is identical to the two above. Only the connection handling and the source
        ' of RigID differ in this overload.
        Const c_strSql As String = "INSERT INTO [tbRigs] " & _
                                        "(" & _
                                          "[RigID], " & _
                                          "[RigName], " & _
                                          "[ResourceID], " & _
                                          "[ResourceType], " & _
                                          "[ResourceSubType], " & _
                                          "[Manufacturer], " & _
                                          "[RigModel], " & _
                                          "[Torque], " & _
                                          "[Yard], " & _
                                          "[LocationID], " & _
                                          "[OperatingWeight], " & _
                                          "[YearManufacture], " & _
                                          "[DateInService], " & _
                                          "[DateOutService], " & _
                                          "[ResourceRate], " & _
                                          "[FuelRate], " & _
                                          "[RigIndex], " & _
                                          "[StandardDepth], " & _
                                          "[MaxDepth], " & _
                                          "[IsActive], " & _
                                          "[CreatedDate], " & _
                                          "[ModifiedDate]" & _
                                        ") VALUES (" & _
                                          "@RigID, " & _
                                          "@RigName, " & _
                                          "@ResourceID, " & _
                                          "@ResourceType, " & _
                                          "@ResourceSubType, " & _
                                          "@Manufacturer, " & _
                                          "@RigModel, " & _
                                          "@Torque, " & _
                                          "@Yard, " & _
                                          "@LocationID, " & _
                                          "@OperatingWeight, " & _
                                          "@YearManufacture, " & _
                                          "@DateInService, " & _
                                          "@DateOutService, " & _
                                          "@ResourceRate, " & _
                                          "@FuelRate, " & _
                                          "@RigIndex, " & _
                                          "@StandardDepth, " & _
                                          "@MaxDepth, " & _
                                          "@IsActive, " & _
                                          "@CreatedDate, " & _
                                          "@ModifiedDate" & _
                                        ")"

        ' No SqlConnection variable is declared here. This overload uses the scConnection argument
        ' and never opens, closes or disposes it, so the caller must pass an open connection and
        ' stays responsible for closing it.
        Dim guidNewID As Guid
        Dim scCommand As SqlClient.SqlCommand

        ' If the supplied connection is not open, ExecuteNonQuery throws
        ' InvalidOperationException, and the general handler below wraps it like any other
        ' failure.
        Try

            ' As in the first overload, the key is generated on the client and returned only if
            ' execution succeeds.
            guidNewID = Guid.NewGuid

            ' Execute the INSERT operation
            scCommand = New SqlClient.SqlCommand(c_strSql, scConnection)

            ' Only the command is disposed at End Using. The caller's connection remains open
            ' after this block and can run further commands.
            Using (scCommand)
                ' The generated guidNewID goes into RigID, so the value returned at the end
                ' matches the stored key.
                scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidNewID

                ' Strings follow the shared rule: Nothing becomes DBNull.Value, and an empty
                ' string is stored as empty, not as NULL.
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If

                If strResourceID Is Nothing Then
                    scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ResourceID", SqlDbType.NVarChar).Value = strResourceID
                End If

                If strResourceType Is Nothing Then
                    scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ResourceType", SqlDbType.NVarChar).Value = strResourceType
                End If

                If strResourceSubType Is Nothing Then
                    scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ResourceSubType", SqlDbType.NVarChar).Value = strResourceSubType
                End If

                If strManufacturer Is Nothing Then
                    scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@Manufacturer", SqlDbType.NVarChar).Value = strManufacturer
                End If

                If strRigModel Is Nothing Then
                    scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigModel", SqlDbType.NVarChar).Value = strRigModel
                End If

                ' Decimal parameters carry the boxed Decimal when HasValue is True and
                ' DBNull.Value otherwise. The same pattern covers every Nullable argument below.
                If Not decTorque.HasValue Then
                    scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@Torque", SqlDbType.Decimal).Value = decTorque
                End If

                If Not blnYard.HasValue Then
                    scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@Yard", SqlDbType.Bit).Value = blnYard
                End If

                ' LocationID is stored as passed, without any lookup in this method.
                If Not guidLocationID.HasValue Then
                    scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@LocationID", SqlDbType.UniqueIdentifier).Value = guidLocationID
                End If

                If Not shtOperatingWeight.HasValue Then
                    scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@OperatingWeight", SqlDbType.SmallInt).Value = shtOperatingWeight
                End If

                ' A SmallInt column receives any Short unchanged, so no overflow can arise between
                ' the argument and the parameter.
                If Not shtYearManufacture.HasValue Then
                    scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@YearManufacture", SqlDbType.SmallInt).Value = shtYearManufacture
                End If

                ' A Date earlier than the SQL DateTime range fails here only when the command
                ' executes, and it surfaces as the wrapped ApplicationException.
                If Not dtDateInService.HasValue Then
                    scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateInService", SqlDbType.DateTime).Value = dtDateInService
                End If

                If Not dtDateOutService.HasValue Then
                    scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateOutService", SqlDbType.DateTime).Value = dtDateOutService
                End If

                ' Both rates use Money, like the other overloads, so a row written through any
                ' overload stores the same types.
                If Not decResourceRate.HasValue Then
                    scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ResourceRate", SqlDbType.Money).Value = decResourceRate
                End If

                If Not decFuelRate.HasValue Then
                    scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@FuelRate", SqlDbType.Money).Value = decFuelRate
                End If

                If strRigIndex Is Nothing Then
                    scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigIndex", SqlDbType.NVarChar).Value = strRigIndex
                End If

                ' The depth values use plain Decimal, and absent depths are stored as NULL.
                If Not decStandardDepth.HasValue Then
                    scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@StandardDepth", SqlDbType.Decimal).Value = decStandardDepth
                End If

                If Not decMaxDepth.HasValue Then
                    scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@MaxDepth", SqlDbType.Decimal).Value = decMaxDepth
                End If

                ' IsActive is always written, since the Boolean argument cannot be Nothing.
                scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If

                ' ModifiedDate is written as the caller supplies it, or as NULL, and this method
                ' never fills it in automatically.
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' Execute the INSERT statement against the database.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, as in the other two overloads.
            Throw

        Catch ex As Exception

            ' Wrapping does not touch the caller's connection, and this method does not undo any
            ' earlier work done on that connection. Handling that is up to the caller.
            Throw New ApplicationException("clsDbtbRigs.Insert: Error inserting record to table ""tbRigs"": " & ex.Message, ex)

        End Try

        ' Returned only after a successful ExecuteNonQuery, so the Guid matches a row the server
        ' accepted on the caller's connection.
        Return guidNewID

    End Function


#End Region

End Class
