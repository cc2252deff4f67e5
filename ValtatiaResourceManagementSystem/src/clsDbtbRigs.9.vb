' Gives typed and ad hoc access to the tbRigs table on SQL Server. The nested clsDttbRigs is a
' typed DataTable that caches one DataColumn per tbRigs column and builds rows from positional
' values. The shared methods work on the database directly: GetRecord and GetRecordLike turn each
' SqlParameter's name into a WHERE condition and fill a new clsDstbRigs, the Delete overloads
' remove a rig by RigID, InsertRig adds a minimal row, and GetRigs and GetRigsForExporting return
' untyped tables joined to tbYards. Methods that take no connection open their own from
' mdlDeclaration.g_strConnectionString, and most failures are rethrown wrapped in an
' ApplicationException.
Partial Friend NotInheritable Class clsDbtbRigs

#Region " Typed Data Table "

    Partial Friend Class clsDttbRigs
        Inherits TypedTableBase(Of clsDrtbRigs)

        ''' <summary>
        ''' Cached column references, one per tbRigs column; InitVars binds them by column name, and
        ''' any field whose name is absent from Columns stays Nothing.
        ''' </summary>
        Private m_dcRigID As DataColumn
        Private m_dcRigName As DataColumn
        Private m_dcResourceID As DataColumn
        Private m_dcResourceType As DataColumn
        Private m_dcResourceSubType As DataColumn
        Private m_dcManufacturer As DataColumn
        Private m_dcRigModel As DataColumn
        Private m_dcTorque As DataColumn
        Private m_dcYard As DataColumn
        Private m_dcLocationID As DataColumn
        Private m_dcOperatingWeight As DataColumn
        Private m_dcYearManufacture As DataColumn
        Private m_dcDateInService As DataColumn
        Private m_dcDateOutService As DataColumn
        Private m_dcResourceRate As DataColumn
        Private m_dcFuelRate As DataColumn
        Private m_dcRigIndex As DataColumn
        Private m_dcStandardDepth As DataColumn
        Private m_dcMaxDepth As DataColumn
        Private m_dcIsActive As DataColumn
        Private m_dcCreatedDate As DataColumn
        Private m_dcModifiedDate As DataColumn

        Public Sub New()

            MyBase.New()
            TableName = "tbRigs"
            ' BeginInit and EndInit bracket InitClass so the table's schema setup is treated as
            ' one initialization step.
            BeginInit()
            InitClass()
            EndInit()

        End Sub

        ''' <summary>
        ''' Copies settings from an existing table; table.DataSet must not be Nothing, or the
        ''' comparisons below throw NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            MyBase.New()
            TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the owning
            ' DataSet's, so matching values stay inherited from whichever DataSet holds this
            ' table.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                [Namespace] = table.Namespace
            End If
            Prefix = table.Prefix
            ' InitVars is not called here, so the column fields remain Nothing until it runs.
            MinimumCapacity = table.MinimumCapacity

        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' The base constructor restores the serialized schema, and InitVars then binds the
            ' cached fields to the restored columns by name.
            MyBase.New(info, context)
            InitVars()

        End Sub

        Public ReadOnly Property RigIDColumn() As DataColumn

            Get
                Return m_dcRigID
            End Get

        End Property

        Public ReadOnly Property RigNameColumn() As DataColumn

            Get
                Return m_dcRigName
            End Get

        End Property

        Public ReadOnly Property ResourceIDColumn() As DataColumn

            Get
                Return m_dcResourceID
            End Get

        End Property

        Public ReadOnly Property ResourceTypeColumn() As DataColumn

            Get
                Return m_dcResourceType
            End Get

        End Property

        Public ReadOnly Property ResourceSubTypeColumn() As DataColumn

            Get
                Return m_dcResourceSubType
            End Get

        End Property

        Public ReadOnly Property ManufacturerColumn() As DataColumn

            Get
                Return m_dcManufacturer
            End Get

        End Property

        Public ReadOnly Property RigModelColumn() As DataColumn

            Get
                Return m_dcRigModel
            End Get

        End Property

        Public ReadOnly Property TorqueColumn() As DataColumn

            Get
                Return m_dcTorque
            End Get

        End Property

        Public ReadOnly Property YardColumn() As DataColumn

            Get
                Return m_dcYard
            End Get

        End Property

        Public ReadOnly Property LocationIDColumn() As DataColumn

            Get
                Return m_dcLocationID
            End Get

        End Property

        Public ReadOnly Property OperatingWeightColumn() As DataColumn

            Get
                Return m_dcOperatingWeight
            End Get

        End Property

        Public ReadOnly Property YearManufactureColumn() As DataColumn

            Get
                Return m_dcYearManufacture
            End Get

        End Property

        Public ReadOnly Property DateInServiceColumn() As DataColumn

            Get
                Return m_dcDateInService
            End Get

        End Property

        Public ReadOnly Property DateOutServiceColumn() As DataColumn

            Get
                Return m_dcDateOutService
            End Get

        End Property

        Public ReadOnly Property ResourceRateColumn() As DataColumn

            Get
                Return m_dcResourceRate
            End Get

        End Property

        Public ReadOnly Property FuelRateColumn() As DataColumn

            Get
                Return m_dcFuelRate
            End Get

        End Property

        Public ReadOnly Property RigIndexColumn() As DataColumn

            Get
                Return m_dcRigIndex
            End Get

        End Property

        Public ReadOnly Property StandardDepthColumn() As DataColumn

            Get
                Return m_dcStandardDepth
            End Get

        End Property

        Public ReadOnly Property MaxDepthColumn() As DataColumn

            Get
                Return m_dcMaxDepth
            End Get

        End Property

        Public ReadOnly Property IsActiveColumn() As DataColumn

            Get
                Return m_dcIsActive
            End Get

        End Property

        Public ReadOnly Property CreatedDateColumn() As DataColumn

            Get
                Return m_dcCreatedDate
            End Get

        End Property

        Public ReadOnly Property ModifiedDateColumn() As DataColumn

            Get
                Return m_dcModifiedDate
            End Get

        End Property

        ''' <summary>
        ''' Rows.Count includes rows that are marked Deleted but not yet accepted, so it can exceed
        ''' the number of visible rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer

            Get
                Return Rows.Count
            End Get

        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrtbRigs

            Get
                ' Throws IndexOutOfRangeException for an index outside 0 to Count - 1, and
                ' InvalidCastException if that row is not a clsDrtbRigs.
                Return CType(Rows(index), clsDrtbRigs)
            End Get

        End Property

        Public Event tbRigsRowChanging As tbRigsRowChangeEventHandler
        Public Event tbRigsRowChanged As tbRigsRowChangeEventHandler
        Public Event tbRigsRowDeleting As tbRigsRowChangeEventHandler
        Public Event tbRigsRowDeleted As tbRigsRowChangeEventHandler

