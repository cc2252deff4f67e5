Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbtbTasks

    Friend Class clsDttbTasks
        Inherits Global.System.Data.TypedTableBase(Of clsDrtbTasks)

        Private m_dcTaskID As Global.System.Data.DataColumn

        Private m_dcProjectKey As Global.System.Data.DataColumn

        Private m_dcTaskName As Global.System.Data.DataColumn

        Private m_dcTaskStartTime As Global.System.Data.DataColumn

        Private m_dcTaskDuration As Global.System.Data.DataColumn

        Private m_dcParentTaskID As Global.System.Data.DataColumn

        Private m_dcTaskPercentComplele As Global.System.Data.DataColumn

        Private m_dcAllProperties As Global.System.Data.DataColumn

        Private m_dcRigName As Global.System.Data.DataColumn

        Public Sub New()

            MyBase.New()
            Me.TableName = "tbTasks"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As Global.System.Data.DataTable)

            MyBase.New()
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
            Me.InitVars()
        End Sub

        Public ReadOnly Property TaskIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcTaskID
            End Get
        End Property

        Public ReadOnly Property ProjectKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcProjectKey
            End Get
        End Property

        Public ReadOnly Property TaskNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcTaskName
            End Get
        End Property

        Public ReadOnly Property TaskStartTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcTaskStartTime
            End Get
        End Property

        Public ReadOnly Property TaskDurationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcTaskDuration
            End Get
        End Property

        Public ReadOnly Property ParentTaskIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcParentTaskID
            End Get
        End Property

        Public ReadOnly Property TaskPercentCompleleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcTaskPercentComplele
            End Get
        End Property

        Public ReadOnly Property AllPropertiesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcAllProperties
            End Get
        End Property

        Public ReadOnly Property RigNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcRigName
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrtbTasks
            Get
                Return CType(Me.Rows(index), clsDrtbTasks)
            End Get
        End Property

        Public Event tbTasksRowChanging As tbTasksRowChangeEventHandler

        Public Event tbTasksRowChanged As tbTasksRowChangeEventHandler

        Public Event tbTasksRowDeleting As tbTasksRowChangeEventHandler

        Public Event tbTasksRowDeleted As tbTasksRowChangeEventHandler

        Public Overloads Sub AddtbTasksRow(ByVal row As clsDrtbTasks)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddtbTasksRow(ByVal TaskID As System.Guid, ByVal ProjectKey As String, ByVal TaskName As String, ByVal TaskStartTime As Date, ByVal TaskDuration As String, ByVal ParentTaskID As System.Guid, ByVal TaskPercentComplele As Integer, ByVal AllProperties() As Byte, ByVal RigName As String) As clsDrtbTasks
            Dim rowtbTasksRow As clsDrtbTasks = CType(Me.NewRow, clsDrtbTasks)
            Dim columnValuesArray() As Object = New Object() {TaskID, ProjectKey, TaskName, TaskStartTime, TaskDuration, ParentTaskID, TaskPercentComplele, AllProperties, RigName}
            rowtbTasksRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbTasksRow)
            Return rowtbTasksRow
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDttbTasks = CType(MyBase.Clone, clsDttbTasks)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDttbTasks()
        End Function

        Friend Sub InitVars()
            Me.m_dcTaskID = MyBase.Columns("TaskID")
            Me.m_dcProjectKey = MyBase.Columns("ProjectKey")
            Me.m_dcTaskName = MyBase.Columns("TaskName")
            Me.m_dcTaskStartTime = MyBase.Columns("TaskStartTime")
            Me.m_dcTaskDuration = MyBase.Columns("TaskDuration")
            Me.m_dcParentTaskID = MyBase.Columns("ParentTaskID")
            Me.m_dcTaskPercentComplele = MyBase.Columns("TaskPercentComplele")
            Me.m_dcAllProperties = MyBase.Columns("AllProperties")
            Me.m_dcRigName = MyBase.Columns("RigName")
        End Sub

        Private Sub InitClass()
            Me.m_dcTaskID = New Global.System.Data.DataColumn("TaskID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTaskID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTaskID)
            Me.m_dcProjectKey = New Global.System.Data.DataColumn("ProjectKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProjectKey.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProjectKey)
            Me.m_dcTaskName = New Global.System.Data.DataColumn("TaskName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTaskName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTaskName)
            Me.m_dcTaskStartTime = New Global.System.Data.DataColumn("TaskStartTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTaskStartTime.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTaskStartTime)
            Me.m_dcTaskDuration = New Global.System.Data.DataColumn("TaskDuration", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTaskDuration.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTaskDuration)
            Me.m_dcParentTaskID = New Global.System.Data.DataColumn("ParentTaskID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcParentTaskID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcParentTaskID)
            Me.m_dcTaskPercentComplele = New Global.System.Data.DataColumn("TaskPercentComplele", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTaskPercentComplele.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTaskPercentComplele)
            Me.m_dcAllProperties = New Global.System.Data.DataColumn("AllProperties", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcAllProperties.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcAllProperties)
            Me.m_dcRigName = New Global.System.Data.DataColumn("RigName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcRigName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRigName)
        End Sub

        Public Function NewtbTasksRow() As clsDrtbTasks
            Return CType(Me.NewRow, clsDrtbTasks)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrtbTasks(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrtbTasks)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tbTasksRowChangedEvent) Is Nothing) Then
                RaiseEvent tbTasksRowChanged(Me, New clsDttbTasksRowChangeEventArgs(CType(e.Row, clsDrtbTasks), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tbTasksRowChangingEvent) Is Nothing) Then
                RaiseEvent tbTasksRowChanging(Me, New clsDttbTasksRowChangeEventArgs(CType(e.Row, clsDrtbTasks), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbTasksRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbTasksRowDeleted(Me, New clsDttbTasksRowChangeEventArgs(CType(e.Row, clsDrtbTasks), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbTasksRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbTasksRowDeleting(Me, New clsDttbTasksRowChangeEventArgs(CType(e.Row, clsDrtbTasks), e.Action))
            End If
        End Sub

        Public Sub RemovetbTasksRow(ByVal row As clsDrtbTasks)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbTasksRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbTasksRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrtbTasks
        Inherits Global.System.Data.DataRow

        Private m_dttbTasks As clsDttbTasks

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbTasks = CType(Me.Table, clsDttbTasks)
        End Sub

        Public Property TaskID() As System.Guid
            Get
                Return CType(Me(Me.m_dttbTasks.TaskIDColumn), Global.System.Guid)
            End Get
            Set(ByVal value As Global.System.Guid)
                Me(Me.m_dttbTasks.TaskIDColumn) = value
            End Set
        End Property

        Public Property ProjectKey() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.ProjectKeyColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProjectKey' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbTasks.ProjectKeyColumn) = value
            End Set
        End Property

        Public Function IsProjectKeyNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.ProjectKeyColumn)
        End Function

        Public Sub SetProjectKeyNull()
            Me(Me.m_dttbTasks.ProjectKeyColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property TaskName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.TaskNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TaskName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbTasks.TaskNameColumn) = value
            End Set
        End Property

        Public Function IsTaskNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.TaskNameColumn)
        End Function

        Public Sub SetTaskNameNull()
            Me(Me.m_dttbTasks.TaskNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property TaskStartTime() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.TaskStartTimeColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TaskStartTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbTasks.TaskStartTimeColumn) = value
            End Set
        End Property

        Public Function IsTaskStartTimeNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.TaskStartTimeColumn)
        End Function

        Public Sub SetTaskStartTimeNull()
            Me(Me.m_dttbTasks.TaskStartTimeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property TaskDuration() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.TaskDurationColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TaskDuration' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbTasks.TaskDurationColumn) = value
            End Set
        End Property

        Public Function IsTaskDurationNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.TaskDurationColumn)
        End Function

        Public Sub SetTaskDurationNull()
            Me(Me.m_dttbTasks.TaskDurationColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property ParentTaskID() As System.Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.ParentTaskIDColumn), Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ParentTaskID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Global.System.Guid)
                Me(Me.m_dttbTasks.ParentTaskIDColumn) = value
            End Set
        End Property

        Public Function IsParentTaskIDNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.ParentTaskIDColumn)
        End Function

        Public Sub SetParentTaskIDNull()
            Me(Me.m_dttbTasks.ParentTaskIDColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property TaskPercentComplele() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.TaskPercentCompleleColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TaskPercentComplele' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dttbTasks.TaskPercentCompleleColumn) = value
            End Set
        End Property

        Public Function IsTaskPercentCompleleNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.TaskPercentCompleleColumn)
        End Function

        Public Sub SetTaskPercentCompleleNull()
            Me(Me.m_dttbTasks.TaskPercentCompleleColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property AllProperties() As Byte()
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.AllPropertiesColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AllProperties' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte())
                Me(Me.m_dttbTasks.AllPropertiesColumn) = value
            End Set
        End Property

        Public Function IsAllPropertiesNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.AllPropertiesColumn)
        End Function

        Public Sub SetAllPropertiesNull()
            Me(Me.m_dttbTasks.AllPropertiesColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property RigName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbTasks.RigNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RigName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbTasks.RigNameColumn) = value
            End Set
        End Property

        Public Function IsRigNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbTasks.RigNameColumn)
        End Function

        Public Sub SetRigNameNull()
            Me(Me.m_dttbTasks.RigNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDttbTasksRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrtbTasks

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrtbTasks, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbTasks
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
