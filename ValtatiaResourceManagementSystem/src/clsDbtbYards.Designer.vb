Partial Friend NotInheritable Class clsDbtbYards

#Region " Typed Data Table "

    ''' <summary>
    ''' Typed table over tbYards, with the columns the family's SQL names: YardID and IsActive
    ''' are required, every other column may hold DBNull. The column properties are the ones the
    ''' row class in clsDbtbYards.5.vb reads.
    ''' </summary>
    Friend Class clsDttbYards
        Inherits TypedTableBase(Of clsDrtbYards)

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

        Public Sub New()
            MyBase.New()
            Me.TableName = "tbYards"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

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

        Private Sub InitClass()
            MyBase.Columns.Add("YardID", GetType(System.Guid)).AllowDBNull = False
            MyBase.Columns.Add("BranchNo", GetType(System.Int16))
            MyBase.Columns.Add("BranchName", GetType(System.String))
            MyBase.Columns.Add("CompanyName", GetType(System.String))
            MyBase.Columns.Add("BranchType", GetType(System.String))
            MyBase.Columns.Add("RegionName", GetType(System.String))
            MyBase.Columns.Add("StateName", GetType(System.String))
            Me.m_dcPhoneNo = MyBase.Columns.Add("PhoneNo", GetType(System.String))
            Me.m_dcFaxNo = MyBase.Columns.Add("FaxNo", GetType(System.String))
            Me.m_dcLotUnitNo = MyBase.Columns.Add("LotUnitNo", GetType(System.String))
            Me.m_dcAddress1 = MyBase.Columns.Add("Address1", GetType(System.String))
            Me.m_dcAddress2 = MyBase.Columns.Add("Address2", GetType(System.String))
            Me.m_dcLockedBag = MyBase.Columns.Add("LockedBag", GetType(System.String))
            Me.m_dcPostalAddress1 = MyBase.Columns.Add("PostalAddress1", GetType(System.String))
            Me.m_dcPostalAddress2 = MyBase.Columns.Add("PostalAddress2", GetType(System.String))
            Me.m_dcEmailAddress = MyBase.Columns.Add("EmailAddress", GetType(System.String))
            Me.m_dcIsActive = MyBase.Columns.Add("IsActive", GetType(System.Boolean))
            Me.m_dcIsActive.AllowDBNull = False
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbYards(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbYards)
        End Function

    End Class

#End Region

#Region " Typed Data Row "

    ''' <summary>
    ''' Head of the typed row over tbYards: the constructor. The rest of the row class is in
    ''' clsDbtbYards.5.vb.
    ''' </summary>
    Partial Friend Class clsDrtbYards

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached so the property accessors can reach its column objects.
            Me.m_dttbYards = CType(Me.Table, clsDbtbYards.clsDttbYards)
        End Sub

    End Class

#End Region

End Class
