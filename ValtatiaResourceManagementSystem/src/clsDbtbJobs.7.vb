' Reads active jobs from SQL Server for display, and defines a typed DataTable and DataRow pair
' for the tbJobs table. GetJobs builds one query that joins each job to per-job aggregates over
' its active stages. It adds a filter clause, with its bound parameter, only for each non-empty
' search argument, and returns an untyped DataTable whose column names are the bracketed aliases.
' clsDttbJobs creates the tbJobs schema in a fixed column order, and AddtbJobsRow's value array
' must follow that order. clsDrtbJobs reads columns through DataColumn fields held by its owning
' table, so InitClass or InitVars must set those fields before any row property is used.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Text
Imports System.Threading
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobs

#Region "Methods"

    ''' <summary>
    ''' Returns one row per active job whose name contains strJobName, narrowed by the other
    ''' arguments; an empty string turns a filter off. The last four arguments must not be Nothing,
    ''' because .Length is read on each of them, and a Nothing there ends in the
    ''' ApplicationException below. Example: GetJobs("Bridge", "", "North", "", "") matches names
    ''' like "%Bridge%" in region exactly "North", with any tender, product type and status.
    ''' </summary>
    Friend Shared Function GetJobs(ByVal strJobName As String, ByVal strTenderNo As String, ByVal strRegionName As String, ByVal strProductType As String, ByVal strJobStatus As String) As DataTable

        Try
            ' The query is assembled in a fixed order: select list, then the js0 to js7 LEFT
            ' JOINs, then WHERE, the optional AND clauses and ORDER BY. The optional filters
            ' reference js0, so they must come after the joins and before ORDER BY. Each js1 to
            ' js7 join is a per-JobID aggregate over active tbJobStages rows. Because all joins
            ' are LEFT JOINs, a job with no active stages still appears, with NULL dates, sums,
            ' status and plant number.
            Dim strSQL As String

            ' DISTINCT is needed because js0 yields one row per active stage, each carrying the
            ' same joined strings, so the join repeats a job once per stage until DISTINCT folds
            ' the copies together. Each percent column divides margin by sale and multiplies by
            ' 100. NULLIF turns a zero sale into NULL so the division gives NULL instead of an
            ' error, and ISNULL then reports 0. Margin 150 on sale 1000 gives 15; a sale of 0, or
            ' no active stages, gives 0.
            strSQL = "Select Distinct j.JobID, j.TenderNumber as [Tender Number], j.JobCode as [Project Number], j.JobName as [Project Name], j.[RegionName] as [Region], j.Address2 as [Site Address 2], " & _
                "js1.[MinStartDate] as [StartDate], js2.[MaxFinishDate] as [FinishDate], js0.[JobStatus] as [Status], js0.PlantNo as [Plant No], js3.[SumBudgetSale] as [BudgetSale], js4.[SumBudgetMargin] as [BudgetMargin], " & _
                "ISNULL(js4.[SumBudgetMargin]/ NULLIF(js3.[SumBudgetSale], 0) * 100, 0) as [BudgetPercent], js6.[SumFCSale] as [FCSale], js7.[SumFCMargin] as [FCMargin], ISNULL(js7.[SumFCMargin] / NULLIF(js6.[SumFCSale], 0) * 100, 0) as [FCPercent], j.SalesManager as [Regional Manager], j.ProjectManager as [Construction Manager], [ClientName] as [Client], [ProductType] as [Product Type], " & _
                "j.StateName as [State], j.Address1 as [Site Address 1], j.Easting, j.Northing, j.IsLock as [Admin Lock], " & _
                " j.IsActive, j.CreatedBy, j.ModifiedBy, j.CreatedDate, j.ModifiedDate" & _
                " FROM tbJobs as j"

            'JobStatus
            strSQL &= " LEFT JOIN (SELECT JobID, STUFF((SELECT distinct ', ' + JobStatus FROM [tbJobStages] WHERE IsActive =1  AND JobID=js.JobID FOR XML PATH(''), TYPE).value('.', 'nvarchar(max)') ,1,1,'') AS JobStatus, STUFF((SELECT distinct ', ' + RigName FROM [tbJobStages] WHERE IsActive =1  AND JobID=js.JobID FOR XML PATH(''), TYPE).value('.', 'nvarchar(max)') ,1,1,'') AS PlantNo FROM [tbJobStages] as js WHERE IsActive =1) " & _
                               " as js0 ON j.[JobID] = js0.[JobID]"

            'MinStartDate
            strSQL &= " LEFT JOIN (SELECT JobID, MIN(StartDate) as [MinStartDate] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js1 ON j.[JobID] = js1.[JobID]"
            'MaxFinishDate
            strSQL += " LEFT JOIN (SELECT JobID, MAX(FinishDate) as [MaxFinishDate] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js2 ON j.[JobID] = js2.[JobID]"
            'SumBudgetSale
            strSQL += " LEFT JOIN (SELECT JobID, SUM(BudgetSale) as [SumBudgetSale] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js3 ON j.[JobID] = js3.[JobID]"
            'SumBudgetMargin
            strSQL += " LEFT JOIN (SELECT JobID, SUM(BudgetMargin) as [SumBudgetMargin] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js4 ON j.[JobID] = js4.[JobID]"
            'FCSale
            strSQL += " LEFT JOIN (SELECT JobID, SUM(FCSale) as [SumFCSale] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js6 ON j.[JobID] = js6.[JobID]"
            'SumFCMargin
            strSQL += " LEFT JOIN (SELECT JobID, SUM(FCMargin) as [SumFCMargin] FROM tbJobStages WHERE IsActive=1 GROUP BY JobID) " & _
                                " as js7 ON j.[JobID] = js7.[JobID]"
            ' Rows with a null JobName always match, whatever the search text. An empty strJobName
            ' becomes "%%" and matches every non-null name. Any %, _ or [ typed in the search text
            ' acts as a LIKE wildcard.
            strSQL &= " WHERE j.IsActive=1 AND (j.JobName LIKE @JobName OR j.JobName is null)"

            ' Tender number and region must match exactly, while product type and status use
            ' contains-style LIKE patterns. Each clause added here must be paired with its
            ' AddWithValue below under the same condition, or SQL Server rejects the command with
            ' an undeclared variable error.
            If strTenderNo.Length > 0 Then
                strSQL &= " AND j.TenderNumber=@TenderNumber"
            End If
            If strRegionName.Length > 0 Then
                strSQL &= " AND j.RegionName=@RegionName"
            End If

            ' Product type is matched as a substring and, unlike the status text, is not trimmed,
            ' so spaces around the argument become part of the pattern.
            If strProductType.Length > 0 Then
                strSQL &= " AND j.ProductType like @ProductType"
            End If


            ' js0.JobStatus is a comma-separated list of the job's distinct active stage statuses,
            ' built with FOR XML PATH and STUFF. LIKE therefore matches when the text appears
            ' anywhere in that list, such as one status among several. Jobs with no active stages
            ' have a NULL list and are dropped whenever this filter is on.
            If strJobStatus.Length > 0 Then
                strSQL &= " AND js0.JobStatus like @JobStatus"
            End If


            ' Sorting uses the raw JobName, so jobs with a NULL name, which the name filter always
            ' admits, come first in SQL Server's ascending order.
            strSQL &= " ORDER BY j.JobName ASC"

            ' A new connection is opened for each call from the shared connection string and
            ' disposed by the Using block, so no connection outlives the call.
            Using objSQLConnection As New SqlConnection(g_strConnectionString)
                objSQLConnection.Open()
                ' Parameters bind by name, so their order need not follow the clause order;
                ' @JobName is always bound because its clause is always present.
                Using objSQLCmd As New SqlCommand(strSQL, objSQLConnection)
                    'Add parameter values
                    objSQLCmd.Parameters.AddWithValue("@JobName", "%" & strJobName & "%")

                    ' Each If below repeats the test that added the matching clause above.
                    If strTenderNo.Length > 0 Then
                        objSQLCmd.Parameters.AddWithValue("@TenderNumber", strTenderNo)
                    End If
                    If strRegionName.Length > 0 Then
                        objSQLCmd.Parameters.AddWithValue("@RegionName", strRegionName)
                    End If
                    If strProductType.Length > 0 Then
                        objSQLCmd.Parameters.AddWithValue("@ProductType", "%" & strProductType & "%")
                    End If

                    ' Only the status text is trimmed before being wrapped in %, so " Active "
                    ' searches for "%Active%".
                    If strJobStatus.Length > 0 Then
                        objSQLCmd.Parameters.AddWithValue("@JobStatus", "%" & strJobStatus.Trim & "%")
                    End If

                    'Fill dataset
                    Using objSQLDtAdp As New SqlDataAdapter(objSQLCmd)
                        ' Fill creates the table's columns from the result set, so they carry the
                        ' aliases above, such as "Tender Number", not the column layout of
                        ' clsDttbJobs.
                        Dim dtTable As New DataTable

                        objSQLDtAdp.Fill(dtTable)

                        ' Assigning to the function name sets the return value; the Using blocks
                        ' still dispose the adapter, command and connection on the way out.
                        GetJobs = dtTable

                    End Using

                End Using
                objSQLConnection.Close()
            End Using

        Catch ex As Exception
            ' Prefixes the method and table name to the message and keeps the original exception
            ' as InnerException. Every failure inside Try, including a Nothing argument, therefore
            ' reaches callers as an ApplicationException.
            Throw New ApplicationException("clsDbtbJobs.GetJobs: Error retrieving data from table ""tbJobs"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Classes - Table, Row, RowChangeEventArgs"

    ''' <summary>
    ''' Typed table for tbJobs with a fixed column layout, strongly typed rows and four row events
    ''' whose args carry the typed row. Row creation goes through NewRowFromBuilder, so each row the
    ''' table makes is a clsDrtbJobs.
    ''' </summary>
    Friend Class clsDttbJobs
        Inherits TypedTableBase(Of clsDrtbJobs)

