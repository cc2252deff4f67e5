Option Strict On
Option Explicit On

''' <summary>
''' Typed table, row and row-change event classes for tbJobStages. The columns and their order
''' follow the SELECT lists of clsDbtbJobStages.
''' </summary>
Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Classes - Table, Row, RowChangeEventArgs"

    ''' <summary>
    ''' Typed table for tbJobStages. JobStageID is required; every other column may be DBNull.
    ''' </summary>
    Friend Class clsDttbJobStages
        Inherits TypedTableBase(Of clsDrtbJobStages)

#Region "DataColumns"

        Private m_dcJobStageID As DataColumn
        Private m_dcJobID As DataColumn
        Private m_dcStageNo As DataColumn
        Private m_dcRigName As DataColumn
        Private m_dcManpower As DataColumn
        Private m_dcProbability As DataColumn
        Private m_dcStartDate As DataColumn
        Private m_dcFinishDate As DataColumn
        Private m_dcJobStatus As DataColumn
        Private m_dcBudgetSale As DataColumn
        Private m_dcBudgetMargin As DataColumn
        Private m_dcBudgetPercent As DataColumn
        Private m_dcFCSale As DataColumn
        Private m_dcFCMargin As DataColumn
        Private m_dcFCPercent As DataColumn
        Private m_dcIsActive As DataColumn
        Private m_dcCreatedBy As DataColumn
        Private m_dcModifiedBy As DataColumn
        Private m_dcCreatedDate As DataColumn
        Private m_dcModifiedDate As DataColumn

#End Region

#Region "Events"

        Public Event tbJobStagesRowChanging As tbJobStagesRowChangeEventHandler
        Public Event tbJobStagesRowChanged As tbJobStagesRowChangeEventHandler
        Public Event tbJobStagesRowDeleting As tbJobStagesRowChangeEventHandler
        Public Event tbJobStagesRowDeleted As tbJobStagesRowChangeEventHandler

        Public Delegate Sub tbJobStagesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbJobStagesRowChangeEventArgs)

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbJobStages"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the settings of a table that belongs to a DataSet. Case sensitivity, locale and
        ''' namespace are copied only where they differ from that DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from serialized data; InitVars rebinds the
        ''' column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property JobStageIDColumn() As DataColumn
            Get
                Return Me.m_dcJobStageID
            End Get
        End Property

        Public ReadOnly Property JobIDColumn() As DataColumn
            Get
                Return Me.m_dcJobID
            End Get
        End Property

        Public ReadOnly Property StageNoColumn() As DataColumn
            Get
                Return Me.m_dcStageNo
            End Get
        End Property

        Public ReadOnly Property RigNameColumn() As DataColumn
            Get
                Return Me.m_dcRigName
            End Get
        End Property

        Public ReadOnly Property ManpowerColumn() As DataColumn
            Get
                Return Me.m_dcManpower
            End Get
        End Property

        Public ReadOnly Property ProbabilityColumn() As DataColumn
            Get
                Return Me.m_dcProbability
            End Get
        End Property

        Public ReadOnly Property StartDateColumn() As DataColumn
            Get
                Return Me.m_dcStartDate
            End Get
        End Property

        Public ReadOnly Property FinishDateColumn() As DataColumn
            Get
                Return Me.m_dcFinishDate
            End Get
        End Property

        Public ReadOnly Property JobStatusColumn() As DataColumn
            Get
                Return Me.m_dcJobStatus
            End Get
        End Property

        Public ReadOnly Property BudgetSaleColumn() As DataColumn
            Get
                Return Me.m_dcBudgetSale
            End Get
        End Property

        Public ReadOnly Property BudgetMarginColumn() As DataColumn
            Get
                Return Me.m_dcBudgetMargin
            End Get
        End Property

        Public ReadOnly Property BudgetPercentColumn() As DataColumn
            Get
                Return Me.m_dcBudgetPercent
            End Get
        End Property

        Public ReadOnly Property FCSaleColumn() As DataColumn
            Get
                Return Me.m_dcFCSale
            End Get
        End Property

        Public ReadOnly Property FCMarginColumn() As DataColumn
            Get
                Return Me.m_dcFCMargin
            End Get
        End Property

        Public ReadOnly Property FCPercentColumn() As DataColumn
            Get
                Return Me.m_dcFCPercent
            End Get
        End Property

        Public ReadOnly Property IsActiveColumn() As DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property

        Public ReadOnly Property CreatedByColumn() As DataColumn
            Get
                Return Me.m_dcCreatedBy
            End Get
        End Property

        Public ReadOnly Property ModifiedByColumn() As DataColumn
            Get
                Return Me.m_dcModifiedBy
            End Get
        End Property

        Public ReadOnly Property CreatedDateColumn() As DataColumn
            Get
                Return Me.m_dcCreatedDate
            End Get
        End Property

        Public ReadOnly Property ModifiedDateColumn() As DataColumn
            Get
                Return Me.m_dcModifiedDate
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbJobStages
            Get
                Return CType(Me.Rows(index), clsDrtbJobStages)
            End Get
        End Property

#End Region

#Region "Methods"

        Public Overloads Sub AddtbJobStagesRow(ByVal row As clsDrtbJobStages)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Adds a row from values given in the column order of InitClass.
        ''' </summary>
        Public Overloads Function AddtbJobStagesRow(ByVal JobStageID As Guid, ByVal JobID As Guid, ByVal StageNo As Integer, ByVal RigName As String, ByVal Manpower As Integer, ByVal Probability As Integer, ByVal StartDate As Date, ByVal FinishDate As Date, ByVal JobStatus As String, ByVal BudgetSale As Decimal, ByVal BudgetMargin As Decimal, ByVal BudgetPercent As Decimal, ByVal FCSale As Decimal, ByVal FCMargin As Decimal, ByVal FCPercent As Decimal, ByVal IsActive As Boolean, ByVal CreatedBy As Guid, ByVal ModifiedBy As Guid, ByVal CreatedDate As Date, ByVal ModifiedDate As Date) As clsDrtbJobStages
            Dim rowtbJobStagesRow As clsDrtbJobStages = CType(Me.NewRow, clsDrtbJobStages)
            Dim columnValuesArray() As Object = New Object() {JobStageID, JobID, StageNo, RigName, Manpower, Probability, StartDate, FinishDate, JobStatus, BudgetSale, BudgetMargin, BudgetPercent, FCSale, FCMargin, FCPercent, IsActive, CreatedBy, ModifiedBy, CreatedDate, ModifiedDate}
            rowtbJobStagesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbJobStagesRow)
            Return rowtbJobStagesRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbJobStages = CType(MyBase.Clone, clsDttbJobStages)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbJobStages
        End Function

        ''' <summary>
        ''' Column lookups are by name, so these strings must stay in step with InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcJobStageID = MyBase.Columns("JobStageID")
            Me.m_dcJobID = MyBase.Columns("JobID")
            Me.m_dcStageNo = MyBase.Columns("StageNo")
            Me.m_dcRigName = MyBase.Columns("RigName")
            Me.m_dcManpower = MyBase.Columns("Manpower")
            Me.m_dcProbability = MyBase.Columns("Probability")
            Me.m_dcStartDate = MyBase.Columns("StartDate")
            Me.m_dcFinishDate = MyBase.Columns("FinishDate")
            Me.m_dcJobStatus = MyBase.Columns("JobStatus")
            Me.m_dcBudgetSale = MyBase.Columns("BudgetSale")
            Me.m_dcBudgetMargin = MyBase.Columns("BudgetMargin")
            Me.m_dcBudgetPercent = MyBase.Columns("BudgetPercent")
            Me.m_dcFCSale = MyBase.Columns("FCSale")
            Me.m_dcFCMargin = MyBase.Columns("FCMargin")
            Me.m_dcFCPercent = MyBase.Columns("FCPercent")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
            Me.m_dcCreatedBy = MyBase.Columns("CreatedBy")
            Me.m_dcModifiedBy = MyBase.Columns("ModifiedBy")
            Me.m_dcCreatedDate = MyBase.Columns("CreatedDate")
            Me.m_dcModifiedDate = MyBase.Columns("ModifiedDate")
        End Sub

        Private Sub InitClass()
            Me.m_dcJobStageID = New System.Data.DataColumn("JobStageID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobStageID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcJobStageID)
            Me.m_dcJobID = New System.Data.DataColumn("JobID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobID)
            Me.m_dcStageNo = New System.Data.DataColumn("StageNo", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcStageNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcStageNo)
            Me.m_dcRigName = New System.Data.DataColumn("RigName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRigName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRigName)
            Me.m_dcManpower = New System.Data.DataColumn("Manpower", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcManpower.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcManpower)
            Me.m_dcProbability = New System.Data.DataColumn("Probability", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcProbability.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProbability)
            Me.m_dcStartDate = New System.Data.DataColumn("StartDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcStartDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcStartDate)
            Me.m_dcFinishDate = New System.Data.DataColumn("FinishDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcFinishDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcFinishDate)
            Me.m_dcJobStatus = New System.Data.DataColumn("JobStatus", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobStatus.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobStatus)
            Me.m_dcBudgetSale = New System.Data.DataColumn("BudgetSale", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcBudgetSale.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBudgetSale)
            Me.m_dcBudgetMargin = New System.Data.DataColumn("BudgetMargin", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcBudgetMargin.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBudgetMargin)
            Me.m_dcBudgetPercent = New System.Data.DataColumn("BudgetPercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcBudgetPercent.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBudgetPercent)
            Me.m_dcFCSale = New System.Data.DataColumn("FCSale", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcFCSale.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcFCSale)
            Me.m_dcFCMargin = New System.Data.DataColumn("FCMargin", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcFCMargin.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcFCMargin)
            Me.m_dcFCPercent = New System.Data.DataColumn("FCPercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcFCPercent.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcFCPercent)
            Me.m_dcIsActive = New System.Data.DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)
            Me.m_dcCreatedBy = New System.Data.DataColumn("CreatedBy", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreatedBy.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCreatedBy)
            Me.m_dcModifiedBy = New System.Data.DataColumn("ModifiedBy", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcModifiedBy.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcModifiedBy)
            Me.m_dcCreatedDate = New System.Data.DataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreatedDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCreatedDate)
            Me.m_dcModifiedDate = New System.Data.DataColumn("ModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcModifiedDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcModifiedDate)
        End Sub

        Public Function NewtbJobStagesRow() As clsDrtbJobStages
            Return CType(Me.NewRow, clsDrtbJobStages)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbJobStages(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbJobStages)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbJobStagesRowChanged(Me, New clsDttbJobStagesRowChangeEventArgs(CType(e.Row, clsDrtbJobStages), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbJobStagesRowChanging(Me, New clsDttbJobStagesRowChangeEventArgs(CType(e.Row, clsDrtbJobStages), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbJobStagesRowDeleted(Me, New clsDttbJobStagesRowChangeEventArgs(CType(e.Row, clsDrtbJobStages), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbJobStagesRowDeleting(Me, New clsDttbJobStagesRowChangeEventArgs(CType(e.Row, clsDrtbJobStages), e.Action))
        End Sub

        Public Sub RemovetbJobStagesRow(ByVal row As clsDrtbJobStages)
            Me.Rows.Remove(row)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Typed row of tbJobStages. Reading a nullable column that holds DBNull throws
    ''' StrongTypingException; test it first with the matching Is...Null function.
    ''' </summary>
    Friend Class clsDrtbJobStages
        Inherits DataRow

        Private m_dttbJobStages As clsDttbJobStages

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbJobStages = CType(Me.Table, clsDttbJobStages)
        End Sub

#Region "Properties"

        Public Property JobStageID() As Guid
            Get
                Return CType(Me(Me.m_dttbJobStages.JobStageIDColumn), Guid)
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbJobStages.JobStageIDColumn) = value
            End Set
        End Property

        Public Property JobID() As Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.JobIDColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'JobID' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbJobStages.JobIDColumn) = value
            End Set
        End Property

        Public Function IsJobIDNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.JobIDColumn)
        End Function

        Public Sub SetJobIDNull()
            Me(Me.m_dttbJobStages.JobIDColumn) = System.Convert.DBNull
        End Sub

        Public Property StageNo() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.StageNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StageNo' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dttbJobStages.StageNoColumn) = value
            End Set
        End Property

        Public Function IsStageNoNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.StageNoColumn)
        End Function

        Public Sub SetStageNoNull()
            Me(Me.m_dttbJobStages.StageNoColumn) = System.Convert.DBNull
        End Sub

        Public Property RigName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.RigNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RigName' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbJobStages.RigNameColumn) = value
            End Set
        End Property

        Public Function IsRigNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.RigNameColumn)
        End Function

        Public Sub SetRigNameNull()
            Me(Me.m_dttbJobStages.RigNameColumn) = System.Convert.DBNull
        End Sub

        Public Property Manpower() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.ManpowerColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Manpower' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dttbJobStages.ManpowerColumn) = value
            End Set
        End Property

        Public Function IsManpowerNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.ManpowerColumn)
        End Function

        Public Sub SetManpowerNull()
            Me(Me.m_dttbJobStages.ManpowerColumn) = System.Convert.DBNull
        End Sub

        Public Property Probability() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.ProbabilityColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Probability' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dttbJobStages.ProbabilityColumn) = value
            End Set
        End Property

        Public Function IsProbabilityNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.ProbabilityColumn)
        End Function

        Public Sub SetProbabilityNull()
            Me(Me.m_dttbJobStages.ProbabilityColumn) = System.Convert.DBNull
        End Sub

        Public Property StartDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.StartDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StartDate' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbJobStages.StartDateColumn) = value
            End Set
        End Property

        Public Function IsStartDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.StartDateColumn)
        End Function

        Public Sub SetStartDateNull()
            Me(Me.m_dttbJobStages.StartDateColumn) = System.Convert.DBNull
        End Sub

        Public Property FinishDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.FinishDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FinishDate' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbJobStages.FinishDateColumn) = value
            End Set
        End Property

        Public Function IsFinishDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.FinishDateColumn)
        End Function

        Public Sub SetFinishDateNull()
            Me(Me.m_dttbJobStages.FinishDateColumn) = System.Convert.DBNull
        End Sub

        Public Property JobStatus() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.JobStatusColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'JobStatus' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbJobStages.JobStatusColumn) = value
            End Set
        End Property

        Public Function IsJobStatusNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.JobStatusColumn)
        End Function

        Public Sub SetJobStatusNull()
            Me(Me.m_dttbJobStages.JobStatusColumn) = System.Convert.DBNull
        End Sub

        Public Property BudgetSale() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.BudgetSaleColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BudgetSale' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.BudgetSaleColumn) = value
            End Set
        End Property

        Public Function IsBudgetSaleNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.BudgetSaleColumn)
        End Function

        Public Sub SetBudgetSaleNull()
            Me(Me.m_dttbJobStages.BudgetSaleColumn) = System.Convert.DBNull
        End Sub

        Public Property BudgetMargin() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.BudgetMarginColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BudgetMargin' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.BudgetMarginColumn) = value
            End Set
        End Property

        Public Function IsBudgetMarginNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.BudgetMarginColumn)
        End Function

        Public Sub SetBudgetMarginNull()
            Me(Me.m_dttbJobStages.BudgetMarginColumn) = System.Convert.DBNull
        End Sub

        Public Property BudgetPercent() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.BudgetPercentColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BudgetPercent' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.BudgetPercentColumn) = value
            End Set
        End Property

        Public Function IsBudgetPercentNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.BudgetPercentColumn)
        End Function

        Public Sub SetBudgetPercentNull()
            Me(Me.m_dttbJobStages.BudgetPercentColumn) = System.Convert.DBNull
        End Sub

        Public Property FCSale() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.FCSaleColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FCSale' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.FCSaleColumn) = value
            End Set
        End Property

        Public Function IsFCSaleNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.FCSaleColumn)
        End Function

        Public Sub SetFCSaleNull()
            Me(Me.m_dttbJobStages.FCSaleColumn) = System.Convert.DBNull
        End Sub

        Public Property FCMargin() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.FCMarginColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FCMargin' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.FCMarginColumn) = value
            End Set
        End Property

        Public Function IsFCMarginNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.FCMarginColumn)
        End Function

        Public Sub SetFCMarginNull()
            Me(Me.m_dttbJobStages.FCMarginColumn) = System.Convert.DBNull
        End Sub

        Public Property FCPercent() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.FCPercentColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FCPercent' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dttbJobStages.FCPercentColumn) = value
            End Set
        End Property

        Public Function IsFCPercentNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.FCPercentColumn)
        End Function

        Public Sub SetFCPercentNull()
            Me(Me.m_dttbJobStages.FCPercentColumn) = System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsActive' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbJobStages.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbJobStages.IsActiveColumn) = System.Convert.DBNull
        End Sub

        Public Property CreatedBy() As Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.CreatedByColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreatedBy' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbJobStages.CreatedByColumn) = value
            End Set
        End Property

        Public Function IsCreatedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.CreatedByColumn)
        End Function

        Public Sub SetCreatedByNull()
            Me(Me.m_dttbJobStages.CreatedByColumn) = System.Convert.DBNull
        End Sub

        Public Property ModifiedBy() As Guid
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.ModifiedByColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ModifiedBy' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbJobStages.ModifiedByColumn) = value
            End Set
        End Property

        Public Function IsModifiedByNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.ModifiedByColumn)
        End Function

        Public Sub SetModifiedByNull()
            Me(Me.m_dttbJobStages.ModifiedByColumn) = System.Convert.DBNull
        End Sub

        Public Property CreatedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.CreatedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreatedDate' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbJobStages.CreatedDateColumn) = value
            End Set
        End Property

        Public Function IsCreatedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.CreatedDateColumn)
        End Function

        Public Sub SetCreatedDateNull()
            Me(Me.m_dttbJobStages.CreatedDateColumn) = System.Convert.DBNull
        End Sub

        Public Property ModifiedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbJobStages.ModifiedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ModifiedDate' in table 'tbJobStages' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbJobStages.ModifiedDateColumn) = value
            End Set
        End Property

        Public Function IsModifiedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStages.ModifiedDateColumn)
        End Function

        Public Sub SetModifiedDateNull()
            Me(Me.m_dttbJobStages.ModifiedDateColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

    Friend Class clsDttbJobStagesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrtbJobStages

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrtbJobStages, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbJobStages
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

#End Region

End Class
