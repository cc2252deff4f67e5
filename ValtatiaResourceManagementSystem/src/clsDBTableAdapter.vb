' Wraps a single jobs table in a typed DataSet. The row class exposes each column as a typed
' property, with checks and setters for null values. The event-args class carries a row and its
' DataRowAction to handlers of the delegate at the end. clsDstbJobs builds a DataSet holding one
' table named "tbJobs" and caches it in a field. It rebinds that field through InitVars after
' deserialization, XML reading, cloning or table removal, and supplies the XML schema used for
' serialization. The typed table and the row's m_dttbJobs reference are defined in other parts of
' these partial classes.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbtbJobs

    Partial Friend Class clsDrtbJobs
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Each column property follows the same pattern. The getter indexes the row by the column
        ''' object held in m_dttbJobs and casts the stored value. If the cell holds DBNull, the cast
        ''' throws InvalidCastException, which is rethrown as StrongTypingException with the
        ''' original exception kept as the inner exception. Callers that may meet empty cells should
        ''' call IsAddress1Null first.
        ''' </summary>
        Public Property Address1() As String
            Get
                Try
                    ' For example, a cell holding "12 High St" comes back unchanged, while a cell
                    ' set through SetAddress1Null makes this cast throw.
                    Return CType(Me(Me.m_dttbJobs.Address1Column), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Address1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The value is stored as given. A String argument cannot carry DBNull, so a null
                ' cell is written only through SetAddress1Null.
                Me(Me.m_dttbJobs.Address1Column) = Value
            End Set
        End Property
        Public Function IsAddress1Null() As Boolean
            ' Checks the cell itself rather than the typed getter, so it is the non-throwing way
            ' to test for an empty value.
            Return Me.IsNull(Me.m_dttbJobs.Address1Column)
        End Function

        Public Sub SetAddress1Null()
            ' Convert.DBNull is DBNull.Value. After this call, IsAddress1Null returns True and the
            ' Address1 getter throws StrongTypingException.
            Me(Me.m_dttbJobs.Address1Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Uses the same get/set/null-check pattern as Address1, bound to the Address2 column.
        ''' </summary>
        Public Property Address2() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.Address2Column), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Address2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.Address2Column) = Value
            End Set
        End Property
        Public Function IsAddress2Null() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.Address2Column)
        End Function

        Public Sub SetAddress2Null()
            Me(Me.m_dttbJobs.Address2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Northing and Easting are kept as strings. The getter returns the stored text unchanged
        ''' and no numeric parsing happens here.
        ''' </summary>
        Public Property Northing() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.NorthingColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Northing' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.NorthingColumn) = Value
            End Set
        End Property
        Public Function IsNorthingNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.NorthingColumn)
        End Function

        Public Sub SetNorthingNull()
            Me(Me.m_dttbJobs.NorthingColumn) = System.Convert.DBNull
        End Sub
        Public Property Easting() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.EastingColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Easting' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.EastingColumn) = Value
            End Set
        End Property
        Public Function IsEastingNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.EastingColumn)
        End Function

        Public Sub SetEastingNull()
            Me(Me.m_dttbJobs.EastingColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The manager and client columns below follow the same string pattern. Each has its own
        ''' Is...Null and Set...Null pair named after the column.
        ''' </summary>
        Public Property SalesManager() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.SalesManagerColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'SalesManager' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.SalesManagerColumn) = Value
            End Set
        End Property
        Public Function IsSalesManagerNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.SalesManagerColumn)
        End Function

        Public Sub SetSalesManagerNull()
            Me(Me.m_dttbJobs.SalesManagerColumn) = System.Convert.DBNull
        End Sub
        Public Property ProjectManager() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.ProjectManagerColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ProjectManager' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.ProjectManagerColumn) = Value
            End Set
        End Property
        Public Function IsProjectManagerNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.ProjectManagerColumn)
        End Function

        Public Sub SetProjectManagerNull()
            Me(Me.m_dttbJobs.ProjectManagerColumn) = System.Convert.DBNull
        End Sub
        Public Property ClientName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.ClientNameColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ClientName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.ClientNameColumn) = Value
            End Set
        End Property
        Public Function IsClientNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.ClientNameColumn)
        End Function

        Public Sub SetClientNameNull()
            Me(Me.m_dttbJobs.ClientNameColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' ProductType and JobStatus are plain strings. Nothing in this class limits them to a
        ''' fixed set of values.
        ''' </summary>
        Public Property ProductType() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.ProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ProductType' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.ProductTypeColumn) = Value
            End Set
        End Property
        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.m_dttbJobs.ProductTypeColumn) = System.Convert.DBNull
        End Sub
        Public Property JobStatus() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.JobStatusColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'JobStatus' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dttbJobs.JobStatusColumn) = Value
            End Set
        End Property
        Public Function IsJobStatusNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.JobStatusColumn)
        End Function

        Public Sub SetJobStatusNull()
            Me(Me.m_dttbJobs.JobStatusColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Unlike the other properties, IsLock has no Try block and no Is/Set null pair. A DBNull
        ''' cell therefore surfaces as the InvalidCastException raised by CType itself, not as a
        ''' StrongTypingException.
        ''' </summary>
        Public Property IsLock() As Boolean
            Get
                Return CType(Me(Me.m_dttbJobs.IsLockColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dttbJobs.IsLockColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' The null check for this column is named IsIsActiveNull because the pattern prefixes "Is"
        ''' to the column name.
        ''' </summary>
        Public Property IsActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dttbJobs.IsActiveColumn) = Value
            End Set
        End Property
        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbJobs.IsActiveColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guid is a value type, so this getter cannot return Nothing for an empty cell. An empty
        ''' cell makes it throw, and IsCreatedByNull is the only way to detect that case.
        ''' </summary>
        Public Property CreatedBy() As System.Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.CreatedByColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'CreatedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Guid)
                Me(Me.m_dttbJobs.CreatedByColumn) = Value
            End Set
        End Property
        Public Function IsCreatedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.CreatedByColumn)
        End Function

        Public Sub SetCreatedByNull()
            Me(Me.m_dttbJobs.CreatedByColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Date is also a value type. A DBNull cell throws here rather than yielding Date.MinValue.
        ''' </summary>
        Public Property CreatedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.CreatedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'CreatedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dttbJobs.CreatedDateColumn) = Value
            End Set
        End Property
        Public Function IsCreatedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.CreatedDateColumn)
        End Function

        Public Sub SetCreatedDateNull()
            Me(Me.m_dttbJobs.CreatedDateColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' ModifiedBy and ModifiedDate mirror CreatedBy and CreatedDate, with the same throwing
        ''' behaviour on DBNull.
        ''' </summary>
        Public Property ModifiedBy() As System.Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.ModifiedByColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ModifiedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Guid)
                Me(Me.m_dttbJobs.ModifiedByColumn) = Value
            End Set
        End Property
        Public Function IsModifiedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.ModifiedByColumn)
        End Function

        Public Sub SetModifiedByNull()
            Me(Me.m_dttbJobs.ModifiedByColumn) = System.Convert.DBNull
        End Sub
        Public Property ModifiedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobs.ModifiedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ModifiedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dttbJobs.ModifiedDateColumn) = Value
            End Set
        End Property
        Public Function IsModifiedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobs.ModifiedDateColumn)
        End Function

        Public Sub SetModifiedDateNull()
            Me(Me.m_dttbJobs.ModifiedDateColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction for a row-change notification. Both values are
    ''' set once in the constructor and exposed read-only.
    ''' </summary>
    Friend Class clsDttbJobsRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDbtbJobs.clsDrtbJobs

        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDbtbJobs.clsDrtbJobs, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDbtbJobs.clsDrtbJobs
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class
End Class

''' <summary>
''' A typed DataSet that holds the jobs table and keeps a typed reference to it. That reference must
''' be refreshed through InitVars whenever the Tables collection is rebuilt or changed.
''' </summary>
Friend Class clsDstbJobs
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed reference to the "tbJobs" table in MyBase.Tables. It becomes Nothing if that
    ''' table is removed and InitVars runs.
    ''' </summary>
    Private dttbJobs As clsDbtbJobs.clsDttbJobs

    ''' <summary>
    ''' Held in this class rather than the base, which is why Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Default construction: InitClass creates and adds the table, then collection-change handlers
    ''' are attached so a later table or relation removal rebinds the cached field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the setup so the property and table changes in InitClass
        ' are applied as one initialization.
        Me.BeginInit()
        Me.InitClass()
        ' The same handler is shared by both collections. SchemaChanged reacts only to Remove
        ' actions.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The base is called with False as its last argument so it does
    ''' not build the schema itself; this code rebuilds the typed table from the stored schema
    ''' instead.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In binary form the base already restored the tables. InitVars(False) only rebinds
        ' dttbJobs and skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is read as an XML string stored under the "XmlSchema" key of the
        ' serialization info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is loaded into a plain DataSet first so that "tbJobs" can
        ' be wrapped in the typed table class before its data arrives.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the stored schema has no "tbJobs" table, no typed table is added, and dttbJobs
            ' ends up Nothing after InitVars.
            If (Not (ds.Tables("tbJobs")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbJobs.clsDttbJobs(ds.Tables("tbJobs")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add copies over any other tables or relations from
            ' the schema that were not added above. The False argument means changes are not
            ' preserved.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Rebinds dttbJobs to the typed table just added and initializes it.
            Me.InitVars()
        Else
            ' Without an included schema, the schema string is read straight into this DataSet and
            ' no typed wrapping is done here.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, since it must fit the tables built
        ' above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, not a fresh lookup. It reflects the table collection only as of
    ''' the last InitVars call.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tbJobs() As clsDbtbJobs.clsDttbJobs
        Get
            Return Me.dttbJobs
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base Tables and Relations only to hide them from designer serialization. Both
    ''' still return the base collections.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Called by the base when it builds a derived instance. It repeats the same setup as the
    ''' default constructor, but without attaching the change handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' MyBase.Clone returns an instance of this class with a copied schema. InitVars then
        ' points the clone's cached field at its own "tbJobs" table.
        Dim cln As clsDstbJobs = CType(MyBase.Clone, clsDstbJobs)
        cln.InitVars()
        ' The mode lives in a private field that the base clone does not copy, so it is carried
        ' over here by hand.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False here and below keeps designers from persisting the tables, relations and
    ''' jobs table as separate content.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads XML into this DataSet. With IncludeSchema, existing content is cleared and "tbJobs" is
    ''' re-wrapped as the typed table, as in the deserialization constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset drops the current tables, so the typed table added below does not collide with
            ' an existing table of the same name.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("tbJobs")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbJobs.clsDttbJobs(ds.Tables("tbJobs")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the XML is read into the existing tables. InitVars then
            ' rebinds the field in case ReadXml changed the collection.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes this DataSet's schema to memory and parses it back as an XmlSchema object.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds to the start. Otherwise the reader would begin at the end of the written schema
        ' and find nothing to read.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' The common form, which rebinds the field and also initializes the typed table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType on a missing table gives Nothing. A table with that name that is not the typed
        ' class makes CType throw InvalidCastException.
        Me.dttbJobs = CType(MyBase.Tables("tbJobs"), clsDbtbJobs.clsDttbJobs)
        If (initTable = True) Then
            ' The Nothing check covers the case where "tbJobs" was removed, for example when
            ' SchemaChanged runs after a Remove.
            If (Not (Me.dttbJobs) Is Nothing) Then
                Me.dttbJobs.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the DataSet name, namespace and constraint enforcement, then creates the typed table
    ''' and adds it. This must run before InitVars can find the table by name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "tbJobs"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/tbJobs.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dttbJobs = New clsDbtbJobs.clsDttbJobs()
        MyBase.Tables.Add(Me.dttbJobs)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializetbJobs() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Rebinds dttbJobs whenever a table or relation is removed, so the tbJobs property does not
    ''' keep returning a table that is no longer in the collection.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Builds the complex type that represents this DataSet in a schema set, as a sequence holding
    ''' one xs:any in the DataSet's namespace. It adds the DataSet's own schema to xs unless an
    ''' identical one is already present.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDstbJobs = New clsDstbJobs()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas in the same target namespace are compared. If none exist, the schema is
        ' simply added.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                ' s1 holds this DataSet's schema bytes once. s2 is cleared and refilled for each
                ' candidate schema in the loop.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' A length mismatch skips the byte comparison. For example, 840 bytes against
                    ' 836 bytes means the schemas differ, so the loop moves on.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances while bytes match. On the first mismatch, s1.Position stops
                        ' short of s1.Length.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched. An equal schema is
                        ' already registered, so the type is returned without adding a duplicate.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed on every path, including the early return from inside
                ' the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no byte-identical schema with this namespace exists in xs.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events on the jobs table, receiving the typed row and
    ''' action through clsDttbJobsRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub tbJobsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbtbJobs.clsDttbJobsRowChangeEventArgs)
End Class