#Region "DataColumns"

        ''' <summary>
        ''' Cached column references used by clsDrtbJobs properties. InitClass creates them on a
        ''' fresh table; InitVars looks them up by name when the columns already exist, as after
        ''' deserialization or cloning. Until one of these runs, they are Nothing.
        ''' </summary>
        Private m_dcJobID, m_dcJobCode, m_dcJobName, m_dcTenderNumber, m_dcRegionName, m_dcStateName, m_dcAddress1, m_dcAddress2, m_dcNorthing, m_dcEasting, m_dcSalesManager, m_dcProjectManager, m_dcClientName, m_dcProductType, m_dcJobStatus, m_dcIsLock, m_dcIsActive, m_dcCreatedBy, m_dcCreatedDate, m_dcModifiedBy, m_dcModifiedDate As DataColumn

#End Region

#Region "Constructors/Destructor"

        ''' <summary>
        ''' TableName is set before the columns are built, and BeginInit and EndInit bracket
        ''' InitClass so the column setup is treated as one initialisation.
        ''' </summary>
        Public Sub New()

            MyBase.New()

            Me.TableName = "tbJobs"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Copies case sensitivity, locale and namespace only where they differ from the owning
        ''' DataSet's values, so a table matching its DataSet keeps inheriting them. The source
        ''' table must belong to a DataSet, because table.DataSet is read directly. No columns are
        ''' created here and the column fields stay Nothing, so InitVars must run once columns are
        ''' present.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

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

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data; InitVars then binds
        ''' the cached fields to those restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            Me.InitVars()

        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property JobIDColumn() As DataColumn

            Get

                Return m_dcJobID

            End Get

        End Property

        Public ReadOnly Property JobCodeColumn() As DataColumn

            Get

                Return m_dcJobCode

            End Get

        End Property

        Public ReadOnly Property JobNameColumn() As DataColumn

            Get

                Return m_dcJobName

            End Get

        End Property

        Public ReadOnly Property TenderNumberColumn() As DataColumn

            Get

                Return m_dcTenderNumber

            End Get

        End Property

        Public ReadOnly Property RegionNameColumn() As DataColumn

            Get

                Return m_dcRegionName

            End Get

        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn

            Get

                Return m_dcStateName

            End Get

        End Property

        Public ReadOnly Property Address1Column() As DataColumn

            Get

                Return m_dcAddress1

            End Get

        End Property

        Public ReadOnly Property Address2Column() As DataColumn

            Get

                Return m_dcAddress2

            End Get

        End Property

        Public ReadOnly Property NorthingColumn() As DataColumn

            Get

                Return m_dcNorthing

            End Get

        End Property

        Public ReadOnly Property EastingColumn() As DataColumn

            Get

                Return m_dcEasting

            End Get

        End Property

        Public ReadOnly Property SalesManagerColumn() As DataColumn

            Get

                Return m_dcSalesManager

            End Get

        End Property

        Public ReadOnly Property ProjectManagerColumn() As DataColumn

            Get

                Return m_dcProjectManager

            End Get

        End Property

        Public ReadOnly Property ClientNameColumn() As DataColumn

            Get

                Return m_dcClientName

            End Get

        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn

            Get

                Return m_dcProductType

            End Get

        End Property

        Public ReadOnly Property JobStatusColumn() As DataColumn

            Get

                Return m_dcJobStatus

            End Get

        End Property

        Public ReadOnly Property IsLockColumn() As DataColumn

            Get

                Return m_dcIsLock

            End Get

        End Property

        Public ReadOnly Property IsActiveColumn() As DataColumn

            Get

                Return m_dcIsActive

            End Get

        End Property

        Public ReadOnly Property CreatedByColumn() As DataColumn

            Get

                Return m_dcCreatedBy

            End Get

        End Property

        Public ReadOnly Property CreatedDateColumn() As DataColumn

            Get

                Return m_dcCreatedDate

            End Get

        End Property

        Public ReadOnly Property ModifiedByColumn() As DataColumn

            Get

                Return m_dcModifiedBy

            End Get

        End Property

        Public ReadOnly Property ModifiedDateColumn() As DataColumn

            Get

                Return m_dcModifiedDate

            End Get

        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows whose RowState is Deleted but not yet
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer

            Get

                Return Me.Rows.Count

            End Get

        End Property

        ''' <summary>
        ''' Casts the indexed row to the typed row; an index outside 0 to Count - 1 throws from the
        ''' Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbJobs

            Get

                Return CType(Me.Rows(index), clsDrtbJobs)

            End Get

        End Property

#End Region

#Region "Events"

        ''' <summary>
        ''' These four events are raised by the OnRow overrides below, after the base DataTable's
        ''' own events.
        ''' </summary>
        Public Event tbJobsRowChanging As tbJobsRowChangeEventHandler

        Public Event tbJobsRowChanged As tbJobsRowChangeEventHandler

        Public Event tbJobsRowDeleting As tbJobsRowChangeEventHandler

        Public Event tbJobsRowDeleted As tbJobsRowChangeEventHandler

        ''' <summary>
        ''' One delegate serves all four events; the args carry the typed row and the DataRowAction.
        ''' </summary>
        Public Delegate Sub tbJobsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbJobsRowChangeEventArgs)

