Partial Friend NotInheritable Class clsDbtbYards

#Region " Typed Data Table "

    ''' <summary>
    ''' Typed table over tbYards, with the columns the family's SQL names: YardID and IsActive
    ''' are required, every other column may hold DBNull.
    ''' </summary>
    Friend Class clsDttbYards
        Inherits TypedTableBase(Of clsDrtbYards)

        Private m_dcYardID As DataColumn
        Private m_dcBranchNo As DataColumn
        Private m_dcBranchName As DataColumn
        Private m_dcCompanyName As DataColumn
        Private m_dcBranchType As DataColumn
        Private m_dcRegionName As DataColumn
        Private m_dcStateName As DataColumn
        Private m_dcPhoneNo As DataColumn
        Private m_dcFaxNo As DataColumn
        Private m_dcLotUnitNo As DataColumn
        Private m_dcAddress1 As DataColumn
        Private m_dcAddress2 As DataColumn
        Private m_dcLockedBag As DataColumn
        Private m_dcPostalAddress1 As DataColumn
        Private m_dcPostalAddress2 As DataColumn
        Private m_dcEmailAddress As DataColumn
        Private m_dcIsActive As DataColumn

        Public Event tbYardsRowChanging As tbYardsRowChangeEventHandler
        Public Event tbYardsRowChanged As tbYardsRowChangeEventHandler
        Public Event tbYardsRowDeleting As tbYardsRowChangeEventHandler
        Public Event tbYardsRowDeleted As tbYardsRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbYards"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The source table must belong to a DataSet, because its settings are compared with the
        ''' DataSet's. Case sensitivity, locale and namespace are copied only where they differ from
        ''' the DataSet.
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
        ''' The base constructor restores the columns from serialized data. InitVars then rebinds
        ''' the column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property YardIDColumn() As DataColumn
            Get
                Return Me.m_dcYardID
            End Get
        End Property

        Public ReadOnly Property BranchNoColumn() As DataColumn
            Get
                Return Me.m_dcBranchNo
            End Get
        End Property

        Public ReadOnly Property BranchNameColumn() As DataColumn
            Get
                Return Me.m_dcBranchName
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.m_dcCompanyName
            End Get
        End Property

        Public ReadOnly Property BranchTypeColumn() As DataColumn
            Get
                Return Me.m_dcBranchType
            End Get
        End Property

        Public ReadOnly Property RegionNameColumn() As DataColumn
            Get
                Return Me.m_dcRegionName
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return Me.m_dcStateName
            End Get
        End Property

        Public ReadOnly Property PhoneNoColumn() As DataColumn
            Get
                Return Me.m_dcPhoneNo
            End Get
        End Property

        Public ReadOnly Property FaxNoColumn() As DataColumn
            Get
                Return Me.m_dcFaxNo
            End Get
        End Property

        Public ReadOnly Property LotUnitNoColumn() As DataColumn
            Get
                Return Me.m_dcLotUnitNo
            End Get
        End Property

        Public ReadOnly Property Address1Column() As DataColumn
            Get
                Return Me.m_dcAddress1
            End Get
        End Property

        Public ReadOnly Property Address2Column() As DataColumn
            Get
                Return Me.m_dcAddress2
            End Get
        End Property

        Public ReadOnly Property LockedBagColumn() As DataColumn
            Get
                Return Me.m_dcLockedBag
            End Get
        End Property

        Public ReadOnly Property PostalAddress1Column() As DataColumn
            Get
                Return Me.m_dcPostalAddress1
            End Get
        End Property

        Public ReadOnly Property PostalAddress2Column() As DataColumn
            Get
                Return Me.m_dcPostalAddress2
            End Get
        End Property

        Public ReadOnly Property EmailAddressColumn() As DataColumn
            Get
                Return Me.m_dcEmailAddress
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrtbYards
            Get
                Return CType(Me.Rows(index), clsDrtbYards)
            End Get
        End Property

        Public Overloads Sub AddtbYardsRow(ByVal row As clsDrtbYards)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddtbYardsRow(ByVal YardID As Guid, ByVal BranchNo As Int16, ByVal BranchName As String, ByVal CompanyName As String, ByVal BranchType As String, ByVal RegionName As String, ByVal StateName As String, ByVal PhoneNo As String, ByVal FaxNo As String, ByVal LotUnitNo As String, ByVal Address1 As String, ByVal Address2 As String, ByVal LockedBag As String, ByVal PostalAddress1 As String, ByVal PostalAddress2 As String, ByVal EmailAddress As String, ByVal IsActive As Boolean) As clsDrtbYards
            Dim rowtbYardsRow As clsDrtbYards = CType(Me.NewRow, clsDrtbYards)
            ' The value order must match the column order added in InitClass.
            Dim columnValuesArray() As Object = New Object() {YardID, BranchNo, BranchName, CompanyName, BranchType, RegionName, StateName, PhoneNo, FaxNo, LotUnitNo, Address1, Address2, LockedBag, PostalAddress1, PostalAddress2, EmailAddress, IsActive}
            rowtbYardsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbYardsRow)
            Return rowtbYardsRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbYards = CType(MyBase.Clone, clsDttbYards)
            ' The clone has its own column objects, so its column fields are bound again.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbYards
        End Function

        ''' <summary>
        ''' Column lookups are by name, so these strings must stay in step with InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcYardID = MyBase.Columns("YardID")
            Me.m_dcBranchNo = MyBase.Columns("BranchNo")
            Me.m_dcBranchName = MyBase.Columns("BranchName")
            Me.m_dcCompanyName = MyBase.Columns("CompanyName")
            Me.m_dcBranchType = MyBase.Columns("BranchType")
            Me.m_dcRegionName = MyBase.Columns("RegionName")
            Me.m_dcStateName = MyBase.Columns("StateName")
            Me.m_dcPhoneNo = MyBase.Columns("PhoneNo")
            Me.m_dcFaxNo = MyBase.Columns("FaxNo")
            Me.m_dcLotUnitNo = MyBase.Columns("LotUnitNo")
            Me.m_dcAddress1 = MyBase.Columns("Address1")
            Me.m_dcAddress2 = MyBase.Columns("Address2")
            Me.m_dcLockedBag = MyBase.Columns("LockedBag")
            Me.m_dcPostalAddress1 = MyBase.Columns("PostalAddress1")
            Me.m_dcPostalAddress2 = MyBase.Columns("PostalAddress2")
            Me.m_dcEmailAddress = MyBase.Columns("EmailAddress")
            Me.m_dcIsActive = MyBase.Columns("IsActive")
        End Sub

        Private Sub InitClass()
            Me.m_dcYardID = New System.Data.DataColumn("YardID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcYardID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcYardID)
            Me.m_dcBranchNo = New System.Data.DataColumn("BranchNo", GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcBranchNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBranchNo)
            Me.m_dcBranchName = New System.Data.DataColumn("BranchName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBranchName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBranchName)
            Me.m_dcCompanyName = New System.Data.DataColumn("CompanyName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyName)
            Me.m_dcBranchType = New System.Data.DataColumn("BranchType", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBranchType.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcBranchType)
            Me.m_dcRegionName = New System.Data.DataColumn("RegionName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRegionName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRegionName)
            Me.m_dcStateName = New System.Data.DataColumn("StateName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcStateName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcStateName)
            Me.m_dcPhoneNo = New System.Data.DataColumn("PhoneNo", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPhoneNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPhoneNo)
            Me.m_dcFaxNo = New System.Data.DataColumn("FaxNo", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcFaxNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcFaxNo)
            Me.m_dcLotUnitNo = New System.Data.DataColumn("LotUnitNo", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLotUnitNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcLotUnitNo)
            Me.m_dcAddress1 = New System.Data.DataColumn("Address1", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcAddress1.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcAddress1)
            Me.m_dcAddress2 = New System.Data.DataColumn("Address2", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcAddress2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcAddress2)
            Me.m_dcLockedBag = New System.Data.DataColumn("LockedBag", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLockedBag.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcLockedBag)
            Me.m_dcPostalAddress1 = New System.Data.DataColumn("PostalAddress1", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPostalAddress1.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPostalAddress1)
            Me.m_dcPostalAddress2 = New System.Data.DataColumn("PostalAddress2", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPostalAddress2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPostalAddress2)
            Me.m_dcEmailAddress = New System.Data.DataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEmailAddress.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcEmailAddress)
            Me.m_dcIsActive = New System.Data.DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcIsActive)
        End Sub

        Public Function NewtbYardsRow() As clsDrtbYards
            Return CType(Me.NewRow, clsDrtbYards)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbYards(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbYards)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent tbYardsRowChanged(Me, New clsDttbYardsRowChangeEventArgs(CType(e.Row, clsDrtbYards), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent tbYardsRowChanging(Me, New clsDttbYardsRowChangeEventArgs(CType(e.Row, clsDrtbYards), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent tbYardsRowDeleted(Me, New clsDttbYardsRowChangeEventArgs(CType(e.Row, clsDrtbYards), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent tbYardsRowDeleting(Me, New clsDttbYardsRowChangeEventArgs(CType(e.Row, clsDrtbYards), e.Action))
        End Sub

        Public Sub RemovetbYardsRow(ByVal row As clsDrtbYards)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub tbYardsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbYardsRowChangeEventArgs)

    End Class

#End Region

#Region " Typed Data Row "

    ''' <summary>
    ''' Head of the typed row over tbYards: the constructor and the columns up to PhoneNo. The rest
    ''' of the row class is in clsDbtbYards.5.vb.
    ''' </summary>
    Partial Friend Class clsDrtbYards

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached so the property accessors can reach its column objects.
            Me.m_dttbYards = CType(Me.Table, clsDbtbYards.clsDttbYards)
        End Sub

        Public Property YardID() As Guid
            Get
                Return CType(Me(Me.m_dttbYards.YardIDColumn), Guid)
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbYards.YardIDColumn) = value
            End Set
        End Property

        Public Property BranchNo() As Int16
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.BranchNoColumn), Int16)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'BranchNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Int16)
                Me(Me.m_dttbYards.BranchNoColumn) = value
            End Set
        End Property

        Public Function IsBranchNoNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.BranchNoColumn)
        End Function

        Public Sub SetBranchNoNull()
            Me(Me.m_dttbYards.BranchNoColumn) = System.Convert.DBNull
        End Sub

        Public Property BranchName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.BranchNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'BranchName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.BranchNameColumn) = value
            End Set
        End Property

        Public Function IsBranchNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.BranchNameColumn)
        End Function

        Public Sub SetBranchNameNull()
            Me(Me.m_dttbYards.BranchNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.CompanyNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'CompanyName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.m_dttbYards.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property BranchType() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.BranchTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'BranchType' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.BranchTypeColumn) = value
            End Set
        End Property

        Public Function IsBranchTypeNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.BranchTypeColumn)
        End Function

        Public Sub SetBranchTypeNull()
            Me(Me.m_dttbYards.BranchTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property RegionName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.RegionNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'RegionName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.RegionNameColumn) = value
            End Set
        End Property

        Public Function IsRegionNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.RegionNameColumn)
        End Function

        Public Sub SetRegionNameNull()
            Me(Me.m_dttbYards.RegionNameColumn) = System.Convert.DBNull
        End Sub

        Public Property StateName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.StateNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'StateName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.StateNameColumn) = value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            Me(Me.m_dttbYards.StateNameColumn) = System.Convert.DBNull
        End Sub

        Public Property PhoneNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.PhoneNoColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'PhoneNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.PhoneNoColumn) = value
            End Set
        End Property

        Public Function IsPhoneNoNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.PhoneNoColumn)
        End Function

    End Class

#End Region

End Class
