Partial Friend NotInheritable Class clsDbtbRigs
Partial Friend Class clsDttbRigs
    Inherits TypedTableBase(Of clsDrtbRigs)

    ''' <summary>
    ''' Builds the schema. Only RigID and IsActive reject DBNull; every other column is nullable,
    ''' which is why the row class pairs those columns with IsNull and SetNull members and gives the
    ''' two required ones neither. Running this twice on the same table would throw, because Columns
    ''' already holds a column with each of these names.
    ''' </summary>
    Private Sub InitClass()
        'Initialize the columns and add the column objects to the column collection
        'Binding column for the [RigID] field
        Me.m_dcRigID = New DataColumn("RigID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
        ' RigID has no default value, so a new row holds DBNull here until the caller assigns one.
        ' Adding such a row to Rows fails because this column does not allow nulls.
        Me.m_dcRigID.AllowDBNull = False
        Me.Columns.Add(m_dcRigID)
        'Binding column for the [RigName] field
        Me.m_dcRigName = New DataColumn("RigName", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcRigName.AllowDBNull = True
        Me.Columns.Add(m_dcRigName)
        'Binding column for the [ResourceID] field
        Me.m_dcResourceID = New DataColumn("ResourceID", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcResourceID.AllowDBNull = True
        Me.Columns.Add(m_dcResourceID)
        'Binding column for the [ResourceType] field
        Me.m_dcResourceType = New DataColumn("ResourceType", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcResourceType.AllowDBNull = True
        Me.Columns.Add(m_dcResourceType)
        'Binding column for the [ResourceSubType] field
        Me.m_dcResourceSubType = New DataColumn("ResourceSubType", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcResourceSubType.AllowDBNull = True
        Me.Columns.Add(m_dcResourceSubType)
        'Binding column for the [Manufacturer] field
        Me.m_dcManufacturer = New DataColumn("Manufacturer", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcManufacturer.AllowDBNull = True
        Me.Columns.Add(m_dcManufacturer)
        'Binding column for the [RigModel] field
        Me.m_dcRigModel = New DataColumn("RigModel", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcRigModel.AllowDBNull = True
        Me.Columns.Add(m_dcRigModel)
        'Binding column for the [Torque] field
        Me.m_dcTorque = New DataColumn("Torque", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcTorque.AllowDBNull = True
        Me.Columns.Add(m_dcTorque)
        'Binding column for the [Yard] field
        Me.m_dcYard = New DataColumn("Yard", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        ' Yard is a nullable Boolean, so it has three states: True, False and DBNull. Callers must
        ' test IsYardNull before reading it.
        Me.m_dcYard.AllowDBNull = True
        Me.Columns.Add(m_dcYard)
        'Binding column for the [LocationID] field
        Me.m_dcLocationID = New DataColumn("LocationID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
        Me.m_dcLocationID.AllowDBNull = True
        Me.Columns.Add(m_dcLocationID)
        'Binding column for the [OperatingWeight] field
        Me.m_dcOperatingWeight = New DataColumn("OperatingWeight", GetType(System.Int16), Nothing, System.Data.MappingType.Element)
        ' OperatingWeight is Int16, so it only holds -32768 to 32767. A larger weight fails when
        ' it is converted to Int16, before it ever reaches the row.
        Me.m_dcOperatingWeight.AllowDBNull = True
        Me.Columns.Add(m_dcOperatingWeight)
        'Binding column for the [YearManufacture] field
        Me.m_dcYearManufacture = New DataColumn("YearManufacture", GetType(System.Int16), Nothing, System.Data.MappingType.Element)
        ' YearManufacture shares the Int16 range, which any four-digit year fits.
        Me.m_dcYearManufacture.AllowDBNull = True
        Me.Columns.Add(m_dcYearManufacture)
        'Binding column for the [DateInService] field
        Me.m_dcDateInService = New DataColumn("DateInService", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcDateInService.AllowDBNull = True
        Me.Columns.Add(m_dcDateInService)
        'Binding column for the [DateOutService] field
        Me.m_dcDateOutService = New DataColumn("DateOutService", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcDateOutService.AllowDBNull = True
        Me.Columns.Add(m_dcDateOutService)
        'Binding column for the [ResourceRate] field
        Me.m_dcResourceRate = New DataColumn("ResourceRate", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcResourceRate.AllowDBNull = True
        Me.Columns.Add(m_dcResourceRate)
        'Binding column for the [FuelRate] field
        Me.m_dcFuelRate = New DataColumn("FuelRate", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcFuelRate.AllowDBNull = True
        Me.Columns.Add(m_dcFuelRate)
        'Binding column for the [RigIndex] field
        Me.m_dcRigIndex = New DataColumn("RigIndex", GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcRigIndex.AllowDBNull = True
        Me.Columns.Add(m_dcRigIndex)
        'Binding column for the [StandardDepth] field
        Me.m_dcStandardDepth = New DataColumn("StandardDepth", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcStandardDepth.AllowDBNull = True
        Me.Columns.Add(m_dcStandardDepth)
        'Binding column for the [MaxDepth] field
        Me.m_dcMaxDepth = New DataColumn("MaxDepth", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcMaxDepth.AllowDBNull = True
        Me.Columns.Add(m_dcMaxDepth)
        'Binding column for the [IsActive] field
        Me.m_dcIsActive = New DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        ' IsActive, like RigID, must be assigned before the row is added to the table. A fresh row
        ' holds DBNull here until then.
        Me.m_dcIsActive.AllowDBNull = False
        Me.Columns.Add(m_dcIsActive)
        'Binding column for the [CreatedDate] field
        Me.m_dcCreatedDate = New DataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcCreatedDate.AllowDBNull = True
        Me.Columns.Add(m_dcCreatedDate)
        'Binding column for the [ModifiedDate] field
        Me.m_dcModifiedDate = New DataColumn("ModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcModifiedDate.AllowDBNull = True
        Me.Columns.Add(m_dcModifiedDate)
    End Sub
    'Build a new row base on the existing schema of the data table
    Public Function NewtbRigsRow() As clsDrtbRigs
        ' NewRow returns a detached row with this schema, and the row joins the table only after
        ' Rows.Add. The cast holds because NewRowFromBuilder always builds a clsDrtbRigs.
        Return CType(Me.NewRow(), clsDrtbRigs)
    End Function
    'Override the method to create a new data row
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Every row this table creates, whether from NewRow, Rows.Add with values or a load, goes
        ' through here. That is what lets the typed casts in NewtbRigsRow and the event overrides
        ' succeed.
        Return New clsDrtbRigs(builder)
    End Function
    'Override the method to obtain the object type for row
    Protected Overrides Function GetRowType() As System.Type
        ' The base table uses this type when it creates arrays of rows, so it must match the class
        ' built in NewRowFromBuilder.
        Return GetType(clsDrtbRigs)
    End Function
    'Override the method to raise a row changed event
    Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
        ' The base call comes first, so handlers on the untyped RowChanged event run before the
        ' typed tbRigsRowChanged handlers. Checking the event's backing field skips building event
        ' arguments when no handler is attached.
        MyBase.OnRowChanged(e)
        If (Not (Me.tbRigsRowChangedEvent) Is Nothing) Then
            RaiseEvent tbRigsRowChanged(Me, New clsDttbRigsRowChangeEventArgs(CType(e.Row, clsDrtbRigs), e.Action))
        End If
    End Sub
    'Override the method to raise a row changing event
    Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
        ' Changing and Deleting are raised before the change is applied, and an exception thrown
        ' by a handler propagates out and stops the change.
        MyBase.OnRowChanging(e)
        If (Not (Me.tbRigsRowChangingEvent) Is Nothing) Then
            RaiseEvent tbRigsRowChanging(Me, New clsDttbRigsRowChangeEventArgs(CType(e.Row, clsDrtbRigs), e.Action))
        End If
    End Sub
    'Override the method to raise a row deleted event
    Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
        ' By the time this runs, reading the current values of the deleted row throws. Handlers
        ' that need its data should read the Original version.
        MyBase.OnRowDeleted(e)
        If (Not (Me.tbRigsRowDeletedEvent) Is Nothing) Then
            RaiseEvent tbRigsRowDeleted(Me, New clsDttbRigsRowChangeEventArgs(CType(e.Row, clsDrtbRigs), e.Action))
        End If
    End Sub
    'Override the method to raise a row deleting event
    Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)
        If (Not (Me.tbRigsRowDeletingEvent) Is Nothing) Then
            RaiseEvent tbRigsRowDeleting(Me, New clsDttbRigsRowChangeEventArgs(CType(e.Row, clsDrtbRigs), e.Action))
        End If
    End Sub
    'Remove the deleted row from the data table
    Public Sub RemovetbRigsRow(ByVal row As clsDrtbRigs)
        ' Rows.Remove drops the row outright and leaves it detached. Unlike Delete on the row, it
        ' leaves no Deleted row behind for a later update to send to the database.
        Me.Rows.Remove(row)
    End Sub
    'Handle the row changed event
    'Handle the row changing event
    'Handle the row deleted event
    'Handle the row deleting event

    'Delegate for the row change events
    Public Delegate Sub tbRigsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbRigsRowChangeEventArgs)

End Class

'Strong typed data row class
Friend Class clsDrtbRigs
    Inherits DataRow

    ''' <summary>
    ''' This is cached at construction so each property reaches its column without recasting Table
    ''' on every access.
    ''' </summary>
    Private m_dttbRigs As clsDttbRigs

    ''' <summary>
    ''' Rows are built only by the table through DataRowBuilder. The builder ties the row to its
    ''' table, so Table is already set when the cast below runs and is always a clsDttbRigs.
    ''' </summary>
    Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
        Me.m_dttbRigs = CType(Me.Table, clsDttbRigs)
    End Sub
    'Define the RigID provider
    Public Property RigID() As System.Guid
        Get
            Dim objValue As Object
            ' There is no Try here because the column rejects DBNull once a row is in the table.
            ' Only a new row that has not yet been given a RigID reaches this cast with DBNull.
            ' That surfaces as a plain InvalidCastException rather than a StrongTypingException.
            objValue = Me(Me.m_dttbRigs.RigIDColumn)
            Return CType(objValue, System.Guid)
        End Get
        Set(ByVal Value As System.Guid)
            Me(Me.m_dttbRigs.RigIDColumn) = Value
        End Set
    End Property
    'Define the RigName provider
    Public Property RigName() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' DBNull cannot be cast to String, so reading a null RigName throws, and the catch
                ' rewraps that as a StrongTypingException. Check IsRigNameNull first whenever the
                ' column may be empty. An empty string is a value, not DBNull, and reads back
                ' normally. Every nullable column below follows this same pattern.
                Return CType(Me(Me.m_dttbRigs.RigNameColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'RigName' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.RigNameColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsRigNameNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.RigNameColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetRigNameNull()
        ' After this, IsRigNameNull returns True and the RigName getter throws.
        ' System.Convert.DBNull is the same object as DBNull.Value.
        Me(Me.m_dttbRigs.RigNameColumn) = System.Convert.DBNull
    End Sub

    'Define the ResourceID provider
    Public Property ResourceID() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.ResourceIDColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ResourceID' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.ResourceIDColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsResourceIDNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ResourceIDColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetResourceIDNull()
        Me(Me.m_dttbRigs.ResourceIDColumn) = System.Convert.DBNull
    End Sub

    'Define the ResourceType provider
    Public Property ResourceType() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.ResourceTypeColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ResourceType' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.ResourceTypeColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsResourceTypeNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ResourceTypeColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetResourceTypeNull()
        Me(Me.m_dttbRigs.ResourceTypeColumn) = System.Convert.DBNull
    End Sub

    'Define the ResourceSubType provider
    Public Property ResourceSubType() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.ResourceSubTypeColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ResourceSubType' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.ResourceSubTypeColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsResourceSubTypeNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ResourceSubTypeColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetResourceSubTypeNull()
        Me(Me.m_dttbRigs.ResourceSubTypeColumn) = System.Convert.DBNull
    End Sub

    'Define the Manufacturer provider
    Public Property Manufacturer() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.ManufacturerColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'Manufacturer' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.ManufacturerColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsManufacturerNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ManufacturerColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetManufacturerNull()
        Me(Me.m_dttbRigs.ManufacturerColumn) = System.Convert.DBNull
    End Sub

    'Define the RigModel provider
    Public Property RigModel() As String
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.RigModelColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'RigModel' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.RigModelColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsRigModelNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.RigModelColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetRigModelNull()
        Me(Me.m_dttbRigs.RigModelColumn) = System.Convert.DBNull
    End Sub

    'Define the Torque provider
    Public Property Torque() As Decimal
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' Decimal is a value type and cannot hold Nothing, so a null Torque throws here
                ' and never reads back as zero.
                Return CType(Me(Me.m_dttbRigs.TorqueColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'Torque' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Decimal)
            Me(Me.m_dttbRigs.TorqueColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsTorqueNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.TorqueColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetTorqueNull()
        Me(Me.m_dttbRigs.TorqueColumn) = System.Convert.DBNull
    End Sub

    'Define the Yard provider
    Public Property Yard() As Boolean
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.YardColumn), Boolean)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'Yard' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Me(Me.m_dttbRigs.YardColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsYardNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.YardColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetYardNull()
        Me(Me.m_dttbRigs.YardColumn) = System.Convert.DBNull
    End Sub

    'Define the LocationID provider
    Public Property LocationID() As System.Guid
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' LocationID reads through a local, as RigID does, but keeps the Try because this
                ' column allows DBNull. An unset location throws StrongTypingException and never
                ' comes back as Guid.Empty.
                Dim objValue As Object
                objValue = Me(Me.m_dttbRigs.LocationIDColumn)
                Return CType(objValue, System.Guid)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'LocationID' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As System.Guid)
            Me(Me.m_dttbRigs.LocationIDColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsLocationIDNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.LocationIDColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetLocationIDNull()
        Me(Me.m_dttbRigs.LocationIDColumn) = System.Convert.DBNull
    End Sub

    'Define the OperatingWeight provider
    Public Property OperatingWeight() As Int16
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.OperatingWeightColumn), Int16)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'OperatingWeight' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Int16)
            Me(Me.m_dttbRigs.OperatingWeightColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsOperatingWeightNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.OperatingWeightColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetOperatingWeightNull()
        Me(Me.m_dttbRigs.OperatingWeightColumn) = System.Convert.DBNull
    End Sub

    'Define the YearManufacture provider
    Public Property YearManufacture() As Int16
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.YearManufactureColumn), Int16)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'YearManufacture' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Int16)
            Me(Me.m_dttbRigs.YearManufactureColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsYearManufactureNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.YearManufactureColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetYearManufactureNull()
        Me(Me.m_dttbRigs.YearManufactureColumn) = System.Convert.DBNull
    End Sub

    'Define the DateInService provider
    Public Property DateInService() As Date
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' A null DateInService throws rather than returning Date.MinValue, so check
                ' IsDateInServiceNull before reading.
                Return CType(Me(Me.m_dttbRigs.DateInServiceColumn), Date)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'DateInService' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Date)
            Me(Me.m_dttbRigs.DateInServiceColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsDateInServiceNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.DateInServiceColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetDateInServiceNull()
        Me(Me.m_dttbRigs.DateInServiceColumn) = System.Convert.DBNull
    End Sub

    'Define the DateOutService provider
    Public Property DateOutService() As Date
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' Nothing in this row requires DateOutService to fall after DateInService, so
                ' callers must enforce any ordering between the two.
                Return CType(Me(Me.m_dttbRigs.DateOutServiceColumn), Date)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'DateOutService' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Date)
            Me(Me.m_dttbRigs.DateOutServiceColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsDateOutServiceNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.DateOutServiceColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetDateOutServiceNull()
        Me(Me.m_dttbRigs.DateOutServiceColumn) = System.Convert.DBNull
    End Sub

    'Define the ResourceRate provider
    Public Property ResourceRate() As Decimal
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' ResourceRate and FuelRate are Decimal, so amounts keep exact decimal places. For
                ' example, 0.1 plus 0.2 is exactly 0.3, which is not true of Double.
                Return CType(Me(Me.m_dttbRigs.ResourceRateColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ResourceRate' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Decimal)
            Me(Me.m_dttbRigs.ResourceRateColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsResourceRateNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ResourceRateColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetResourceRateNull()
        Me(Me.m_dttbRigs.ResourceRateColumn) = System.Convert.DBNull
    End Sub

    'Define the FuelRate provider
    Public Property FuelRate() As Decimal
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.FuelRateColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'FuelRate' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Decimal)
            Me(Me.m_dttbRigs.FuelRateColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsFuelRateNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.FuelRateColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetFuelRateNull()
        Me(Me.m_dttbRigs.FuelRateColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' RigIndex (User Defined)
    ''' </summary>
    Public Property RigIndex() As String
        Get
            ' RigIndex is a string column, so its values compare as text: "10" sorts before "9".
            ' Null handling here matches the other nullable columns.
            Try
                Return CType(Me(Me.m_dttbRigs.RigIndexColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'RigIndex' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As String)
            Me(Me.m_dttbRigs.RigIndexColumn) = Value
        End Set
    End Property
    Public Function IsRigIndexNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.RigIndexColumn)
    End Function
    Public Sub SetRigIndexNull()
        Me(Me.m_dttbRigs.RigIndexColumn) = System.Convert.DBNull
    End Sub

    'Define the StandardDepth provider
    Public Property StandardDepth() As Decimal
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.StandardDepthColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'StandardDepth' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Decimal)
            Me(Me.m_dttbRigs.StandardDepthColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsStandardDepthNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.StandardDepthColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetStandardDepthNull()
        Me(Me.m_dttbRigs.StandardDepthColumn) = System.Convert.DBNull
    End Sub

    'Define the MaxDepth provider
    Public Property MaxDepth() As Decimal
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' StandardDepth and MaxDepth are independent columns. Nothing here keeps
                ' StandardDepth at or below MaxDepth.
                Return CType(Me(Me.m_dttbRigs.MaxDepthColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'MaxDepth' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Decimal)
            Me(Me.m_dttbRigs.MaxDepthColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsMaxDepthNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.MaxDepthColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetMaxDepthNull()
        Me(Me.m_dttbRigs.MaxDepthColumn) = System.Convert.DBNull
    End Sub

    'Define the IsActive provider
    Public Property IsActive() As Boolean
        Get
            ' There is no Try and no IsActiveNull because the column rejects DBNull once the row
            ' is in the table. Reading a fresh, unadded row before assigning IsActive throws
            ' InvalidCastException.
            Return CType(Me(Me.m_dttbRigs.IsActiveColumn), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me(Me.m_dttbRigs.IsActiveColumn) = Value
        End Set
    End Property

    'Define the CreatedDate provider
    Public Property CreatedDate() As Date
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                ' CreatedDate and ModifiedDate are plain nullable columns. Nothing in this table
                ' fills them in when a row is added or changed.
                Return CType(Me(Me.m_dttbRigs.CreatedDateColumn), Date)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'CreatedDate' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Date)
            Me(Me.m_dttbRigs.CreatedDateColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsCreatedDateNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.CreatedDateColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetCreatedDateNull()
        Me(Me.m_dttbRigs.CreatedDateColumn) = System.Convert.DBNull
    End Sub

    'Define the ModifiedDate provider
    Public Property ModifiedDate() As Date
        Get
            '  Note: Prevent exception when accessing NULL value and the STRICT compiler option ON
            Try
                Return CType(Me(Me.m_dttbRigs.ModifiedDateColumn), Date)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ModifiedDate' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal Value As Date)
            Me(Me.m_dttbRigs.ModifiedDateColumn) = Value
        End Set
    End Property
    'Indication of whether the column value is DBNull
    Public Function IsModifiedDateNull() As Boolean
        Return Me.IsNull(Me.m_dttbRigs.ModifiedDateColumn)
    End Function
    'Set the column value to DBNull
    Public Sub SetModifiedDateNull()
        Me(Me.m_dttbRigs.ModifiedDateColumn) = System.Convert.DBNull
    End Sub

End Class

'Define the row change event argument
Friend Class clsDttbRigsRowChangeEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Carries the typed row and its action to tbRigs event handlers. Both are fixed at
    ''' construction and exposed read-only.
    ''' </summary>
    Private eventRow As clsDrtbRigs
    Private eventAction As DataRowAction

    ''' <summary>
    ''' The action is passed through unchanged from the base event, for example DataRowAction.Add,
    ''' Change or Delete.
    ''' </summary>
    Public Sub New(ByVal row As clsDrtbRigs, ByVal action As DataRowAction)
        MyBase.New()
        Me.eventRow = row
        Me.eventAction = action
    End Sub
    'Provide a row value
    Public ReadOnly Property Row() As clsDrtbRigs
        Get
            Return Me.eventRow
        End Get
    End Property
    'Provide a row action value
    Public ReadOnly Property Action() As DataRowAction
        Get
            Return Me.eventAction
        End Get
    End Property
End Class

End Class
