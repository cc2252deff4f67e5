' Reads and deletes rows of the SQL Server table tbProductTypes, and defines the typed in-memory
' table, row and event-argument classes that hold its three columns. GetRecordLike builds a SELECT
' whose WHERE clause comes from the caller's parameter names and fills a new clsDstbProductTypes
' through a SqlDataAdapter. The three Delete overloads remove one row by ProductTypeID: one opens
' its own connection, one uses the caller's open connection, and one also enlists in the caller's
' transaction. clsDttbProductTypes builds rows as clsDrtbProductTypes through NewRowFromBuilder,
' and each row reads its values through the column references cached on its table. Every database
' method wraps failures in an ApplicationException but rethrows ThreadAbortException unchanged.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

    
Partial Friend NotInheritable Class clsDbtbProductTypes


#Region " filling data table "
#Region " GetRecord "
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDstbProductTypes
        Try
            Dim alsParams As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim strQuery As String = "SELECT [ProductTypeID], [ProductTypeName], [IsActive] FROM [tbProductTypes]"

            For Each spParam In aspParams
                ' The name becomes the SQL placeholder as written, so without the leading '@' the
                ' query text would not match the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)
                End If
                ' Only String values get LIKE, so any % or _ in them acts as a pattern. Every
                ' other value, including Nothing or DBNull, falls to the "=" branch.
                If TypeOf spParam.Value Is System.String Then
                    ' Trim removes '@' from both ends of the name, so "@IsActive" gives the column
                    ' [IsActive].
                    alsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(alsParams.ToArray, " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                ' The same parameter objects whose names were written into the WHERE text are
                ' attached, so the placeholders and the values line up.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Use base class' Fill method
                    GetRecordLike = New clsDstbProductTypes
                    ' Naming the source table maps the result set into the dataset's
                    ' "tbProductTypes" table. Assigning the function name sets the return value.
                    sdaAdapter.Fill(GetRecordLike, "tbProductTypes")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is never hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' some error occured. Bubble it to caller and encapsulate Exception object
            Throw New ApplicationException("clsDbtbProductTypes.GetRecord: Error retrieving data from table ""tbProductTypes"": " & _
              ex.Message, ex)
        End Try
    End Function
#End Region
#End Region
#Region "updating table"

#Region "deleting"
#Region " delete data from table by query "
    ''' <summary>
    ''' Uses a connection of its own built from g_strConnectionString. An ID that matches no row
    ''' deletes nothing and raises no error, because the affected-row count from ExecuteNonQuery is
    ''' ignored.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidProductTypeID As System.Guid)
        Try
            Dim strDeleteQuery As String

            strDeleteQuery = "DELETE FROM [tbProductTypes] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' create Connection and Command
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' open connection
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                    ' add the Parameter to the Parameters collection
                    ' and execute NonQuery
                    scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)
                    scCommand.ExecuteNonQuery()
                End Using
                ' The Using block also disposes the connection, so it is closed even when
                ' ExecuteNonQuery throws.
                scConnection.Close()
                ' if we got until here, everything worked out fine
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' some error occured. Bubble it to caller and encapsulate Exception object
            Throw New ApplicationException("clsDbtbProductTypes.Delete: Error deleting data from table ""tbProductTypes"": " & _
              ex.Message, ex)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The caller owns the connection, and it must already be open because this overload never
    ''' calls Open. No transaction is set on the command, so while the connection has a local
    ''' transaction pending, use the overload that takes the transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidProductTypeID As System.Guid)
        Try
            Dim strDeleteQuery As String

            strDeleteQuery = "DELETE FROM [tbProductTypes] " & _
              "WHERE [ProductTypeID] = @ProductTypeID"
            ' create Command
            Using scCommand As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                ' add the Parameter to the Parameters collection
                ' and execute NonQuery
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

                scCommand.ExecuteNonQuery()
                ' if we got until here, everything worked out fine
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' some error occured. Bubble it to caller and encapsulate Exception object
            Throw New ApplicationException("clsDbtbProductTypes.Delete: Error deleting data from table ""tbProductTypes"": " & _
              ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The delete runs inside the caller's transaction, so it becomes permanent only when the
    ''' caller commits and is undone on rollback.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidProductTypeID As System.Guid)
        Try
            Dim strDeleteQuery As String

            strDeleteQuery = "DELETE FROM [tbProductTypes] " & _
              "WHERE [ProductTypeID] = @ProductTypeID"
            ' create Command
            Using scCommand As New SqlClient.SqlCommand(strDeleteQuery, scConnection, stTransaction)
                ' add the Parameter to the Parameters collection
                ' and execute NonQuery
                scCommand.Parameters.AddWithValue("@ProductTypeID", guidProductTypeID)

                scCommand.ExecuteNonQuery()
                ' if we got until here, everything worked out fine
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' some error occured. Bubble it to caller and encapsulate Exception object
            Throw New ApplicationException("clsDbtbProductTypes.Delete: Error deleting data from table ""tbProductTypes"": " & _
              ex.Message, ex)
        End Try
    End Sub
#End Region
#End Region
#Region "data table related"

    ''' <summary>
    ''' Typed DataTable whose rows are clsDrtbProductTypes. It also re-raises the base row events
    ''' with typed arguments.
    ''' </summary>
    Friend Class clsDttbProductTypes
        Inherits Global.System.Data.TypedTableBase(Of clsDrtbProductTypes)

        ''' <summary>
        ''' The three column fields are set by InitClass for a new table and by InitVars after
        ''' cloning or deserialization. The row accessors depend on them being set.
        ''' </summary>
        Private m_dcProductTypeID As Global.System.Data.DataColumn

        Private m_dcProductTypeName As Global.System.Data.DataColumn

        Private m_dcIsActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup, so the schema is completed in one step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tbProductTypes"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies case sensitivity, locale and namespace only where they differ from the source
        ''' table's DataSet, which must not be Nothing. This constructor adds no columns and leaves
        ''' the column fields unset.
        ''' </summary>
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

        ''' <summary>
        ''' The columns come back from the serialized data, so InitVars only has to rebind the
        ''' cached fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ProductTypeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductTypeNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcProductTypeName
            End Get
        End Property

        Public ReadOnly Property IsActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row of this table a
        ''' clsDrtbProductTypes.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbProductTypes
            Get
                Return CType(Me.Rows(index), clsDrtbProductTypes)
            End Get
        End Property

        ''' <summary>
        ''' Each of the four events is raised from the matching On… override below, after the base
        ''' handlers have run.
        ''' </summary>
        Public Event tbProductTypesRowChanging As tbProductTypesRowChangeEventHandler

        Public Event tbProductTypesRowChanged As tbProductTypesRowChangeEventHandler

        Public Event tbProductTypesRowDeleting As tbProductTypesRowChangeEventHandler

        Public Event tbProductTypesRowDeleted As tbProductTypesRowChangeEventHandler

        Public Overloads Sub AddtbProductTypesRow(ByVal row As clsDrtbProductTypes)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order added by InitClass: ID, name, then active
        ''' flag. ItemArray is filled before Rows.Add, so the row joins the table with all its
        ''' values set.
        ''' </summary>
        Public Overloads Function AddtbProductTypesRow(ByVal ProductTypeID As System.Guid, ByVal ProductTypeName As String, ByVal IsActive As Boolean) As clsDrtbProductTypes
            Dim rowtbProductTypesRow As clsDrtbProductTypes = CType(Me.NewRow, clsDrtbProductTypes)
            Dim columnValuesArray() As Object = New Object() {ProductTypeID, ProductTypeName, IsActive}
            rowtbProductTypesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbProductTypesRow)
            Return rowtbProductTypesRow
        End Function

        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance and copies the columns into it.
        ''' InitVars then points the cached fields at the clone's own columns instead of the
        ''' original's.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDttbProductTypes = CType(MyBase.Clone, clsDttbProductTypes)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations such as Clone create this typed table rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDttbProductTypes
        End Function

        ''' <summary>
        ''' Looks the columns up by name, so the names must stay the same as those used in
        ''' InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcProductTypeID = MyBase.Columns("ProductTypeID")
            Me.m_dcProductTypeName = MyBase.Columns("ProductTypeName")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        ''' <summary>
        ''' ProductTypeID is a Guid that cannot be DBNull, while the name and the flag allow DBNull.
        ''' That is why only those two get the Is…Null and Set…Null helpers on the row.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcProductTypeID = New Global.System.Data.DataColumn("ProductTypeID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductTypeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductTypeID)
            Me.m_dcProductTypeName = New Global.System.Data.DataColumn("ProductTypeName", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductTypeName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductTypeName)
            Me.m_dcIsActive = New Global.System.Data.DataColumn("IsActive", GetType(Global.System.Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        Public Function NewtbProductTypesRow() As clsDrtbProductTypes
            Return CType(Me.NewRow, clsDrtbProductTypes)
        End Function

        ''' <summary>
        ''' Rows created through NewRow or by an adapter's Fill come from here, which makes the
        ''' typed casts in this class valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrtbProductTypes(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrtbProductTypes)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The event field is checked first, so no argument object is built when no handler is
            ' attached. The same pattern is used in the three overrides below.
            If (Not (Me.tbProductTypesRowChangedEvent) Is Nothing) Then
                RaiseEvent tbProductTypesRowChanged(Me, New clsDttbProductTypesRowChangeEventArgs(CType(e.Row, clsDrtbProductTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tbProductTypesRowChangingEvent) Is Nothing) Then
                RaiseEvent tbProductTypesRowChanging(Me, New clsDttbProductTypesRowChangeEventArgs(CType(e.Row, clsDrtbProductTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbProductTypesRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbProductTypesRowDeleted(Me, New clsDttbProductTypesRowChangeEventArgs(CType(e.Row, clsDrtbProductTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbProductTypesRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbProductTypesRowDeleting(Me, New clsDttbProductTypesRowChangeEventArgs(CType(e.Row, clsDrtbProductTypes), e.Action))
            End If
        End Sub

        Public Sub RemovetbProductTypesRow(ByVal row As clsDrtbProductTypes)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbProductTypesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbProductTypesRowChangeEventArgs)

    End Class
    ''' <summary>
    ''' Typed row whose properties read and write through the owning table's cached column
    ''' references.
    ''' </summary>
    Friend Class clsDrtbProductTypes
        Inherits Global.System.Data.DataRow

        Private m_dttbProductTypes As clsDttbProductTypes

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The table is cast once at construction, so the row assumes it belongs to a
            ' clsDttbProductTypes.
            Me.m_dttbProductTypes = CType(Me.Table, clsDttbProductTypes)
        End Sub

        Public Property ProductTypeID() As System.Guid
            Get
                Return CType(Me(Me.m_dttbProductTypes.ProductTypeIDColumn), System.Guid)
            End Get
            Set(ByVal value As System.Guid)
                Me(Me.m_dttbProductTypes.ProductTypeIDColumn) = value
            End Set
        End Property

        Public Property ProductTypeName() As String
            Get
                Try
                    ' Casting a DBNull value to String throws InvalidCastException, which is
                    ' rethrown as a StrongTypingException. Call IsProductTypeNameNull first when
                    ' the value may be missing.
                    Return CType(Me(Me.m_dttbProductTypes.ProductTypeNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProductTypeName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbProductTypes.ProductTypeNameColumn) = value
            End Set
        End Property

        Public Function IsProductTypeNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbProductTypes.ProductTypeNameColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which the column allows. Reading ProductTypeName afterwards throws until
        ''' a value is set again.
        ''' </summary>
        Public Sub SetProductTypeNameNull()
            Me(Me.m_dttbProductTypes.ProductTypeNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                Try
                    ' A DBNull flag cannot be cast to Boolean and ends in a StrongTypingException,
                    ' so callers should check IsIsActiveNull first.
                    Return CType(Me(Me.m_dttbProductTypes.IsActiveColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbProductTypes.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbProductTypes.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbProductTypes.IsActiveColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    ''' <summary>
    ''' Carries the typed row and the DataRowAction for the four typed row events, taken from the
    ''' base event arguments.
    ''' </summary>
    Friend Class clsDttbProductTypesRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrtbProductTypes

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrtbProductTypes, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbProductTypes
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
#End Region
End Class
