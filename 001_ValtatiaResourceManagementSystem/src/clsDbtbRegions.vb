''' <summary>
''' Data class over table tbRegions (RegionID, RegionName, IsActive): the sorted list the screens' drop-downs
''' bind and the update the region screen uses to retire a row.
''' </summary>
Partial Friend NotInheritable Class clsDbtbRegions

#Region " GetDataTableSort "

    ''' <summary>
    ''' Returns every row of tbRegions, retired ones included, in the order given. The order text is
    ''' spliced into the SQL, so it is checked first: each comma-separated term must be a column of
    ''' tbRegions, optionally bracketed, with an optional ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Column names and sort directions, e.g. "RegionName ASC".</param>
    ''' <returns>A clsDttbRegions with the rows in the requested order.</returns>
    ''' <exception cref="ApplicationException">Thrown when the order is refused or the query fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbRegions

        Dim dttbRegions As clsDttbRegions

        Try
            Dim strSQL As String = "SELECT [RegionID], [RegionName], [IsActive] FROM [tbRegions] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dttbRegions = New clsDttbRegions
                        sdaAdapter.Fill(dttbRegions)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRegions.GetDataTableSort: Error retrieving data from table ""tbRegions"": " & ex.Message, ex)
        End Try

        Return dttbRegions

    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Sets only the columns named by the parameters on the row with the given RegionID; every other
    ''' column keeps its value. Each parameter name, minus its '@', is the column name, e.g.
    ''' "@IsActive" gives "[IsActive] = @IsActive".
    ''' </summary>
    ''' <param name="guidRegionID">Key of the row to update.</param>
    ''' <param name="aspParams">One SqlParameter per column to set, each named "@" plus the column.</param>
    ''' <exception cref="ApplicationException">Thrown when a name lacks its '@' or the update fails.</exception>
    Friend Shared Sub Update(ByVal guidRegionID As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim lstrFields As New List(Of String)
        Dim strSQL As String

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSQL = "UPDATE [tbRegions] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [RegionID] = @RegionID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@RegionID", SqlDbType.UniqueIdentifier).Value = guidRegionID
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbRegions.Update: Error updating record in table ""tbRegions"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Rebuilds an ORDER BY list from the columns of tbRegions. A term that is not a known column with
    ''' an optional ASC or DESC throws ArgumentException; Nothing fails on Split.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        Dim astrColumns() As String = {"RegionID", "RegionName", "IsActive"}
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
    ''' Typed table holding RegionID (Guid, required), RegionName and IsActive (both nullable).
    ''' </summary>
    Friend Class clsDttbRegions
        Inherits TypedTableBase(Of clsDrtbRegions)

        Private m_dcRegionID As DataColumn
        Private m_dcRegionName As DataColumn
        Private m_dcIsActive As DataColumn

        Public Event tbRegionsRowChanging As tbRegionsRowChangeEventHandler
        Public Event tbRegionsRowChanged As tbRegionsRowChangeEventHandler
        Public Event tbRegionsRowDeleting As tbRegionsRowChangeEventHandler
        Public Event tbRegionsRowDeleted As tbRegionsRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbRegions"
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

        Public ReadOnly Property RegionIDColumn() As DataColumn
            Get
                Return Me.m_dcRegionID
            End Get
        End Property

        Public ReadOnly Property RegionNameColumn() As DataColumn
            Get
                Return Me.m_dcRegionName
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbRegions
            Get
                Return CType(Me.Rows(index), clsDrtbRegions)
            End Get
        End Property

        Public Overloads Sub AddtbRegionsRow(ByVal row As clsDrtbRegions)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddtbRegionsRow(ByVal RegionID As Guid, ByVal RegionName As String, ByVal IsActive As Boolean) As clsDrtbRegions
            Dim rowtbRegionsRow As clsDrtbRegions = CType(Me.NewRow, clsDrtbRegions)
            ' The value order must match the column order added in InitClass: ID, name, active
            ' flag.
            Dim columnValuesArray() As Object = New Object() {RegionID, RegionName, IsActive}
            rowtbRegionsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbRegionsRow)
            Return rowtbRegionsRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbRegions = CType(MyBase.Clone, clsDttbRegions)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbRegions
        End Function

        Friend Sub InitVars()
            Me.m_dcRegionID = MyBase.Columns("RegionID")
            Me.m_dcRegionName = MyBase.Columns("RegionName")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        Private Sub InitClass()
            Me.m_dcRegionID = New System.Data.DataColumn("RegionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcRegionID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcRegionID)
            Me.m_dcRegionName = New System.Data.DataColumn("RegionName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRegionName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRegionName)
            Me.m_dcIsActive = New System.Data.DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        Public Function NewtbRegionsRow() As clsDrtbRegions
            Return CType(Me.NewRow, clsDrtbRegions)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbRegions(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbRegions)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbRegionsRowChanged(Me, New clsDttbRegionsRowChangeEventArgs(CType(e.Row, clsDrtbRegions), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbRegionsRowChanging(Me, New clsDttbRegionsRowChangeEventArgs(CType(e.Row, clsDrtbRegions), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbRegionsRowDeleted(Me, New clsDttbRegionsRowChangeEventArgs(CType(e.Row, clsDrtbRegions), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbRegionsRowDeleting(Me, New clsDttbRegionsRowChangeEventArgs(CType(e.Row, clsDrtbRegions), e.Action))
        End Sub

        Public Sub RemovetbRegionsRow(ByVal row As clsDrtbRegions)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbRegionsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbRegionsRowChangeEventArgs)

    End Class

    Friend Class clsDrtbRegions
        Inherits DataRow

        Private m_dttbRegions As clsDttbRegions

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbRegions = CType(Me.Table, clsDttbRegions)
        End Sub

        Public Property RegionID() As Guid
            Get
                Return CType(Me(Me.m_dttbRegions.RegionIDColumn), Guid)
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbRegions.RegionIDColumn) = value
            End Set
        End Property

        Public Property RegionName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbRegions.RegionNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RegionName' in table 'tbRegions' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbRegions.RegionNameColumn) = value
            End Set
        End Property

        Public Function IsRegionNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbRegions.RegionNameColumn)
        End Function

        Public Sub SetRegionNameNull()
            Me(Me.m_dttbRegions.RegionNameColumn) = System.Convert.DBNull
        End Sub

        Public Property IsActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dttbRegions.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsActive' in table 'tbRegions' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbRegions.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbRegions.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbRegions.IsActiveColumn) = System.Convert.DBNull
        End Sub

    End Class

    Friend Class clsDttbRegionsRowChangeEventArgs
        Inherits EventArgs

        Private m_drEventRow As clsDrtbRegions
        Private m_draEventAction As DataRowAction

        Public Sub New(ByVal row As clsDrtbRegions, ByVal action As DataRowAction)
            MyBase.New()
            Me.m_drEventRow = row
            Me.m_draEventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbRegions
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