#Region " Short Hand Methods "

        ''' <summary>
        ''' Adds an existing row, which must have been created by this table, e.g. through NewRow.
        ''' </summary>
        Public Overloads Sub AddtbRigsRow(ByVal row As clsDrtbRigs)

            Rows.Add(row)

        End Sub

        Public Overloads Function AddtbRigsRow( _
        ByVal RigID As System.Guid, _
        ByVal RigName As String, _
        ByVal ResourceID As String, _
        ByVal ResourceType As String, _
        ByVal ResourceSubType As String, _
        ByVal Manufacturer As String, _
        ByVal RigModel As String, _
        ByVal Torque As Decimal, _
        ByVal Yard As Boolean, _
        ByVal LocationID As System.Guid, _
        ByVal OperatingWeight As Short, _
        ByVal YearManufacture As Short, _
        ByVal DateInService As Date, _
        ByVal DateOutService As Date, _
        ByVal ResourceRate As Decimal, _
        ByVal FuelRate As Decimal, _
        ByVal RigIndex As String, _
        ByVal StandardDepth As Decimal, _
        ByVal MaxDepth As Decimal, _
        ByVal IsActive As Boolean, _
        ByVal CreatedDate As Date, _
        ByVal ModifiedDate As Date) As clsDrtbRigs

            ' ItemArray assigns values by position, so the array order must match the table's
            ' column order: element 0 (RigID) fills column 0, element 9 (LocationID) fills column
            ' 9, and so on.
            Dim row As clsDrtbRigs = CType(NewRow, clsDrtbRigs)
            Dim ValueArray() As Object = New Object() {RigID, RigName, ResourceID, ResourceType, ResourceSubType, Manufacturer, RigModel, Torque, Yard, LocationID, OperatingWeight, YearManufacture, DateInService, DateOutService, ResourceRate, FuelRate, RigIndex, StandardDepth, MaxDepth, IsActive, CreatedDate, ModifiedDate}
            row.ItemArray = ValueArray
            ' The row is added at once, so type or constraint violations surface here as
            ' exceptions from Rows.Add.
            Rows.Add(row)
            Return row

        End Function

#End Region

        Public Overrides Function Clone() As DataTable

            ' The base Clone copies the schema into an instance produced by CreateInstance, which
            ' is why this cast to clsDttbRigs succeeds.
            Dim cln As clsDttbRigs = CType(MyBase.Clone, clsDttbRigs)
            ' Rebinds the clone's cached column fields by name against the clone's own Columns
            ' collection.
            cln.InitVars()
            Return cln

        End Function

        Protected Overrides Function CreateInstance() As DataTable

            ' DataTable.Clone and Copy call CreateInstance, so copies of this table keep the typed
            ' class.
            Return New clsDttbRigs

        End Function

        Friend Sub InitVars()

            ' Each lookup is by column name; renaming a column without changing the matching
            ' string here leaves that field Nothing.
            m_dcRigID = MyBase.Columns("RigID")
            m_dcRigName = MyBase.Columns("RigName")
            m_dcResourceID = MyBase.Columns("ResourceID")
            m_dcResourceType = MyBase.Columns("ResourceType")
            m_dcResourceSubType = MyBase.Columns("ResourceSubType")
            m_dcManufacturer = MyBase.Columns("Manufacturer")
            m_dcRigModel = MyBase.Columns("RigModel")
            m_dcTorque = MyBase.Columns("Torque")
            m_dcYard = MyBase.Columns("Yard")
            m_dcLocationID = MyBase.Columns("LocationID")
            m_dcOperatingWeight = MyBase.Columns("OperatingWeight")
            m_dcYearManufacture = MyBase.Columns("YearManufacture")
            m_dcDateInService = MyBase.Columns("DateInService")
            m_dcDateOutService = MyBase.Columns("DateOutService")
            m_dcResourceRate = MyBase.Columns("ResourceRate")
            m_dcFuelRate = MyBase.Columns("FuelRate")
            m_dcRigIndex = MyBase.Columns("RigIndex")
            m_dcStandardDepth = MyBase.Columns("StandardDepth")
            m_dcMaxDepth = MyBase.Columns("MaxDepth")
            m_dcIsActive = MyBase.Columns("IsActive")
            m_dcCreatedDate = MyBase.Columns("CreatedDate")
            m_dcModifiedDate = MyBase.Columns("ModifiedDate")

        End Sub

    End Class

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Retrieve a single record from table "tbRigs".
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs

        ' Builds one equality condition per parameter and ANDs them together, so an empty
        ' ParamArray returns every row of tbRigs.
        Try
            Dim lstrConditions As New List(Of String)
            Dim spParam As SqlClient.SqlParameter
            Dim dcCmd As SqlClient.SqlCommand
            Dim daAdapter As SqlClient.SqlDataAdapter
            Dim strCmd As String = _
                "SELECT [RigID], [RigName], " & _
                "[ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], " & _
                "[LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], " & _
                "[FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                "FROM [tbRigs]"

            'Build the parameters against which to run our query.
            For Each spParam In aspParams

                'Make sure the parameter name is valid.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The name with '@' trimmed from both ends is used as the column name, e.g. @RigID
                ' gives "[RigID] = @RigID", so each parameter name must match a tbRigs column.
                lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If lstrConditions.Count > 0 Then
                ' Two parameters @RigName and @IsActive produce " WHERE [RigName] = @RigName AND
                ' [IsActive] = @IsActive".
                strCmd += " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            'Create the command object and connect the parameters to the query.
            dcCmd = New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)

            Using (dcCmd)
                ' A SqlParameter can belong to only one parameter collection, so these instances
                ' cannot be added to another command afterwards.
                dcCmd.Parameters.AddRange(aspParams)
                daAdapter = New SqlClient.SqlDataAdapter(dcCmd)
                Using (daAdapter)
                    ' Fill opens a closed connection for the duration of the call and leaves an
                    ' open one open; the results go into the dataset's "tbRigs" table.
                    GetRecord = New clsDstbRigs
                    'Fill the data set
                    daAdapter.Fill(GetRecord, "tbRigs")
                End Using
            End Using

        Catch errCode As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than being wrapped in an
            ' ApplicationException.
            Throw
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Function

    ''' <summary>
    ''' Returns a list of records from "tbRigs".  Unlike 
    ''' GetRecord(), the table parameters are queried with 
    ''' the like operator if they are strings.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbRigs

        ' Same query building as GetRecord, except that string values are matched with LIKE, so
        ' callers can supply SQL wildcards.
        Try
            Dim lstrConditions As New List(Of String)
            Dim spParam As SqlClient.SqlParameter
            Dim dcCmd As SqlClient.SqlCommand
            Dim daAdapter As SqlClient.SqlDataAdapter
            Dim strCmd As String = _
                "SELECT [RigID], [RigName], " & _
                "[ResourceID], [ResourceType], [ResourceSubType], [Manufacturer], [RigModel], [Torque], [Yard], " & _
                "[LocationID], [OperatingWeight], [YearManufacture], [DateInService], [DateOutService], [ResourceRate], " & _
                "[FuelRate], [RigIndex], [StandardDepth], [MaxDepth], [IsActive], [CreatedDate], [ModifiedDate] " & _
                "FROM [tbRigs]"

            'Build the parameters against which to run our query.
            For Each spParam In aspParams

                'Make sure the parameter name is valid.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only the runtime type of Value decides: "Bauer%" gives "[RigName] LIKE
                ' @RigName", while a Guid, Boolean or DBNull value falls through to the "=" form.
                If TypeOf spParam.Value Is String Then
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstrConditions.Count > 0 Then
                ' Conditions are joined with AND, and no parameters means no WHERE clause and
                ' every row returned.
                strCmd += " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            'Create the command object and connect the parameters to the query.
            dcCmd = New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)

            Using (dcCmd)
                dcCmd.Parameters.AddRange(aspParams)
                daAdapter = New SqlClient.SqlDataAdapter(dcCmd)
                Using (daAdapter)
                    ' The result is a new clsDstbRigs with the matches in its "tbRigs" table, and
                    ' nothing is merged into an existing dataset.
                    GetRecordLike = New clsDstbRigs
                    'Fill the data set
                    daAdapter.Fill(GetRecordLike, "tbRigs")
                End Using
            End Using

        Catch errCode As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in GetRecord.
            Throw
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.GetRecord: Error retrieving data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Function

    ''' <summary>
    ''' Delete a record from table "tbRigs" using the specified 
    ''' parameters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidRigID As System.Guid)

        ' Opens and disposes its own connection, so the delete runs outside any caller transaction
        ' and commits on its own.
        Try
            Dim strSQL As String = _
                "DELETE FROM [tbRigs] " & _
                "WHERE [RigID] = @RigID"
            Using cnDBConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                cnDBConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnDBConnection)
                    cmCommand.Parameters.AddWithValue("@RigID", guidRigID)
                    ' The affected-row count is ignored, so a RigID that matches no row completes
                    ' without error.
                    cmCommand.ExecuteNonQuery()
                End Using
                cnDBConnection.Close()
            End Using
        Catch errCode As System.Threading.ThreadAbortException
            ' Only a thread abort escapes unwrapped; any other failure becomes an
            ' ApplicationException carrying the original as InnerException.
            Throw
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.Delete: Error deleting data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table "tbRigs" using the specified 
    ''' parameters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidRigID As System.Guid)

        ' Uses the caller's connection, which must already be open. Because no transaction is set,
        ' SqlClient throws InvalidOperationException if that connection has a pending local
        ' transaction.
        Try
            Dim strSQL As String = _
                "DELETE FROM [tbRigs] " & _
                "WHERE [RigID] = @RigID"
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmCommand.Parameters.AddWithValue("@RigID", guidRigID)
                ' Zero affected rows, e.g. for an unknown RigID, is not treated as an error.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch errCode As System.Threading.ThreadAbortException
            Throw
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.Delete: Error deleting data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table "tbRigs" using the specified 
    ''' parameters using a transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidRigID As System.Guid)

        ' Runs within stTransaction, which must belong to scConnection; committing or rolling back
        ' is left to the caller.
        Try
            Dim strSQL As String = _
                "DELETE FROM [tbRigs] " & _
                "WHERE [RigID] = @RigID"
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.Parameters.AddWithValue("@RigID", guidRigID)
                ' The delete becomes permanent only when the caller commits stTransaction.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch errCode As System.Threading.ThreadAbortException
            Throw
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.Delete: Error deleting data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into table "tbRigs" using the 
    ''' specified parameters.
    ''' </summary>
    Friend Shared Sub InsertRig( _
    ByVal guidRigID As System.Guid, _
    ByVal blnIsActive As System.Nullable(Of Boolean), _
    ByVal dtCreatedDate As System.Nullable(Of Date))

        ' Writes only RigID, IsActive and CreatedDate; every other column gets whatever the table
        ' defines for omitted columns.
        Try
            Dim strSQL As String = _
                "INSERT INTO [tbRigs] ([RigID], [IsActive], [CreatedDate]) VALUES (@RigID, @IsActive, @CreatedDate)"
            Using cnDBConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                cnDBConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnDBConnection)
                    ' Explicit SqlDbType values fix the server types instead of letting SqlClient
                    ' infer them from the .NET values.
                    cmCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                    ' A Nullable without a value boxes to Nothing, and a parameter whose Value is
                    ' Nothing is not sent at all, so an explicit DBNull.Value is needed to store
                    ' SQL NULL.
                    If Not blnIsActive.HasValue Then
                        cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not dtCreatedDate.HasValue Then
                        cmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    cmCommand.ExecuteNonQuery()
                End Using
                cnDBConnection.Close()
            End Using
        Catch errCode As Exception
            ' Unlike the methods above, this catch also wraps a thread abort; server errors such
            ' as constraint violations surface here.
            Throw New ApplicationException("clsDbtbRigs.Insert: Error inserting record to table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Sub

    ''' <summary>
    ''' Gets the records needed to populate the Rig combo box
    ''' </summary>
    Friend Shared Function GetRigs() As DataTable

        ' Returns active rows whose ResourceType is exactly 'Piling Rig', ordered by RigName, for
        ' filling a combo box.
        Try
            Dim strSQL As String = _
                "SELECT r.[RigID], r.[RigName], r.[RigModel], r.Manufacturer, y.Address2 as [Address2], r.[ResourceID] FROM [tbRigs] as r LEFT OUTER JOIN [tbYards] as y ON r.LocationID=y.YardID "
            strSQL += " WHERE r.[IsActive] =1 AND r.[ResourceType] = 'Piling Rig' ORDER BY r.[RigName] ASC"
            Using cnDBConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                cnDBConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnDBConnection)
                    Using adBDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' A plain untyped table holding just the six selected columns, not the
                        ' typed clsDttbRigs.
                        GetRigs = New DataTable("tbRigs")
                        ' Fill creates the table's columns from the result set and opens and
                        ' closes the connection's state as needed, although it is already open
                        ' here.
                        adBDataAdapter.Fill(GetRigs)
                    End Using
                End Using
                ' Close is followed by Dispose at End Using, and both are harmless on a closed
                ' connection.
                cnDBConnection.Close()
            End Using
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.GetRigsTable: Error retrieving data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Function

    ''' <summary>
    ''' Gets the records needed for exporting to Excel
    ''' </summary>
    Friend Shared Function GetRigsForExporting() As DataTable

        ' Same filter as GetRigs, but it selects RegionName instead of Manufacturer and orders the
        ' rows for an export.
        Try
            Dim strSQL As String = _
                "SELECT r.[RigID], r.[RigName], r.[RigModel], y.Address2 as [Address2], y.RegionName, r.[ResourceID] FROM [tbRigs] as r "
            strSQL += " LEFT OUTER JOIN [tbYards] as y ON r.LocationID=y.YardID"
            ' Rows sort by RegionName first, then by RigModel within each region. SQL Server sorts
            ' NULLs first in ascending order, so rigs with no matching yard come at the top.
            strSQL += " WHERE r.[IsActive] =1 AND r.[ResourceType] = 'Piling Rig' ORDER BY y.RegionName ASC, r.[RigModel] ASC"
            Using cnDBConnection As New SqlClient.SqlConnection(mdlDeclaration.g_strConnectionString)
                cnDBConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnDBConnection)
                    Using adBDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        GetRigsForExporting = New DataTable("tbRigs")
                        ' The untyped table's columns come from the SELECT list, so changing the
                        ' query changes the exported columns.
                        adBDataAdapter.Fill(GetRigsForExporting)
                    End Using
                End Using
                cnDBConnection.Close()
            End Using
        Catch errCode As Exception
            'Oops.  Houston, we have a problem...
            Throw New ApplicationException("clsDbtbRigs.GetRigsTable: Error retrieving data from table ""tbRigs"": " & errCode.Message, errCode)
        End Try

    End Function

#End Region

End Class
