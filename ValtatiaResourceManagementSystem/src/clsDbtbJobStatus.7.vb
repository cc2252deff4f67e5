' Reads and deletes rows of the tbJobStatus table and defines the strongly typed table and row
' classes that carry them in memory. GetRecordLike builds a SELECT whose WHERE clause comes from
' the caller's parameters and fills a clsDstbJobStatus under the table name "tbJobStatus". The
' Delete overloads remove one row by JobStatusID, either on their own connection or on one the
' caller supplies, with or without a transaction. The typed table binds its column fields in
' InitClass for a new table and in InitVars after cloning or deserialization, and its rows read
' values through those fields. Every database error except a thread abort is rewrapped as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Friend NotInheritable Class clsDbtbJobStatus

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDstbJobStatus
        Dim dsResult As clsDstbJobStatus
        Dim lstWhere As List(Of String)
        Dim strSql As String
        Try
            lstWhere = New List(Of String)
            strSql = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each spParam As SqlParameter In aspParams
                ' The name must start with '@' because the whole name is placed into the SQL as
                ' the parameter reference.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values get LIKE, so wildcards work only for text. Nothing, DBNull
                ' and all other types use "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Join is the Microsoft.VisualBasic string join, so the conditions are combined with
            ' AND in parameter order.
            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResult = New clsDstbJobStatus()
                    ' Passing "tbJobStatus" sends the rows into the result's table of that name
                    ' rather than into a default-named table.
                    sdaAdapter.Fill(dsResult, "tbJobStatus")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it does not get wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try
        Return dsResult
    End Function

    ''' <summary>
    ''' Opens and disposes its own connection from mdlDeclaration.g_strConnectionString, so the
    ''' delete runs outside any caller transaction. An ID that matches no row deletes nothing and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidJobStatusID As Guid)
        Dim strSql As String
        Try
            strSql = "DELETE FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scConnection As New SqlConnection(mdlDeclaration.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                    scCommand.ExecuteNonQuery()
                End Using
                ' Disposing the connection at the end of the Using block would also close it. The
                ' explicit Close only makes this visible.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.Delete: Error deleting data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caller must pass an open connection, and it stays open afterward. If that connection has
    ''' a pending local transaction, SqlCommand refuses to run without it; use the transaction
    ''' overload then.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidJobStatusID As Guid)
        Try
            Dim strSql As String = "DELETE FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.Delete: Error deleting data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The delete joins the caller's transaction, so it takes effect only when the caller commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJobStatusID As Guid)
        Try
            Dim strSql As String = "DELETE FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStatus.Delete: Error deleting data from table ""tbJobStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A typed DataTable with the columns JobStatusID, JobStatusName and IsActive. Its rows are
    ''' always created as clsDrtbJobStatus.
    ''' </summary>
    Friend Class clsDttbJobStatus
        Inherits TypedTableBase(Of clsDrtbJobStatus)

        ''' <summary>
        ''' These fields cache the column objects. They must be re-bound whenever the columns are
        ''' created by someone other than InitClass.
        ''' </summary>
        Private m_dcJobStatusID As DataColumn
        Private m_dcJobStatusName As DataColumn
        Private m_dcIsActive As DataColumn

        ''' <summary>
        ''' Each event is raised after the base DataTable handlers for the same change.
        ''' </summary>
        Public Event tbJobStatusRowChanging As tbJobStatusRowChangeEventHandler
        Public Event tbJobStatusRowChanged As tbJobStatusRowChangeEventHandler
        Public Event tbJobStatusRowDeleting As tbJobStatusRowChangeEventHandler
        Public Event tbJobStatusRowDeleted As tbJobStatusRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbJobStatus"
            ' BeginInit/EndInit bracket the column setup so the table applies it as one
            ' initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only those table settings that differ from the owning DataSet, so table.DataSet
        ''' must not be Nothing. No columns are added here, so the column fields stay Nothing until
        ''' InitVars runs.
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
        ''' The base constructor rebuilds the columns from the serialized data, and InitVars then
        ''' points the fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property JobStatusIDColumn() As DataColumn
            Get
                Return Me.m_dcJobStatusID
            End Get
        End Property

        Public ReadOnly Property JobStatusNameColumn() As DataColumn
            Get
                Return Me.m_dcJobStatusName
            End Get
        End Property

        Public ReadOnly Property IsActiveColumn() As DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbJobStatus
            Get
                ' The cast holds because NewRowFromBuilder creates every row. An index outside 0
                ' to Count - 1 throws from Rows.
                Return CType(Me.Rows(index), clsDrtbJobStatus)
            End Get
        End Property

        Public Overloads Sub AddtbJobStatusRow(ByVal row As clsDrtbJobStatus)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddtbJobStatusRow(ByVal JobStatusID As Guid, ByVal JobStatusName As String, ByVal IsActive As Boolean) As clsDrtbJobStatus
            Dim rowtbJobStatusRow As clsDrtbJobStatus = CType(Me.NewRow, clsDrtbJobStatus)
            ' The array order must match the column order set in InitClass: ID, name, active flag.
            Dim columnValuesArray() As Object = New Object() {JobStatusID, JobStatusName, IsActive}
            rowtbJobStatusRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbJobStatusRow)
            Return rowtbJobStatusRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone copies the schema into a new instance from CreateInstance. That
            ' instance's fields have not yet been bound to its own columns, so InitVars has to
            ' run.
            Dim cln As clsDttbJobStatus = CType(MyBase.Clone, clsDttbJobStatus)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbJobStatus
        End Function

        ''' <summary>
        ''' Columns are looked up by name. A column that is absent leaves its field Nothing, and the
        ''' row accessors then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcJobStatusID = MyBase.Columns("JobStatusID")
            Me.m_dcJobStatusName = MyBase.Columns("JobStatusName")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        Private Sub InitClass()
            Me.m_dcJobStatusID = New System.Data.DataColumn("JobStatusID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            ' JobStatusID is the only column that rejects DBNull. The other two may hold database
            ' nulls.
            Me.m_dcJobStatusID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcJobStatusID)
            Me.m_dcJobStatusName = New System.Data.DataColumn("JobStatusName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcJobStatusName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcJobStatusName)
            Me.m_dcIsActive = New System.Data.DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        Public Function NewtbJobStatusRow() As clsDrtbJobStatus
            Return CType(Me.NewRow, clsDrtbJobStatus)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Because of this override, NewRow, NewtbJobStatusRow and filling from an adapter all
            ' produce clsDrtbJobStatus rows.
            Return New clsDrtbJobStatus(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbJobStatus)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handlers run first, and then the typed event carries the same row, cast to
            ' clsDrtbJobStatus, with its action.
            MyBase.OnRowChanged(e)
            RaiseEvent tbJobStatusRowChanged(Me, New clsDttbJobStatusRowChangeEventArgs(CType(e.Row, clsDrtbJobStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbJobStatusRowChanging(Me, New clsDttbJobStatusRowChangeEventArgs(CType(e.Row, clsDrtbJobStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbJobStatusRowDeleted(Me, New clsDttbJobStatusRowChangeEventArgs(CType(e.Row, clsDrtbJobStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbJobStatusRowDeleting(Me, New clsDttbJobStatusRowChangeEventArgs(CType(e.Row, clsDrtbJobStatus), e.Action))
        End Sub

        Public Sub RemovetbJobStatusRow(ByVal row As clsDrtbJobStatus)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbJobStatusRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbJobStatusRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row whose properties read and write through the column objects of its owning
    ''' clsDttbJobStatus.
    ''' </summary>
    Friend Class clsDrtbJobStatus
        Inherits DataRow

        Private m_dttbJobStatus As clsDttbJobStatus

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is captured once at construction. Every property below depends on
            ' its column fields already being bound.
            Me.m_dttbJobStatus = CType(Me.Table, clsDttbJobStatus)
        End Sub

        Public Property JobStatusID() As Guid
            Get
                ' The column does not allow DBNull, so this cast needs no null handling.
                Return CType(Me(Me.m_dttbJobStatus.JobStatusIDColumn), Guid)
            End Get

            Set(ByVal value As Guid)
                Me(Me.m_dttbJobStatus.JobStatusIDColumn) = value
            End Set
        End Property

        Public Property JobStatusName() As String
            Get
                Try
                    ' Casting DBNull to String throws InvalidCastException, which is reported as
                    ' StrongTypingException. Call IsJobStatusNameNull first when the value may be
                    ' null.
                    Return CType(Me(Me.m_dttbJobStatus.JobStatusNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'JobStatusName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal value As String)
                Me(Me.m_dttbJobStatus.JobStatusNameColumn) = value
            End Set
        End Property

        Public Function IsJobStatusNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStatus.JobStatusNameColumn)
        End Function

        Public Sub SetJobStatusNameNull()
            ' Convert.DBNull stores a database null, not an empty string.
            Me(Me.m_dttbJobStatus.JobStatusNameColumn) = System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                Try
                    ' A DBNull value cannot be cast to Boolean, so call IsIsActiveNull first when
                    ' it may be unset.
                    Return CType(Me(Me.m_dttbJobStatus.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal value As Boolean)
                Me(Me.m_dttbJobStatus.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbJobStatus.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbJobStatus.IsActiveColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to the table's four row events.
    ''' </summary>
    Friend Class clsDttbJobStatusRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrtbJobStatus

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrtbJobStatus, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbJobStatus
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
