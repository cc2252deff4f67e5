' Defines a typed in-memory locations table, its typed row, row-change event arguments, and a data
' set that holds the table and handles its own binary and XML serialization. The table creates
' nine columns and keeps references to them in fields. Each row reads and writes cells through
' those column objects rather than by name. Base DataTable row events are raised again as typed
' events that carry the typed row. The data set keeps a reference to its single table, and each
' path that rebuilds or reloads tables (deserialization, XML read, clone, table removal) calls
' InitVars afterwards so both the table reference and the table's column fields point at the live
' objects.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml

Partial Friend NotInheritable Class clsDbtbLocations

    Partial Friend Class clsDttbLocations
        Inherits Global.System.Data.TypedTableBase(Of clsDrtbLocations)

        ''' <summary>
        ''' Column references that InitClass fills when it creates the columns and InitVars fills by
        ''' name lookup. Every row accessor goes through these fields, so they must be rebound after
        ''' cloning or deserialization.
        ''' </summary>
        Private m_dcLocationID As Global.System.Data.DataColumn

        Private m_dcLocationName As Global.System.Data.DataColumn

        Private m_dcStreetAddress2 As Global.System.Data.DataColumn

        Private m_dcSuburb As Global.System.Data.DataColumn

        Private m_dcState As Global.System.Data.DataColumn

        Private m_dcPostCode As Global.System.Data.DataColumn

        ''' <summary>
        ''' Latitude and Longitude are Decimal columns, so coordinates keep their exact decimal
        ''' digits instead of binary floating-point approximations.
        ''' </summary>
        Private m_dcLatitude As Global.System.Data.DataColumn

        Private m_dcLongitude As Global.System.Data.DataColumn

        Private m_dcIsActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' Deserialization constructor: the base restores the columns from the serialized info, so
        ''' InitVars finds them by name instead of creating new ones.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub

        Public ReadOnly Property LocationIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcLocationID
            End Get
        End Property

        Public ReadOnly Property LocationNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcLocationName
            End Get
        End Property

        Public ReadOnly Property StreetAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcStreetAddress2
            End Get
        End Property

        Public ReadOnly Property SuburbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcSuburb
            End Get
        End Property

        Public ReadOnly Property StateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcState
            End Get
        End Property

        Public ReadOnly Property PostCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcPostCode
            End Get
        End Property

        Public ReadOnly Property LatitudeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcLatitude
            End Get
        End Property

        Public ReadOnly Property LongitudeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcLongitude
            End Get
        End Property

        Public ReadOnly Property IsActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property

        ''' <summary>
        ''' Reads Rows.Count directly, so rows marked Deleted but not yet accepted are still
        ''' counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row of this table a
        ''' clsDrtbLocations. An index outside 0 to Count-1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrtbLocations
            Get
                Return CType(Me.Rows(index),clsDrtbLocations)
            End Get
        End Property

        Public Event tbLocationsRowChanging As tbLocationsRowChangeEventHandler

        Public Event tbLocationsRowChanged As tbLocationsRowChangeEventHandler

        Public Event tbLocationsRowDeleting As tbLocationsRowChangeEventHandler

        Public Event tbLocationsRowDeleted As tbLocationsRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewtbLocationsRow on this table; Rows.Add throws if the row
        ''' already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddtbLocationsRow(ByVal row As clsDrtbLocations)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and fills a row in one step and returns it already attached. Because PostCode,
        ''' Latitude and Longitude are value-type parameters here, this overload cannot store DBNull
        ''' in them; the row's Set...Null methods do that after the add.
        ''' </summary>
        Public Overloads Function AddtbLocationsRow(ByVal LocationID As System.Guid, ByVal LocationName As String, ByVal StreetAddress2 As String, ByVal Suburb As String, ByVal State As String, ByVal PostCode As Integer, ByVal Latitude As Decimal, ByVal Longitude As Decimal, ByVal IsActive As Boolean) As clsDrtbLocations
            Dim rowtbLocationsRow As clsDrtbLocations = CType(Me.NewRow,clsDrtbLocations)
            ' Values are matched to columns by position, so this order must stay the same as the
            ' column order set up in InitClass: LocationID first, IsActive ninth.
            Dim columnValuesArray() As Object = New Object() {LocationID, LocationName, StreetAddress2, Suburb, State, PostCode, Latitude, Longitude, IsActive}
            rowtbLocationsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbLocationsRow)
            Return rowtbLocationsRow
        End Function

        ''' <summary>
        ''' The base clone copies the structure into a new instance obtained through CreateInstance.
        ''' InitVars then points the copy's column fields at the copy's own columns, so its rows
        ''' don't read through the source table's column objects.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDttbLocations = CType(MyBase.Clone,clsDttbLocations)
            cln.InitVars
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this whenever it needs a new instance, so copies made by Clone are
        ''' still of this typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDttbLocations()
        End Function

        ''' <summary>
        ''' Columns(name) returns Nothing for a name that isn't present, so a renamed or missing
        ''' column leaves its field Nothing. The error then appears only when a row accessor uses
        ''' that field.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcLocationID = MyBase.Columns("LocationID")
            Me.m_dcLocationName = MyBase.Columns("LocationName")
            Me.m_dcStreetAddress2 = MyBase.Columns("StreetAddress2")
            Me.m_dcSuburb = MyBase.Columns("Suburb")
            Me.m_dcState = MyBase.Columns("State")
            Me.m_dcPostCode = MyBase.Columns("PostCode")
            Me.m_dcLatitude = MyBase.Columns("Latitude")
            Me.m_dcLongitude = MyBase.Columns("Longitude")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch. Only LocationID and IsActive reject DBNull; the other
        ''' seven columns accept it, and the row type gives those seven Is...Null and Set...Null
        ''' helpers.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element makes the column serialize as a child element in XML rather than
            ' as an attribute.
            Me.m_dcLocationID = New Global.System.Data.DataColumn("LocationID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLocationID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcLocationID)
            Me.m_dcLocationName = New Global.System.Data.DataColumn("LocationName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLocationName.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcLocationName)
            Me.m_dcStreetAddress2 = New Global.System.Data.DataColumn("StreetAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcStreetAddress2.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcStreetAddress2)
            Me.m_dcSuburb = New Global.System.Data.DataColumn("Suburb", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcSuburb.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcSuburb)
            Me.m_dcState = New Global.System.Data.DataColumn("State", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcState.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcState)
            Me.m_dcPostCode = New Global.System.Data.DataColumn("PostCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPostCode.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcPostCode)
            Me.m_dcLatitude = New Global.System.Data.DataColumn("Latitude", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLatitude.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcLatitude)
            Me.m_dcLongitude = New Global.System.Data.DataColumn("Longitude", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLongitude.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcLongitude)
            Me.m_dcIsActive = New Global.System.Data.DataColumn("IsActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        ''' <summary>
        ''' Returns a detached row with column defaults. LocationID and IsActive must be given
        ''' values before the row is passed to AddtbLocationsRow, because both columns disallow
        ''' DBNull.
        ''' </summary>
        Public Function NewtbLocationsRow() As clsDrtbLocations
            Return CType(Me.NewRow,clsDrtbLocations)
        End Function

        ''' <summary>
        ''' NewRow calls this, which is what makes every row in the table typed; the casts in Item
        ''' and in the event overrides depend on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrtbLocations(builder)
        End Function

        ''' <summary>
        ''' The base class uses this type when it builds typed row arrays, for example from Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrtbLocations)
        End Function

        ''' <summary>
        ''' Base handlers run first. The typed event is raised only if the hidden backing field that
        ''' VB creates for the event has a subscriber.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tbLocationsRowChangedEvent) Is Nothing) Then
                RaiseEvent tbLocationsRowChanged(Me, New clsDttbLocationsRowChangeEventArgs(CType(e.Row,clsDrtbLocations), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the change is committed, so an exception thrown by a subscriber stops the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tbLocationsRowChangingEvent) Is Nothing) Then
                RaiseEvent tbLocationsRowChanging(Me, New clsDttbLocationsRowChangeEventArgs(CType(e.Row,clsDrtbLocations), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row is already in Deleted state here. Handlers that read its typed properties get an
        ''' exception, because the current values of a deleted row can't be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbLocationsRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbLocationsRowDeleted(Me, New clsDttbLocationsRowChangeEventArgs(CType(e.Row,clsDrtbLocations), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the deletion, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbLocationsRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbLocationsRowDeleting(Me, New clsDttbLocationsRowChangeEventArgs(CType(e.Row,clsDrtbLocations), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change at once, so no Deleted row is left
        ''' for a later update to pick up.
        ''' </summary>
        Public Sub RemovetbLocationsRow(ByVal row As clsDrtbLocations)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the four typed row events declared above.
        ''' </summary>
        Public Delegate Sub tbLocationsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbLocationsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row: each property goes through the column objects cached on the owning table, so it
    ''' relies on that table's InitVars having run.
    ''' </summary>
    Friend Class clsDrtbLocations
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, taken once at construction; a row stays with the table that created
        ''' it.
        ''' </summary>
        Private m_dttbLocations As clsDttbLocations

        ''' <summary>
        ''' Called only from NewRowFromBuilder; by then the builder has already set Me.Table, which
        ''' makes the cast valid.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbLocations = CType(Me.Table,clsDttbLocations)
        End Sub

        Public Property LocationID() As System.Guid
            Get
                ' There is no Try here because the column rejects DBNull. A fresh row that hasn't
                ' been given a LocationID holds DBNull, and this cast then throws a plain
                ' InvalidCastException.
                Return CType(Me(Me.m_dttbLocations.LocationIDColumn),Guid)
            End Get
            Set
                Me(Me.m_dttbLocations.LocationIDColumn) = value
            End Set
        End Property

        Public Property LocationName() As String
            Get
                ' A DBNull cell makes the cast fail. The InvalidCastException is thrown again as a
                ' StrongTypingException with the original as inner exception, so callers should
                ' test IsLocationNameNull before reading.
                Try 
                    Return CType(Me(Me.m_dttbLocations.LocationNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LocationName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.LocationNameColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull is true only for DBNull. An empty string counts as a value.
        ''' </summary>
        Public Function IsLocationNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.LocationNameColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which the property getter then reports as an exception; the other
        ''' nullable columns below follow the same pattern.
        ''' </summary>
        Public Sub SetLocationNameNull()
            Me(Me.m_dttbLocations.LocationNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property StreetAddress2() As String
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.StreetAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StreetAddress2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.StreetAddress2Column) = value
            End Set
        End Property

        Public Function IsStreetAddress2Null() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.StreetAddress2Column)
        End Function

        Public Sub SetStreetAddress2Null()
            Me(Me.m_dttbLocations.StreetAddress2Column) = Global.System.Convert.DBNull
        End Sub

        Public Property Suburb() As String
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.SuburbColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Suburb' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.SuburbColumn) = value
            End Set
        End Property

        Public Function IsSuburbNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.SuburbColumn)
        End Function

        Public Sub SetSuburbNull()
            Me(Me.m_dttbLocations.SuburbColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property State() As String
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.StateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'State' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.StateColumn) = value
            End Set
        End Property

        Public Function IsStateNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.StateColumn)
        End Function

        Public Sub SetStateNull()
            Me(Me.m_dttbLocations.StateColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' PostCode is held as an Integer, so a code written with a leading zero such as 0800 is
        ''' stored and returned as 800.
        ''' </summary>
        Public Property PostCode() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.PostCodeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PostCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.PostCodeColumn) = value
            End Set
        End Property

        Public Function IsPostCodeNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.PostCodeColumn)
        End Function

        Public Sub SetPostCodeNull()
            Me(Me.m_dttbLocations.PostCodeColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null coordinate can't be returned as a Decimal, so the getter throws. Test
        ''' IsLatitudeNull or IsLongitudeNull first.
        ''' </summary>
        Public Property Latitude() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.LatitudeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Latitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.LatitudeColumn) = value
            End Set
        End Property

        Public Function IsLatitudeNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.LatitudeColumn)
        End Function

        Public Sub SetLatitudeNull()
            Me(Me.m_dttbLocations.LatitudeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property Longitude() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dttbLocations.LongitudeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Longitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbLocations.LongitudeColumn) = value
            End Set
        End Property

        Public Function IsLongitudeNull() As Boolean
            Return Me.IsNull(Me.m_dttbLocations.LongitudeColumn)
        End Function

        Public Sub SetLongitudeNull()
            Me(Me.m_dttbLocations.LongitudeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                ' Like LocationID, this column rejects DBNull and has no null helpers. Reading it
                ' before it has been set throws InvalidCastException from the cast.
                Return CType(Me(Me.m_dttbLocations.IsActiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dttbLocations.IsActiveColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDttbLocationsRowChangeEventArgs
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' The row and action are captured when the event is raised; Action tells handlers whether
        ''' the row was added, changed, deleted, committed and so on.
        ''' </summary>
        Private eventRow As clsDrtbLocations

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrtbLocations, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbLocations
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class

''' <summary>
''' Typed data set holding one locations table. It keeps a direct reference to that table and takes
''' over XML and binary serialization so the table comes back typed.
''' </summary>
Friend Class clsDstbLocations
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Refreshed by InitVars. It is Nothing whenever no table named tbLocations is present.
    ''' </summary>
    Private dttbLocations As clsDbtbLocations.clsDttbLocations

    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode. It starts as IncludeSchema, and
    ''' InitClass sets the same value again.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' BeginInit and EndInit bracket setup. The SchemaChanged handler is attached only after
    ''' InitClass has added the table, and it reacts only to removals.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Passing false stops the base constructor from building the schema itself, so this
    ''' constructor chooses the path. For binary payloads the base has already restored the tables,
    ''' so only the table field is refreshed; the column fields are left as they are.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' Non-binary payloads carry the schema as XML text under the XmlSchema entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With the schema included, the schema is first read into a plain DataSet. Its locations
        ' table is then wrapped in a typed table, the data-set settings are copied, and the rest
        ' is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            Dim schemaReader As Global.System.Xml.XmlTextReader = New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema))
            ' Clearing XmlResolver keeps the reader from fetching external resources referred to
            ' by the schema text.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)
            ' If the schema has no tbLocations table, no typed table is added and InitVars leaves
            ' dttbLocations as Nothing.
            If (Not (ds.Tables("tbLocations")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbLocations.clsDttbLocations(ds.Tables("tbLocations")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges is False and MissingSchemaAction.Add brings in any tables or columns
            ' from the read schema that are not already present.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' In the other mode, the schema is read straight into this instance.
            Dim schemaReader As Global.System.Xml.XmlTextReader = New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Loads the row data. It must come after the schema is in place, or the data would have no
        ' columns to fill.
        Me.GetSerializationData(info, context)
        ' Attached last, so building the tables above doesn't trigger SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Typed access to the single table; this is Nothing if the table was removed or never loaded.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property tbLocations() As clsDbtbLocations.clsDttbLocations
        Get
            Return Me.dttbLocations
        End Get
    End Property

    ''' <summary>
    ''' The override stores the mode in a field so that Clone and deserialization can carry it over
    ''' explicitly.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base collection only to hide it from designer serialization; it returns the same
    ''' collection.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base class calls this to rebuild the schema of a derived instance, using the same
    ''' InitClass path as the public constructor.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base copies the structure. InitVars then rebinds the copy's table field and column
    ''' fields, and the serialization mode is copied by hand because it is held in this class's own
    ''' field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As clsDstbLocations = CType(MyBase.Clone,clsDstbLocations)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from persisting the collections; the schema is carried by
    ''' the XML schema instead.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    ''' <summary>
    ''' Reads this data set from XML, choosing the same two paths as the deserialization
    ''' constructor.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first so that re-reading doesn't leave a second
            ' locations table beside the new one.
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("tbLocations")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbLocations.clsDttbLocations(ds.Tables("tbLocations")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an included schema, ReadXml loads into the existing typed table, and
            ' InitVars then refreshes the cached references.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes the schema to memory and parses it back, producing an XmlSchema object instead of
        ' text.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' Moves the stream back to the start after writing; otherwise the reader would begin at
        ' the end and find no schema.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Full refresh: the table field and, through the table, its column fields.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub

    ''' <summary>
    ''' With initTable False only the table field is refreshed; the binary deserialization path uses
    ''' this.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' A missing table yields Nothing. A table with that name that isn't the typed class makes
        ' this cast throw InvalidCastException.
        Me.dttbLocations = CType(MyBase.Tables("tbLocations"),clsDbtbLocations.clsDttbLocations)
        If (initTable = true) Then
            If (Not (Me.dttbLocations) Is Nothing) Then
                Me.dttbLocations.InitVars
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Sets the data-set name, prefix, namespace and constraint setting, then creates and adds
        ' the single typed table.
        Me.DataSetName = "tbLocations"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/tbLocations.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dttbLocations = New clsDbtbLocations.clsDttbLocations()
        MyBase.Tables.Add(Me.dttbLocations)
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from writing out the tbLocations property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializetbLocations() As Boolean
        Return false
    End Function

    ''' <summary>
    ''' Only removals matter: after a table is removed, InitVars resets the field, which becomes
    ''' Nothing if tbLocations itself was removed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type that accepts any content in this data set's namespace. It adds the
    ''' data set's schema to xs unless a byte-for-byte identical schema with the same target
    ''' namespace is already there.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDstbLocations = New clsDstbLocations()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas already registered under the same target namespace are compared.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' The second stream is emptied and reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths can't be identical, so the byte comparison is
                    ' skipped for them.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Both streams advance together until a byte differs or s1 ends. For two
                        ' 120-byte schemas that differ at byte 40, the loop stops with Position
                        ' 41, which isn't 120, so there is no match.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the existing schema is
                        ' reused and nothing is added.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early return above as well, so both memory streams are closed on
                ' every path.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' No identical schema was found (or none existed for the namespace), so this data set's
        ' schema is registered.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' A separate delegate type at data-set level with the same signature as the table's handler;
    ''' the two types can't be used in place of each other.
    ''' </summary>
    Public Delegate Sub tbLocationsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbtbLocations.clsDttbLocationsRowChangeEventArgs)

End Class
