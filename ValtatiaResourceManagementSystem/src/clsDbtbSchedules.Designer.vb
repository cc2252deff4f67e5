Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbtbSchedules
    
    Friend Class clsDttbSchedules
        Inherits Global.System.Data.TypedTableBase(Of clsDrtbSchedules)
        
        Private m_dcScheduleID As Global.System.Data.DataColumn
        
        Private m_dcJobStageID As Global.System.Data.DataColumn
        
        Private m_dcRigID As Global.System.Data.DataColumn
        
        Private m_dcRigName As Global.System.Data.DataColumn
        
        Private m_dcIsActive As Global.System.Data.DataColumn
        
        Private m_dcCreatedBy As Global.System.Data.DataColumn
        
        Private m_dcModifiedBy As Global.System.Data.DataColumn
        
        Private m_dcCreatedDate As Global.System.Data.DataColumn
        
        Private m_dcModifiedDate As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "tbSchedules"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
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
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property ScheduleIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcScheduleID
            End Get
        End Property
        
        Public ReadOnly Property JobStageIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcJobStageID
            End Get
        End Property
        
        Public ReadOnly Property RigIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcRigID
            End Get
        End Property
        
        Public ReadOnly Property RigNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcRigName
            End Get
        End Property
        
        Public ReadOnly Property IsActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property
        
        Public ReadOnly Property CreatedByColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcCreatedBy
            End Get
        End Property
        
        Public ReadOnly Property ModifiedByColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcModifiedBy
            End Get
        End Property
        
        Public ReadOnly Property CreatedDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcCreatedDate
            End Get
        End Property
        
        Public ReadOnly Property ModifiedDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcModifiedDate
            End Get
        End Property
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrtbSchedules
            Get
                Return CType(Me.Rows(index),clsDrtbSchedules)
            End Get
        End Property
        
        Public Event tbSchedulesRowChanging As tbSchedulesRowChangeEventHandler
        
        Public Event tbSchedulesRowChanged As tbSchedulesRowChangeEventHandler
        
        Public Event tbSchedulesRowDeleting As tbSchedulesRowChangeEventHandler
        
        Public Event tbSchedulesRowDeleted As tbSchedulesRowChangeEventHandler
        
        Public Overloads Sub AddtbSchedulesRow(ByVal row As clsDrtbSchedules)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddtbSchedulesRow(ByVal ScheduleID As System.Guid, ByVal JobStageID As System.Guid, ByVal RigID As System.Guid, ByVal RigName As String, ByVal IsActive As Boolean, ByVal CreatedBy As System.Guid, ByVal ModifiedBy As System.Guid, ByVal CreatedDate As Date, ByVal ModifiedDate As Date) As clsDrtbSchedules
            Dim rowtbSchedulesRow As clsDrtbSchedules = CType(Me.NewRow,clsDrtbSchedules)
            Dim columnValuesArray() As Object = New Object() {ScheduleID, JobStageID, RigID, RigName, IsActive, CreatedBy, ModifiedBy, CreatedDate, ModifiedDate}
            rowtbSchedulesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbSchedulesRow)
            Return rowtbSchedulesRow
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDttbSchedules = CType(MyBase.Clone,clsDttbSchedules)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDttbSchedules
        End Function
        
        Friend Sub InitVars()
            Me.m_dcScheduleID = MyBase.Columns("ScheduleID")
            Me.m_dcJobStageID = MyBase.Columns("JobStageID")
            Me.m_dcRigID = MyBase.Columns("RigID")
            Me.m_dcRigName = MyBase.Columns("RigName")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
            Me.m_dcCreatedBy = MyBase.Columns("CreatedBy")
            Me.m_dcModifiedBy = MyBase.Columns("ModifiedBy")
            Me.m_dcCreatedDate = MyBase.Columns("CreatedDate")
            Me.m_dcModifiedDate = MyBase.Columns("ModifiedDate")
        End Sub
        
        Private Sub InitClass()
            Me.m_dcScheduleID = New Global.System.Data.DataColumn("ScheduleID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcScheduleID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcScheduleID)
            Me.m_dcJobStageID = New Global.System.Data.DataColumn("JobStageID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcJobStageID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcJobStageID)
            Me.m_dcRigID = New Global.System.Data.DataColumn("RigID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcRigID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcRigID)
            Me.m_dcRigName = New Global.System.Data.DataColumn("RigName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcRigName.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcRigName)
            Me.m_dcIsActive = New Global.System.Data.DataColumn("IsActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcIsActive)
            Me.m_dcCreatedBy = New Global.System.Data.DataColumn("CreatedBy", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCreatedBy.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcCreatedBy)
            Me.m_dcModifiedBy = New Global.System.Data.DataColumn("ModifiedBy", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcModifiedBy.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcModifiedBy)
            Me.m_dcCreatedDate = New Global.System.Data.DataColumn("CreatedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCreatedDate.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcCreatedDate)
            Me.m_dcModifiedDate = New Global.System.Data.DataColumn("ModifiedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcModifiedDate.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcModifiedDate)
        End Sub
        
        Public Function NewtbSchedulesRow() As clsDrtbSchedules
            Return CType(Me.NewRow,clsDrtbSchedules)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrtbSchedules(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrtbSchedules)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbSchedulesRowChanged(Me, New clsDttbSchedulesRowChangeEventArgs(CType(e.Row,clsDrtbSchedules), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbSchedulesRowChanging(Me, New clsDttbSchedulesRowChangeEventArgs(CType(e.Row,clsDrtbSchedules), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbSchedulesRowDeleted(Me, New clsDttbSchedulesRowChangeEventArgs(CType(e.Row,clsDrtbSchedules), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbSchedulesRowDeleting(Me, New clsDttbSchedulesRowChangeEventArgs(CType(e.Row,clsDrtbSchedules), e.Action))
        End Sub
        
        Public Sub RemovetbSchedulesRow(ByVal row As clsDrtbSchedules)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub tbSchedulesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbSchedulesRowChangeEventArgs)
    End Class
    
    Friend Class clsDrtbSchedules
        Inherits Global.System.Data.DataRow
        
        Private m_dttbSchedules As clsDttbSchedules
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbSchedules = CType(Me.Table,clsDttbSchedules)
        End Sub
        
        Public Property ScheduleID() As System.Guid
            Get
                Return CType(Me(Me.m_dttbSchedules.ScheduleIDColumn),System.Guid)
            End Get
            Set
                Me(Me.m_dttbSchedules.ScheduleIDColumn) = value
            End Set
        End Property
        
        Public Property JobStageID() As System.Guid
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.JobStageIDColumn),System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'JobStageID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.JobStageIDColumn) = value
            End Set
        End Property
        
        Public Function IsJobStageIDNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.JobStageIDColumn)
        End Function
        
        Public Sub SetJobStageIDNull()
            Me(Me.m_dttbSchedules.JobStageIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property RigID() As System.Guid
            Get
                Return CType(Me(Me.m_dttbSchedules.RigIDColumn),System.Guid)
            End Get
            Set
                Me(Me.m_dttbSchedules.RigIDColumn) = value
            End Set
        End Property
        
        Public Property RigName() As String
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.RigNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RigName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.RigNameColumn) = value
            End Set
        End Property
        
        Public Function IsRigNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.RigNameColumn)
        End Function
        
        Public Sub SetRigNameNull()
            Me(Me.m_dttbSchedules.RigNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property IsActive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.IsActiveColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.IsActiveColumn) = value
            End Set
        End Property
        
        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.IsActiveColumn)
        End Function
        
        Public Sub SetIsActiveNull()
            Me(Me.m_dttbSchedules.IsActiveColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreatedBy() As System.Guid
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.CreatedByColumn),System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CreatedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.CreatedByColumn) = value
            End Set
        End Property
        
        Public Function IsCreatedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.CreatedByColumn)
        End Function
        
        Public Sub SetCreatedByNull()
            Me(Me.m_dttbSchedules.CreatedByColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ModifiedBy() As System.Guid
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.ModifiedByColumn),System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ModifiedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.ModifiedByColumn) = value
            End Set
        End Property
        
        Public Function IsModifiedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.ModifiedByColumn)
        End Function
        
        Public Sub SetModifiedByNull()
            Me(Me.m_dttbSchedules.ModifiedByColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreatedDate() As Date
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.CreatedDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CreatedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.CreatedDateColumn) = value
            End Set
        End Property
        
        Public Function IsCreatedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.CreatedDateColumn)
        End Function
        
        Public Sub SetCreatedDateNull()
            Me(Me.m_dttbSchedules.CreatedDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ModifiedDate() As Date
            Get
                Try 
                    Return CType(Me(Me.m_dttbSchedules.ModifiedDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ModifiedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbSchedules.ModifiedDateColumn) = value
            End Set
        End Property
        
        Public Function IsModifiedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbSchedules.ModifiedDateColumn)
        End Function
        
        Public Sub SetModifiedDateNull()
            Me(Me.m_dttbSchedules.ModifiedDateColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    Friend Class clsDttbSchedulesRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrtbSchedules
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrtbSchedules, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrtbSchedules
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
