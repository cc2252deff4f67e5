' Data access for table tbProjects: shared routines that select rows by caller-supplied criteria
' into a clsDstbProjects DataSet, and delete rows by ProjectID with a private connection, a
' caller's connection, or a caller's connection and transaction. GetRecordLike builds its WHERE
' clause from the names and value types of the parameters it is given, and the adapter's Fill maps
' the selected columns onto the typed table by name. The nested clsDttbProjects defines the four
' columns and hands out clsDrtbProjects rows through NewRowFromBuilder. Each row keeps a reference
' to its table to reach those columns. Every routine rethrows thread aborts as they are and wraps
' any other error in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbProjects

    '===============================================================================
    ' Function: GetRecordLike
    ' Purpose:  Selects a record from table 'tbProjects' using SQL LIKE
    '
    ' Accepts:  scConnection       An open SqlConnection object.
    '           stTransaction      A SqlTransaction object.
    '           aspParams()        An array of SqlParameter objects to use.
    '
    ' Returns:  clsDstbProjects           A clsDstbProjects object containing the data.
    '===============================================================================
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDstbProjects
        Try

            ' Build SQL command to select record(s)
            Dim listCriteria As New List(Of String)
            ' The four selected columns match those created by clsDttbProjects.InitClass, so Fill
            ' places each value in the typed column of the same name.
            Dim strSQL As String = _
                "SELECT " & _
                "[ProjectID], " & _
                "[ProjectKey], " & _
                "[ProjectName], " & _
                "[ProjectStartTime] " & _
                "FROM [tbProjects]"
            ' Each parameter yields one criterion whose column is the parameter name without '@';
            ' with no parameters no WHERE clause is added and every row of the table is returned.
            For Each spParam As SqlParameter In aspParams
                ' The same name serves both as the bound placeholder and, once trimmed, as the
                ' column name, so a missing '@' would leave the SQL without a matching
                ' placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Only String values get LIKE, so % and _ in the value act as wildcards; any other
                ' value, including Nothing, DBNull or a Guid, gets an equality test.
                If TypeOf (spParam.Value) Is String Then
                    ' Example: a parameter "@ProjectKey" with value "AB%" gives "[ProjectKey] LIKE
                    ' @ProjectKey", matching every key that starts with AB.
                    listCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: a parameter "@ProjectID" holding a Guid gives "[ProjectID] =
                    ' @ProjectID".
                    listCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Criteria are joined with AND, so a row must satisfy all of them; the two examples
            ' above together give "... WHERE [ProjectKey] LIKE @ProjectKey AND [ProjectID] =
            ' @ProjectID".
            If listCriteria.Count > 0 Then strSQL &= " WHERE " & Join(listCriteria.ToArray, " AND ")

            ' Create a SqlDataAdapter to retrieve the data
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are attached directly, so their names must be
                ' exactly the placeholders written into the SQL above.
                cmdSelect.Parameters.AddRange(aspParams)
                ' The command carries stTransaction, so when one is given it must belong to
                ' scConnection and still be pending.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' Fill typed DataSet with data
                    Dim dsData As New clsDstbProjects
                    ' Rows go into the DataSet's table named "tbProjects", and the typed columns
                    ' apply their null rules while the rows are loaded.
                    daData.Fill(dsData, "tbProjects")

                    ' Return filled DataSet
                    Return dsData
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Catching ThreadAbortException first and rethrowing it unchanged keeps a thread abort
            ' from being turned into an ApplicationException by the general handler below.
            Throw
        Catch exError As Exception
            ' The message carries the original text for logs, and the original exception stays
            ' available as InnerException.
            Throw New ApplicationException("clsDbtbProjects.GetRecord: Error retrieving " & _
                    "data from table ""tbProjects"": " & exError.Message, exError)
        End Try
    End Function

    '===============================================================================
    ' Function: Delete
    ' Purpose:  Deletes records from table 'tbProjects'
    '
    ' Accepts:  guidProjectID   Value to match in column 'ProjectID'.
    '===============================================================================
    Friend Shared Sub Delete(ByVal guidProjectID As Guid)
        Try
            ' The ID travels as a parameter, and a ProjectID that matches no row is not an error,
            ' because the affected-row count from ExecuteNonQuery is discarded.
            Dim strSQL As String = _
            "DELETE FROM [tbProjects] " & _
                "WHERE [ProjectID] = @ProjectID"
            ' Create and open a new SqlConnection to the database.
            ' (Accesses global variable)
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' This overload owns its connection, so the delete runs in no caller transaction
                ' and takes effect as soon as the statement completes.
                scConnection.Open()
                ' Create a SqlCommand object
                Using cmdDelete As New SqlCommand(strSQL, scConnection)

                    ' Add parameters to the SqlCommand
                    cmdDelete.Parameters.AddWithValue("@ProjectID", guidProjectID)

                    ' Delete the record
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbtbProjects.Delete: Error deleting " & _
                        "data from table ""tbProjects"": " & exError.Message, exError)
        End Try
    End Sub

    '===============================================================================
    ' Function: Delete
    ' Purpose:  Deletes records from table 'tbProjects'
    '
    ' Accepts:  scConnection       An open SqlConnection object.
    '           guidProjectID   Value to match in column 'ProjectID'.
    '===============================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ByVal guidProjectID As Guid)
        ' scConnection must already be open; because no transaction is passed, the command fails
        ' if the connection has a pending local transaction, and in that case the overload taking
        ' a transaction is needed.
        Try
            Dim strSQL As String = _
            "DELETE FROM [tbProjects] " & _
                "WHERE [ProjectID] = @ProjectID"
            ' Create a SqlCommand object
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                ' Add parameters to the SqlCommand
                cmdDelete.Parameters.AddWithValue("@ProjectID", guidProjectID)

                ' Delete the record
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbtbProjects.Delete: Error deleting " & _
                        "data from table ""tbProjects"": " & exError.Message, exError)
        End Try
    End Sub

    '===============================================================================
    ' Function: Delete
    ' Purpose:  Deletes records from table 'tbProjects'
    '
    ' Accepts:  scConnection       An open SqlConnection object.
    '           stTransaction      A SqlTransaction object.
    '           guidProjectID   Value to match in column 'ProjectID'.
    '===============================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProjectID As Guid)
        ' The delete joins stTransaction, so it becomes permanent only when the caller commits,
        ' and a rollback restores the row.
        Try
            Dim strSQL As String = _
            "DELETE FROM [tbProjects] " & _
                "WHERE [ProjectID] = @ProjectID"
            ' Create a SqlCommand object
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters to the SqlCommand
                cmdDelete.Parameters.AddWithValue("@ProjectID", guidProjectID)

                ' Delete the record
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbtbProjects.Delete: Error deleting " & _
                        "data from table ""tbProjects"": " & exError.Message, exError)
        End Try
    End Sub

    '===============================================================================
    ' Class:    clsDttbProjects
    ' Purpose:  Typed DataTable for table 'tbProjects'
    '===============================================================================
    Friend Class clsDttbProjects
        Inherits TypedTableBase(Of clsDrtbProjects)

        ''' <summary>
        ''' The four column fields are set either by InitClass, when the table is built, or by
        ''' InitVars, when columns already exist, and the row class reads them through the
        ''' properties below.
        ''' </summary>
        Private m_dcProjectID As DataColumn
        Private m_dcProjectKey As DataColumn
        Private m_dcProjectName As DataColumn
        Private m_dcProjectStartTime As DataColumn

        ''' <summary>
        ''' Each typed event fires after the matching base DataTable event, with the row already
        ''' cast to clsDrtbProjects.
        ''' </summary>
        Public Event tbProjectsRowChanging As tbProjectsRowChangeEventHandler
        Public Event tbProjectsRowChanged As tbProjectsRowChangeEventHandler
        Public Event tbProjectsRowDeleting As tbProjectsRowChangeEventHandler
        Public Event tbProjectsRowDeleted As tbProjectsRowChangeEventHandler

        Public Delegate Sub tbProjectsRowChangeEventHandler(ByVal sender As Object, _
                ByVal e As clsDttbProjectsRowChangeEventArgs)

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup, so the table treats the four new columns
        ''' as one initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tbProjects"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Only table-level settings are copied, not columns or rows, and the source must belong to
        ''' a DataSet because its settings are compared with the DataSet's. CaseSensitive, Locale
        ''' and Namespace are set only when they differ from the DataSet, so otherwise they follow
        ''' the DataSet. The column fields stay unset until InitVars runs after columns have been
        ''' added.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores columns from the serialized data, and InitVars then binds
        ''' the fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ProjectIDColumn() As DataColumn
            Get
                Return m_dcProjectID
            End Get
        End Property

        Public ReadOnly Property ProjectKeyColumn() As DataColumn
            Get
                Return m_dcProjectKey
            End Get
        End Property

        Public ReadOnly Property ProjectNameColumn() As DataColumn
            Get
                Return m_dcProjectName
            End Get
        End Property

        Public ReadOnly Property ProjectStartTimeColumn() As DataColumn
            Get
                Return m_dcProjectStartTime
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside the Rows range throws from the Rows collection, and the cast succeeds
        ''' because NewRowFromBuilder makes every row a clsDrtbProjects.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbProjects
            Get
                Return CType(Me.Rows(index), clsDrtbProjects)
            End Get
        End Property

        Public Overloads Sub AddtbProjectsRow(ByVal row As clsDrtbProjects)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are placed by position, so their order must match the column order in
        ''' InitClass: ID, key, name, start time.
        ''' </summary>
        Public Overloads Function AddtbProjectsRow(ByVal ProjectID As Guid, _
                ByVal ProjectKey As String, _
                ByVal ProjectName As String, _
                ByVal ProjectStartTime As DateTime) As clsDrtbProjects
            Dim rowtbProjects As clsDrtbProjects = CType(Me.NewRow, clsDrtbProjects)
            Dim columnValuesArray() As Object = New Object() {ProjectID, ProjectKey, ProjectName, ProjectStartTime}
            rowtbProjects.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbProjects)
            Return rowtbProjects
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance, and InitVars then rebinds the
        ''' copy's fields by name to the columns the clone holds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbProjects = CType(MyBase.Clone, clsDttbProjects)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning the typed class lets the base Clone and Copy produce clsDttbProjects rather
        ''' than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbProjects()
        End Function

        ''' <summary>
        ''' Columns are looked up by name, so a field ends up Nothing if its column is absent.
        ''' </summary>
        Friend Sub InitVars()
            m_dcProjectID = Me.Columns("ProjectID")
            m_dcProjectKey = Me.Columns("ProjectKey")
            m_dcProjectName = Me.Columns("ProjectName")
            m_dcProjectStartTime = Me.Columns("ProjectStartTime")
        End Sub

        ''' <summary>
        ''' ProjectID and ProjectKey reject DBNull; ProjectName and ProjectStartTime accept it,
        ''' which is why the row class gives those two Is...Null and Set...Null members.
        ''' </summary>
        Private Sub InitClass()
            m_dcProjectID = New DataColumn("ProjectID", GetType(Guid), Nothing, MappingType.Element)
            m_dcProjectID.AllowDBNull = False
            Me.Columns.Add(m_dcProjectID)
            m_dcProjectKey = New DataColumn("ProjectKey", GetType(String), Nothing, MappingType.Element)
            m_dcProjectKey.AllowDBNull = False
            Me.Columns.Add(m_dcProjectKey)
            m_dcProjectName = New DataColumn("ProjectName", GetType(String), Nothing, MappingType.Element)
            m_dcProjectName.AllowDBNull = True
            Me.Columns.Add(m_dcProjectName)
            m_dcProjectStartTime = New DataColumn("ProjectStartTime", GetType(DateTime), Nothing, MappingType.Element)
            m_dcProjectStartTime.AllowDBNull = True
            Me.Columns.Add(m_dcProjectStartTime)
        End Sub

        Public Function NewtbProjectsRow() As clsDrtbProjects
            Return CType(Me.NewRow, clsDrtbProjects)
        End Function

        ''' <summary>
        ''' Overriding this makes NewRow, Fill and ItemArray-based adds create clsDrtbProjects,
        ''' which the CType casts elsewhere in this class rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbProjects(builder)
        End Function

        ''' <summary>
        ''' The base table uses this type when it needs arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrtbProjects)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers are notified before the
        ''' typed tbProjectsRowChanged event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbProjectsRowChanged(Me, New clsDttbProjectsRowChangeEventArgs(CType(e.Row, clsDrtbProjects), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbProjectsRowChanging(Me, New clsDttbProjectsRowChangeEventArgs(CType(e.Row, clsDrtbProjects), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbProjectsRowDeleted(Me, New clsDttbProjectsRowChangeEventArgs(CType(e.Row, clsDrtbProjects), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbProjectsRowDeleting(Me, New clsDttbProjectsRowChangeEventArgs(CType(e.Row, clsDrtbProjects), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so an
        ''' adapter update afterwards has no delete to send for it.
        ''' </summary>
        Public Sub RemovetbProjectsRow(ByVal row As clsDrtbProjects)
            Me.Rows.Remove(row)
        End Sub

    End Class

    '===============================================================================
    ' Class:    clsDrtbProjects
    ' Purpose:  Typed DataRow for table 'tbProjects'
    '===============================================================================
    Friend Class clsDrtbProjects
        Inherits DataRow

        ''' <summary>
        ''' Cached once in the constructor so each property reaches its column without casting Table
        ''' again.
        ''' </summary>
        Private m_dttbProjects As clsDttbProjects

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast holds because only clsDttbProjects.NewRowFromBuilder constructs this row
            ' type.
            m_dttbProjects = CType(Me.Table, clsDttbProjects)
        End Sub

        Public Property ProjectID() As Guid
            Get
                ' ProjectID rejects DBNull, so once the row is filled the value converts directly
                ' to Guid.
                Return CType(Me(m_dttbProjects.ProjectIDColumn), Guid)
            End Get
            Set(ByVal value As Guid)
                Me(m_dttbProjects.ProjectIDColumn) = value
            End Set
        End Property

        Public Property ProjectKey() As String
            Get
                Return CStr(Me(m_dttbProjects.ProjectKeyColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dttbProjects.ProjectKeyColumn) = value
            End Set
        End Property

        Public Property ProjectName() As String
            Get
                ' A DBNull in this nullable column makes CStr throw InvalidCastException, which is
                ' rethrown as StrongTypingException; callers should test IsProjectNameNull first.
                Try
                    Return CStr(Me(m_dttbProjects.ProjectNameColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProjectName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dttbProjects.ProjectNameColumn) = value
            End Set
        End Property

        Public Function IsProjectNameNull() As Boolean
            Return Me.IsNull(m_dttbProjects.ProjectNameColumn)
        End Function

        Public Sub SetProjectNameNull()
            ' Convert.DBNull is DBNull.Value, which the String property setter cannot express, so
            ' this is how the column is cleared.
            Me(m_dttbProjects.ProjectNameColumn) = Convert.DBNull
        End Sub

        Public Property ProjectStartTime() As DateTime
            Get
                ' As with ProjectName, CDate fails on DBNull, so IsProjectStartTimeNull should be
                ' checked before reading.
                Try
                    Return CDate(Me(m_dttbProjects.ProjectStartTimeColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProjectStartTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As DateTime)
                Me(m_dttbProjects.ProjectStartTimeColumn) = value
            End Set
        End Property

        Public Function IsProjectStartTimeNull() As Boolean
            Return Me.IsNull(m_dttbProjects.ProjectStartTimeColumn)
        End Function

        Public Sub SetProjectStartTimeNull()
            Me(m_dttbProjects.ProjectStartTimeColumn) = Convert.DBNull
        End Sub

    End Class

    '===============================================================================
    ' Class:    clsDttbProjectsRowChangeEventArgs
    ' Purpose:  Row event argument class for table 'tbProjects'
    '===============================================================================
    Friend Class clsDttbProjectsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once by the constructor and only read afterwards through the
        ''' read-only properties.
        ''' </summary>
        Private eventRow As clsDrtbProjects
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrtbProjects, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbProjects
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