#End Region

#Region "Methods"

        ''' <summary>
        ''' Rows.Add expects a row built by this table, such as one from NewtbJobsRow, that is not
        ''' already in a table.
        ''' </summary>
        Public Overloads Sub AddtbJobsRow(ByVal row As clsDrtbJobs)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Values go in through ItemArray by position, so the array must follow InitClass's column
        ''' order exactly. Swapping Northing and Easting here would silently store each value in the
        ''' other's column, since both are strings. The Boolean, Guid and Date parameters cannot
        ''' carry DBNull, so rows added this way always have values in those columns.
        ''' </summary>
        Public Overloads Function AddtbJobsRow(ByVal JobID As System.Guid, ByVal JobCode As String, ByVal JobName As String, ByVal TenderNumber As String, ByVal RegionName As String, ByVal StateName As String, ByVal Address1 As String, ByVal Address2 As String, ByVal Northing As String, ByVal Easting As String, ByVal SalesManager As String, ByVal ProjectManager As String, ByVal ClientName As String, ByVal ProductType As String, ByVal JobStatus As String, ByVal IsLock As Boolean, ByVal IsActive As Boolean, ByVal CreatedBy As System.Guid, ByVal CreatedDate As Date, ByVal ModifiedBy As System.Guid, ByVal ModifiedDate As Date) As clsDrtbJobs

            Dim objRow As clsDrtbJobs = CType(Me.NewRow(), clsDrtbJobs)

            Dim objColumnArray() As Object = {JobID, JobCode, JobName, TenderNumber, RegionName, StateName, Address1, Address2, Northing, Easting, SalesManager, ProjectManager, ClientName, ProductType, JobStatus, IsLock, IsActive, CreatedBy, CreatedDate, ModifiedBy, ModifiedDate}

            objRow.ItemArray = objColumnArray

            Me.Rows.Add(objRow)

            Return objRow

        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the schema. InitVars
        ''' then points the copy's column fields at the copy's own columns, so its typed accessors
        ''' do not read the original's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable

            Dim dttbCloned As clsDttbJobs = CType(MyBase.Clone(), clsDttbJobs)
            dttbCloned.InitVars()

            Return dttbCloned

        End Function

        ''' <summary>
        ''' Base operations such as Clone and Copy call this, so the new table is a clsDttbJobs
        ''' rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable

            Return New clsDttbJobs()

        End Function

        ''' <summary>
        ''' Columns are looked up by name; a name missing from Columns leaves that field Nothing,
        ''' and row properties using it then fail.
        ''' </summary>
        Friend Sub InitVars()

            Me.m_dcJobID = MyBase.Columns("JobID")
            Me.m_dcJobCode = MyBase.Columns("JobCode")
            Me.m_dcJobName = MyBase.Columns("JobName")
            Me.m_dcTenderNumber = MyBase.Columns("TenderNumber")
            Me.m_dcRegionName = MyBase.Columns("RegionName")
            Me.m_dcStateName = MyBase.Columns("StateName")
            Me.m_dcAddress1 = MyBase.Columns("Address1")
            Me.m_dcAddress2 = MyBase.Columns("Address2")
            Me.m_dcNorthing = MyBase.Columns("Northing")
            Me.m_dcEasting = MyBase.Columns("Easting")
            Me.m_dcSalesManager = MyBase.Columns("SalesManager")
            Me.m_dcProjectManager = MyBase.Columns("ProjectManager")
            Me.m_dcClientName = MyBase.Columns("ClientName")
            Me.m_dcProductType = MyBase.Columns("ProductType")
            Me.m_dcJobStatus = MyBase.Columns("JobStatus")
            Me.m_dcIsLock = MyBase.Columns("IsLock")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
            Me.m_dcCreatedBy = MyBase.Columns("CreatedBy")
            Me.m_dcCreatedDate = MyBase.Columns("CreatedDate")
            Me.m_dcModifiedBy = MyBase.Columns("ModifiedBy")
            Me.m_dcModifiedDate = MyBase.Columns("ModifiedDate")

        End Sub

        ''' <summary>
        ''' Creates the 21 columns in the order AddtbJobsRow relies on. Only JobID and IsLock reject
        ''' DBNull; Northing and Easting are held as strings, not numbers.
        ''' </summary>
        Private Sub InitClass()

            Me.m_dcJobID = New DataColumn("JobID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcJobID)

            Me.m_dcJobCode = New DataColumn("JobCode", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobCode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobCode)

            Me.m_dcJobName = New DataColumn("JobName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobName)

            Me.m_dcTenderNumber = New DataColumn("TenderNumber", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTenderNumber.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTenderNumber)

            Me.m_dcRegionName = New DataColumn("RegionName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRegionName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRegionName)

            Me.m_dcStateName = New DataColumn("StateName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcStateName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcStateName)

            Me.m_dcAddress1 = New DataColumn("Address1", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcAddress1.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcAddress1)

            Me.m_dcAddress2 = New DataColumn("Address2", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcAddress2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcAddress2)

            Me.m_dcNorthing = New DataColumn("Northing", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcNorthing.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcNorthing)

            Me.m_dcEasting = New DataColumn("Easting", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEasting.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcEasting)

            Me.m_dcSalesManager = New DataColumn("SalesManager", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSalesManager.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSalesManager)

            Me.m_dcProjectManager = New DataColumn("ProjectManager", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcProjectManager.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProjectManager)

            Me.m_dcClientName = New DataColumn("ClientName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcClientName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcClientName)

            Me.m_dcProductType = New DataColumn("ProductType", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcProductType.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductType)

            Me.m_dcJobStatus = New DataColumn("JobStatus", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobStatus.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobStatus)

            Me.m_dcIsLock = New DataColumn("IsLock", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsLock.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcIsLock)

            Me.m_dcIsActive = New DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)

            Me.m_dcCreatedBy = New DataColumn("CreatedBy", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreatedBy.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCreatedBy)

            Me.m_dcCreatedDate = New DataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreatedDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCreatedDate)

            Me.m_dcModifiedBy = New DataColumn("ModifiedBy", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcModifiedBy.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcModifiedBy)

            Me.m_dcModifiedDate = New DataColumn("ModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcModifiedDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcModifiedDate)

        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema; it joins the table only when passed to
        ''' AddtbJobsRow.
        ''' </summary>
        Public Function NewtbJobsRow() As clsDrtbJobs

            Return CType(Me.NewRow(), clsDrtbJobs)

        End Function

        ''' <summary>
        ''' DataTable calls this for every new row, so NewRow, and rows loaded by Fill, come back as
        ''' clsDrtbJobs.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsDrtbJobs(builder)

        End Function

        ''' <summary>
        ''' Tells the base DataTable the row class to use when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsDrtbJobs)

        End Function

        ''' <summary>
        ''' The base call raises the plain RowChanged event first, then the typed event follows.
        ''' Testing the hidden backing field skips building the args when no handler is attached.
        ''' The cast holds because NewRowFromBuilder makes every row a clsDrtbJobs.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            If Not (Me.tbJobsRowChangedEvent Is Nothing) Then

                RaiseEvent tbJobsRowChanged(Me, New clsDttbJobsRowChangeEventArgs(CType(e.Row, clsDrtbJobs), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Same order as OnRowChanged: base RowChanging handlers run before the typed ones, and
        ''' either may still cancel the change by throwing.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            If Not (Me.tbJobsRowChangingEvent Is Nothing) Then

                RaiseEvent tbJobsRowChanging(Me, New clsDttbJobsRowChangeEventArgs(CType(e.Row, clsDrtbJobs), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Raised after the row is marked Deleted; the typed args still carry the row object.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            If Not (Me.tbJobsRowDeletedEvent Is Nothing) Then

                RaiseEvent tbJobsRowDeleted(Me, New clsDttbJobsRowChangeEventArgs(CType(e.Row, clsDrtbJobs), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Raised before the deletion, so handlers can still read the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            If Not (Me.tbJobsRowDeletingEvent Is Nothing) Then
                RaiseEvent tbJobsRowDeleting(Me, New clsDttbJobsRowChangeEventArgs(CType(e.Row, clsDrtbJobs), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table entirely rather than marking it Deleted, so
        ''' no deletion is left for a data adapter to send.
        ''' </summary>
        Public Sub RemovetbJobsRow(ByVal row As clsDrtbJobs)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

    Partial Friend Class clsDrtbJobs
        Inherits DataRow

#Region "Variables"

        ''' <summary>
        ''' Owning table, cached at construction so each property reaches the column fields without
        ''' casting Me.Table again.
        ''' </summary>
        Private m_dttbJobs As clsDttbJobs

#End Region

#Region "Properties"

        ''' <summary>
        ''' Represents strongly named DataRow class. 
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New(ByVal rb As DataRowBuilder)

            ' Me.Table is set by the base constructor from the builder, so the cast must follow
            ' MyBase.New. It succeeds because these rows come from clsDttbJobs.NewRowFromBuilder.
            MyBase.New(rb)
            m_dttbJobs = CType(Me.Table, clsDttbJobs)

        End Sub

        ''' <summary>
        ''' JobID rejects DBNull, so this getter casts without the null guard used by the string
        ''' properties.
        ''' </summary>
        Public Property JobID() As System.Guid

            Get

                Return CType(Me.Item(Me.m_dttbJobs.JobIDColumn), System.Guid)

            End Get
            Set(ByVal Value As System.Guid)

                Me.Item(Me.m_dttbJobs.JobIDColumn) = Value

            End Set

        End Property

        Public Property JobCode() As String

            Get

                ' DBNull cannot convert to String, so the cast raises InvalidCastException, which
                ' is rethrown as StrongTypingException; call IsJobCodeNull first when the column
                ' may be null.
                Try

                    Return CType(Me.Item(Me.m_dttbJobs.JobCodeColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'JobCode' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me.Item(Me.m_dttbJobs.JobCodeColumn) = Value

            End Set

        End Property

        ''' <summary>
        ''' Checks before reading JobCode, because the getter throws on DBNull rather than returning
        ''' Nothing.
        ''' </summary>
        Public Function IsJobCodeNull() As Boolean

            Return Me.IsNull(Me.m_dttbJobs.JobCodeColumn)

        End Function

        ''' <summary>
        ''' Writes DBNull, which the table allows here because JobCode has AllowDBNull set to True.
        ''' </summary>
        Public Sub SetJobCodeNull()

            Me.Item(Me.m_dttbJobs.JobCodeColumn) = System.Convert.DBNull

        End Sub

        Public Property JobName() As String

            Get

                ' Same guard as JobCode: a DBNull JobName throws StrongTypingException, so test
                ' IsJobNameNull first.
                Try

                    Return CType(Me.Item(Me.m_dttbJobs.JobNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'JobName' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me.Item(Me.m_dttbJobs.JobNameColumn) = Value

            End Set

        End Property

        Public Function IsJobNameNull() As Boolean

            Return Me.IsNull(Me.m_dttbJobs.JobNameColumn)

        End Function

        ''' <summary>
        ''' Clears JobName to DBNull; GetJobs' name filter still matches such rows in the database.
        ''' </summary>
        Public Sub SetJobNameNull()

            Me.Item(Me.m_dttbJobs.JobNameColumn) = System.Convert.DBNull

        End Sub

        Public Property TenderNumber() As String

            Get

                ' TenderNumber follows the same DBNull guard; GetJobs matches this column exactly,
                ' not as a pattern.
                Try

                    Return CType(Me.Item(Me.m_dttbJobs.TenderNumberColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'TenderNumber' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me.Item(Me.m_dttbJobs.TenderNumberColumn) = Value

            End Set

        End Property

        Public Function IsTenderNumberNull() As Boolean

            Return Me.IsNull(Me.m_dttbJobs.TenderNumberColumn)

        End Function

        Public Sub SetTenderNumberNull()

            Me.Item(Me.m_dttbJobs.TenderNumberColumn) = System.Convert.DBNull

        End Sub


        Public Property RegionName() As String

            Get

                ' RegionName uses the same guard; test IsRegionNameNull before reading a value
                ' that may be null.
                Try

                    Return CType(Me.Item(Me.m_dttbJobs.RegionNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'RegionName' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me.Item(Me.m_dttbJobs.RegionNameColumn) = Value

            End Set

        End Property

        Public Function IsRegionNameNull() As Boolean

            Return Me.IsNull(Me.m_dttbJobs.RegionNameColumn)

        End Function

        Public Sub SetRegionNameNull()

            Me.Item(Me.m_dttbJobs.RegionNameColumn) = System.Convert.DBNull

        End Sub


        Public Property StateName() As String

            Get

                ' StateName follows the same pattern: a DBNull value throws StrongTypingException
                ' instead of returning Nothing.
                Try

                    Return CType(Me.Item(Me.m_dttbJobs.StateNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'StateName' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me.Item(Me.m_dttbJobs.StateNameColumn) = Value

            End Set

        End Property

        Public Function IsStateNameNull() As Boolean

            Return Me.IsNull(Me.m_dttbJobs.StateNameColumn)

        End Function

        ''' <summary>
        ''' Writes DBNull, after which IsStateNameNull returns True and the getter throws until a
        ''' string is set.
        ''' </summary>
        Public Sub SetStateNameNull()

            Me.Item(Me.m_dttbJobs.StateNameColumn) = System.Convert.DBNull

        End Sub


#End Region

    End Class

#End Region

End Class
