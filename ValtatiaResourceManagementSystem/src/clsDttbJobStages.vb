''' <summary>
''' Typed table and row classes for tbJobStages. The columns and their order follow the SELECT
''' lists of clsDbtbJobStages.
''' </summary>
Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Classes - Table, Row"

    ''' <summary>
    ''' Typed table for tbJobStages. JobStageID is required; every other column may be DBNull.
    ''' </summary>
    Friend Class clsDttbJobStages
        Inherits TypedTableBase(Of clsDrtbJobStages)

        ''' <summary>
        ''' The constructor names the table, then builds its columns between BeginInit and EndInit,
        ''' so the columns are set up as one initialization step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tbJobStages"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The columns are declared with GUID, Int32, String, DateTime, Decimal and Boolean types.
        ''' Only JobStageID has AllowDBNull set to False, so adding a row without it fails, while
        ''' every other column, including JobID, accepts DBNull.
        ''' </summary>
        Private Sub InitClass()
            MyBase.Columns.Add("JobStageID", GetType(System.Guid)).AllowDBNull = False
            MyBase.Columns.Add("JobID", GetType(System.Guid))
            MyBase.Columns.Add("StageNo", GetType(System.Int32))
            MyBase.Columns.Add("RigName", GetType(System.String))
            MyBase.Columns.Add("Manpower", GetType(System.Int32))
            MyBase.Columns.Add("Probability", GetType(System.Int32))
            MyBase.Columns.Add("StartDate", GetType(System.DateTime))
            MyBase.Columns.Add("FinishDate", GetType(System.DateTime))
            MyBase.Columns.Add("JobStatus", GetType(System.String))
            MyBase.Columns.Add("BudgetSale", GetType(System.Decimal))
            MyBase.Columns.Add("BudgetMargin", GetType(System.Decimal))
            MyBase.Columns.Add("BudgetPercent", GetType(System.Decimal))
            MyBase.Columns.Add("FCSale", GetType(System.Decimal))
            MyBase.Columns.Add("FCMargin", GetType(System.Decimal))
            MyBase.Columns.Add("FCPercent", GetType(System.Decimal))
            MyBase.Columns.Add("IsActive", GetType(System.Boolean))
            MyBase.Columns.Add("CreatedBy", GetType(System.Guid))
            MyBase.Columns.Add("ModifiedBy", GetType(System.Guid))
            MyBase.Columns.Add("CreatedDate", GetType(System.DateTime))
            MyBase.Columns.Add("ModifiedDate", GetType(System.DateTime))
        End Sub

        ''' <summary>
        ''' The table calls this for every new row, both from NewRow and when it is filled, so its
        ''' rows are clsDrtbJobStages instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbJobStages(builder)
        End Function

        ''' <summary>
        ''' This must name the same type that NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbJobStages)
        End Function

    End Class

    ''' <summary>
    ''' Typed row of tbJobStages; its columns are read by name.
    ''' </summary>
    Friend Class clsDrtbJobStages
        Inherits DataRow

        ''' <summary>
        ''' The constructor is Friend and takes the builder that the table passes in, so rows come
        ''' only from the table's NewRowFromBuilder and never stand alone.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

    End Class

#End Region

End Class
