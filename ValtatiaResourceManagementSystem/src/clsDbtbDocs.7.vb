' Defines a typed in-memory table of documents, its typed row and row-event classes, and a DataSet
' that holds one such table and serializes it in binary or XML form. Rows get their typed class
' through NewRowFromBuilder, and each typed row reads and writes through the column fields cached
' on its owning table. Those column fields are created by InitClass on fresh construction, but
' InitVars rebinds them by name after Clone or deserialization. The DataSet keeps its own
' reference to the table and rebinds it through InitVars whenever a table is removed or the schema
' is reloaded. Base row events are forwarded as typed events carrying the typed row.
Partial Friend NotInheritable Class clsDbtbDocs
    
    Friend Class clsDttbDocs
        Inherits TypedTableBase(Of clsDrtbDocs)
        
        Private m_dcDocID As DataColumn
        
        Private m_dcDocName As DataColumn
        
        Private m_dcDocData As DataColumn
        
        Private m_dcIsActive As DataColumn
        
        Public Sub New()
            MyBase.New
            ' This name must match the "tbDocs" lookups the DataSet uses in InitVars and in both
            ' deserialization paths, or its table reference ends up as Nothing.
            Me.TableName = "tbDocs"
            ' Columns are built between BeginInit and EndInit, so the table finishes initialising
            ' only once all four columns exist.
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies only table-level settings from a schema-loaded table; columns arrive later when
        ''' the DataSet merges that table in, and InitVars then binds them. The table passed in must
        ''' belong to a DataSet, because its settings are compared against table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' A setting is copied only when it differs from the DataSet's value, so settings that
            ' match the DataSet stay inherited rather than fixed on this table.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so InitClass is
        ''' skipped to avoid adding them twice, and InitVars only binds the fields to the restored
        ''' columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property DocIDColumn() As DataColumn
            Get
                Return Me.m_dcDocID
            End Get
        End Property
        
        Public ReadOnly Property DocNameColumn() As DataColumn
            Get
                Return Me.m_dcDocName
            End Get
        End Property
        
        Public ReadOnly Property DocDataColumn() As DataColumn
            Get
                Return Me.m_dcDocData
            End Get
        End Property
        
        Public ReadOnly Property IsActiveColumn() As DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every row in the collection, including rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbDocs
            Get
                ' The cast holds because NewRowFromBuilder makes every row this table creates a
                ' clsDrtbDocs; an index outside 0..Count-1 throws from the row collection.
                Return CType(Me.Rows(index),clsDrtbDocs)
            End Get
        End Property
        
        ''' <summary>
        ''' The typed events are raised by the OnRow* overrides below, after the base DataTable has
        ''' raised its own untyped events.
        ''' </summary>
        Public Event tbDocsRowChanging As tbDocsRowChangeEventHandler
        
        Public Event tbDocsRowChanged As tbDocsRowChangeEventHandler
        
        Public Event tbDocsRowDeleting As tbDocsRowChangeEventHandler
        
        Public Event tbDocsRowDeleted As tbDocsRowChangeEventHandler
        
        Public Overloads Sub AddtbDocsRow(ByVal row As clsDrtbDocs)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds a complete row in one call and returns it already attached to the table.
        ''' </summary>
        Public Overloads Function AddtbDocsRow(ByVal DocID As Guid, ByVal DocName As String, ByVal DocData() As Byte, ByVal IsActive As Boolean) As clsDrtbDocs
            Dim rowClsDrtbDocs As clsDrtbDocs =  CType(Me.NewRow,clsDrtbDocs)
            ' The array order must follow the column order set in InitClass: DocID, DocName,
            ' DocData, IsActive. Every column disallows nulls, so passing Nothing for the name or
            ' the data makes the add fail.
            Dim columnValuesArray() As Object = New Object() {DocID, DocName, DocData, IsActive}
            rowClsDrtbDocs.ItemArray = columnValuesArray
            Me.Rows.Add(rowClsDrtbDocs)
            Return rowClsDrtbDocs
        End Function
        
        Public Overrides Function Clone() As DataTable
            ' The base clone creates its instance through CreateInstance, and InitVars then looks
            ' up the clone's own columns by name so its column fields don't point at this table's
            ' columns.
            Dim cln As clsDttbDocs =  CType(MyBase.Clone,clsDttbDocs)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbDocs
        End Function
        
        ''' <summary>
        ''' Binds the column fields by name to columns that already exist. A name missing from
        ''' Columns leaves that field Nothing, and the matching row property then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcDocID = Me.Columns("DocID")
            Me.m_dcDocName = Me.Columns("DocName")
            Me.m_dcDocData = Me.Columns("DocData")
            Me.m_dcIsActive = Me.Columns("IsActive")
        End Sub
        
        ''' <summary>
        ''' Creates the schema for a fresh table: four non-nullable columns added in a fixed order
        ''' that the ItemArray in AddtbDocsRow depends on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcDocID = New DataColumn("DocID", GetType(Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcDocID.AllowDBNull = false
            Me.Columns.Add(Me.m_dcDocID)
            Me.m_dcDocName = New DataColumn("DocName", GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcDocName.AllowDBNull = false
            Me.Columns.Add(Me.m_dcDocName)
            Me.m_dcDocData = New DataColumn("DocData", GetType(Byte()), Nothing, System.Data.MappingType.Element)
            Me.m_dcDocData.AllowDBNull = false
            Me.Columns.Add(Me.m_dcDocData)
            Me.m_dcIsActive = New DataColumn("IsActive", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = false
            Me.Columns.Add(Me.m_dcIsActive)
        End Sub
        
        Public Function NewtbDocsRow() As clsDrtbDocs
            Return  CType(Me.NewRow,clsDrtbDocs)
        End Function
        
        ''' <summary>
        ''' The base NewRow calls this, which is how every row in this table becomes a clsDrtbDocs
        ''' and can be cast back safely in Item and the event overrides.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbDocs(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbDocs)
        End Function
        
        ''' <summary>
        ''' The base handlers run first, and the typed event args are built only when something has
        ''' subscribed to the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The field checked here is the backing delegate VB generates for the tbDocsRowChanged
            ' event, and it is Nothing when nothing has subscribed.
            If (Not (Me.tbDocsRowChangedEvent) Is Nothing) Then
                RaiseEvent tbDocsRowChanged(Me, New clsDttbDocsRowChangeEventArgs(CType(e.Row,clsDrtbDocs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tbDocsRowChangingEvent) Is Nothing) Then
                RaiseEvent tbDocsRowChanging(Me, New clsDttbDocsRowChangeEventArgs(CType(e.Row,clsDrtbDocs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbDocsRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbDocsRowDeleted(Me, New clsDttbDocsRowChangeEventArgs(CType(e.Row,clsDrtbDocs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbDocsRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbDocsRowDeleting(Me, New clsDttbDocsRowChangeEventArgs(CType(e.Row,clsDrtbDocs), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection outright instead of only marking it deleted as
        ''' DataRow.Delete does.
        ''' </summary>
        Public Sub RemovetbDocsRow(ByVal row As clsDrtbDocs)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' The signature shared by all four typed row events, so one handler can serve any of them.
        ''' </summary>
        Public Delegate Sub tbDocsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbDocsRowChangeEventArgs)
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrtbDocs
        Inherits DataRow
        
        ''' <summary>
        ''' The owning table is cached so each property reaches the column objects directly instead
        ''' of looking them up by name.
        ''' </summary>
        Private m_dttbDocs As clsDttbDocs
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Table is already set by the row builder, so the cast gives the typed table whose
            ' column fields the properties below use.
            Me.m_dttbDocs =  CType(Me.Table,clsDttbDocs)
        End Sub
        
        Public Property DocID() As Guid
            Get
                ' The value is read through the column object cached on the owning table, and a
                ' Nothing result gives a new Guid instead.
                Dim value As Object = Me(Me.m_dttbDocs.DocIDColumn)
                If (value Is Nothing) Then
                    Return New Guid()
                Else
                    Return CType(value,Guid)
                End If
            End Get
            Set
                Me(Me.m_dttbDocs.DocIDColumn) = value
            End Set
        End Property
        
        Public Property DocName() As String
            Get
                Return CType(Me(Me.m_dttbDocs.DocNameColumn),String)
            End Get
            Set
                Me(Me.m_dttbDocs.DocNameColumn) = value
            End Set
        End Property
        
        Public Property DocData() As Byte()
            Get
                ' Gives back the array stored in the row, so the caller sees the stored bytes as
                ' they are kept.
                Return CType(Me(Me.m_dttbDocs.DocDataColumn),Byte())
            End Get
            Set
                Me(Me.m_dttbDocs.DocDataColumn) = value
            End Set
        End Property
        
        Public Property IsActive() As Boolean
            Get
                Return CType(Me(Me.m_dttbDocs.IsActiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dttbDocs.IsActiveColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDttbDocsRowChangeEventArgs
        Inherits EventArgs
        
        ''' <summary>
        ''' Both fields are set once in the constructor and only read afterwards, so each event args
        ''' object describes one row and one action.
        ''' </summary>
        Private eventRow As clsDrtbDocs
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrtbDocs, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrtbDocs
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDstbDocs
    Inherits DataSet
    
    ''' <summary>
    ''' The typed table reference, reset by InitVars whenever the Tables collection is reloaded or
    ''' shrinks.
    ''' </summary>
    Private dttbDocs As clsDbtbDocs.clsDttbDocs
    ''' <summary>
    ''' Kept in its own field because SchemaSerializationMode is overridden below; it starts as
    ''' IncludeSchema.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        ' Schema handlers are attached after InitClass, so adding the table here doesn't call
        ' SchemaChanged.
        Me.InitClass
        Dim schemaChangedHandler As  _
            System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing false to the base constructor stops it from loading the schema and data itself,
        ' because the branches below decide how that is done.
        MyBase.New(info, context, false)
        ' In binary form the base has already restored the typed table, so InitVars(false) only
        ' picks up the reference without rebinding its columns, and the method returns before any
        ' XML handling.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As  _
                System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a plain DataSet so its tbDocs table can be wrapped in
            ' the typed class before it joins this DataSet.
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("tbDocs")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbDocs.clsDttbDocs(ds.Tables("tbDocs")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add lets the merge copy the columns from the schema-only table
            ' into the empty typed table; InitVars then binds the column fields to them.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' The row data is loaded only after the schema exists in either branch, so values land in
        ' matching columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As  _
            System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property tbDocs() As clsDbtbDocs.clsDttbDocs
        Get
            Return Me.dttbDocs
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Rebuilds the same default schema as the public constructor, so the derived DataSet starts
    ''' with its typed table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDstbDocs =  CType(MyBase.Clone,clsDstbDocs)
        cln.InitVars
        ' Base Clone makes a new instance whose mode field starts at IncludeSchema, so this copy
        ' keeps a non-default mode.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Tables and Relations are left out of designer serialization; the tbDocs property above
        ' is marked as Content instead.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' When the XML carries its own schema, the DataSet is cleared and the content is read into
        ' a plain DataSet, whose tbDocs table is wrapped in the typed class and whose rows are
        ' merged in.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("tbDocs")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbtbDocs.clsDttbDocs(ds.Tables("tbDocs")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Otherwise the XML is read straight into this DataSet, whose existing typed table
            ' takes the rows, and the references are rebound afterwards.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound after writing so XmlSchema.Read parses it from the start.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name, so it is Nothing if no table called "tbDocs" is present.
        Me.dttbDocs =  CType(MyBase.Tables("tbDocs"),clsDbtbDocs.clsDttbDocs)
        ' Passing false skips rebinding the table's columns, as in the binary path where the
        ' table's own serialization constructor has already bound them.
        If (initTable = true) Then
            If (Not (Me.dttbDocs) Is Nothing) Then
                Me.dttbDocs.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "tbDocs"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/tbDocs.xsd"
        ' With constraints enforced, the non-null column rules apply when rows are added or
        ' changed.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dttbDocs = New clsDbtbDocs.clsDttbDocs
        MyBase.Tables.Add(Me.dttbDocs)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializetbDocs() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals need handling: a removed table would otherwise stay referenced, and
        ' InitVars turns the reference into Nothing once the lookup fails.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDstbDocs = New clsDstbDocs
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas already in the set under the same target namespace are compared, one at a
        ' time, with this DataSet's schema by their serialized bytes.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' s2 is cleared before each candidate is written, so an earlier, longer schema
                    ' can't leave bytes behind.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length can't match, so the byte comparison runs only
                    ' when the two lengths are equal.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The loop stops at the first differing byte or at the end of s1. For
                        ' example, two 1200-byte schemas that first differ at byte 300 leave
                        ' Position at 300, not 1200, and the next candidate is tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end means every byte matched, so the type is returned
                        ' without adding a duplicate schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Both streams are closed whether the method returns early from the match or falls
                ' through.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no identical schema is in the set, so this DataSet's schema is added before
        ' the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub tbDocsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbtbDocs.clsDttbDocsRowChangeEventArgs)
End Class
