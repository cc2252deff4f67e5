''' <summary>
''' Data class over table tbStates (StateID, StateName, IsActive): the sorted list the screens' drop-downs
''' bind and the update the state screen uses to retire a row.
''' </summary>
Partial Friend NotInheritable Class clsDbtbStates

#Region " GetDataTableSort "

    ''' <summary>
    ''' Returns every row of tbStates, retired ones included, in the order given. The order text is
    ''' spliced into the SQL, so it is checked first: each comma-separated term must be a column of
    ''' tbStates, optionally bracketed, with an optional ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Column names and sort directions, e.g. "StateName ASC".</param>
    ''' <returns>A clsDttbStates with the rows in the requested order.</returns>
    ''' <exception cref="ApplicationException">Thrown when the order is refused or the query fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbStates

        Dim dttbStates As clsDttbStates

        Try
            Dim strSQL As String = "SELECT [StateID], [StateName], [IsActive] FROM [tbStates] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dttbStates = New clsDttbStates
                        sdaAdapter.Fill(dttbStates)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbStates.GetDataTableSort: Error retrieving data from table ""tbStates"": " & ex.Message, ex)
        End Try

        Return dttbStates

    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Sets only the columns named by the parameters on the row with the given StateID; every other
    ''' column keeps its value. Each parameter name, minus its '@', is the column name, e.g.
    ''' "@IsActive" gives "[IsActive] = @IsActive".
    ''' </summary>
    ''' <param name="guidStateID">Key of the row to update.</param>
    ''' <param name="aspParams">One SqlParameter per column to set, each named "@" plus the column.</param>
    ''' <exception cref="ApplicationException">Thrown when a name lacks its '@' or the update fails.</exception>
    Friend Shared Sub Update(ByVal guidStateID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim lstrFields As New List(Of String)
        Dim strSQL As String

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSQL = "UPDATE [tbStates] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [StateID] = @StateID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@StateID", SqlDbType.UniqueIdentifier).Value = guidStateID
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbStates.Update: Error updating record in table ""tbStates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Rebuilds an ORDER BY list from the columns of tbStates. A term that is not a known column with
    ''' an optional ASC or DESC throws ArgumentException; Nothing fails on Split.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        Dim astrColumns() As String = {"StateID", "StateName", "IsActive"}
        Dim lstrTerms As New List(Of String)

        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strName As String = astrParts(0).Trim("["c, "]"c)
            Dim strColumn As String = Array.Find(astrColumns, Function(strCol As String) String.Equals(strCol, strName, StringComparison.OrdinalIgnoreCase))
            If strColumn Is Nothing Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strTermSql As String = "[" & strColumn & "]"
            If astrParts.Length = 2 Then
                If Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                End If
                strTermSql &= " " & astrParts(1).ToUpperInvariant()
            End If
            lstrTerms.Add(strTermSql)
        Next

        Return String.Join(", ", lstrTerms.ToArray())

    End Function

#End Region

#Region " Typed Data Table "

    ''' <summary>
    ''' Typed table holding StateID (Guid, required), StateName and IsActive (both nullable).
    ''' </summary>
    Friend Class clsDttbStates
        Inherits TypedTableBase(Of clsDrtbStates)

        Private m_dcStateID As DataColumn
        Private m_dcStateName As DataColumn
        Private m_dcIsActive As DataColumn

        Public Event tbStatesRowChanging As tbStatesRowChangeEventHandler
        Public Event tbStatesRowChanged As tbStatesRowChangeEventHandler
        Public Event tbStatesRowDeleting As tbStatesRowChangeEventHandler
        Public Event tbStatesRowDeleted As tbStatesRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbStates"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The source table must belong to a DataSet, because its settings are compared with the
        ''' DataSet's.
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

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return Me.m_dcStateID
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return Me.m_dcStateName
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbStates
            Get
                Return CType(Me.Rows(index), clsDrtbStates)
            End Get
        End Property

        Public Overloads Sub AddtbStatesRow(ByVal row As clsDrtbStates)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddtbStatesRow(ByVal StateID As Guid, ByVal StateName As String, ByVal IsActive As Boolean) As clsDrtbStates
            Dim rowtbStatesRow As clsDrtbStates = CType(Me.NewRow, clsDrtbStates)
            ' The value order must match the column order added in InitClass: ID, name, active
            ' flag.
            Dim columnValuesArray() As Object = New Object() {StateID, StateName, IsActive}
            rowtbStatesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbStatesRow)
            Return rowtbStatesRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbStates = CType(MyBase.Clone, clsDttbStates)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbStates
        End Function

        Friend Sub InitVars()
            Me.m_dcStateID = MyBase.Columns("StateID")
            Me.m_dcStateName = MyBase.Columns("StateName")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        Private Sub InitClass()
            Me.m_dcStateID = New System.Data.DataColumn("StateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcStateID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcStateID)
            Me.m_dcStateName = New System.Data.DataColumn("StateName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcStateName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcStateName)
            Me.m_dcIsActive = New System.Data.DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        Public Function NewtbStatesRow() As clsDrtbStates
            Return CType(Me.NewRow, clsDrtbStates)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbStates(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbStates)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbStatesRowChanged(Me, New clsDttbStatesRowChangeEventArgs(CType(e.Row, clsDrtbStates), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbStatesRowChanging(Me, New clsDttbStatesRowChangeEventArgs(CType(e.Row, clsDrtbStates), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbStatesRowDeleted(Me, New clsDttbStatesRowChangeEventArgs(CType(e.Row, clsDrtbStates), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbStatesRowDeleting(Me, New clsDttbStatesRowChangeEventArgs(CType(e.Row, clsDrtbStates), e.Action))
        End Sub

        Public Sub RemovetbStatesRow(ByVal row As clsDrtbStates)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbStatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbStatesRowChangeEventArgs)

    End Class

    Friend Class clsDrtbStates
        Inherits DataRow

        Private m_dttbStates As clsDttbStates

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbStates = CType(Me.Table, clsDttbStates)
        End Sub

        Public Property StateID() As Guid
            Get
                Return CType(Me(Me.m_dttbStates.StateIDColumn), Guid)
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbStates.StateIDColumn) = value
            End Set
        End Property

        Public Property StateName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbStates.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StateName' in table 'tbStates' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbStates.StateNameColumn) = value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbStates.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            Me(Me.m_dttbStates.StateNameColumn) = System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dttbStates.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsActive' in table 'tbStates' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbStates.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbStates.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbStates.IsActiveColumn) = System.Convert.DBNull
        End Sub

    End Class

    Friend Class clsDttbStatesRowChangeEventArgs
        Inherits EventArgs

        Private m_drEventRow As clsDrtbStates
        Private m_draEventAction As DataRowAction

        Public Sub New(ByVal row As clsDrtbStates, ByVal action As DataRowAction)
            MyBase.New()
            Me.m_drEventRow = row
            Me.m_draEventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbStates
            Get
                Return Me.m_drEventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.m_draEventAction
            End Get
        End Property

    End Class

#End Region

End Class
