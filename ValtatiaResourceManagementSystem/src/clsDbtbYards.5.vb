' Gives typed access to the cells of a yard row in a DataSet. Each string column gets a property
' that reads or writes the cell through a column object from the row's table reference, plus an
' IsXNull test and a SetXNull that stores DBNull. Reading a string property whose cell holds
' DBNull makes the cast fail, and the getter rethrows that as a StrongTypingException, so callers
' test the matching IsXNull first. The Boolean IsActive property casts with no such wrapping. A
' small EventArgs class pairs a yard row with the DataRowAction applied to it, so one object
' reports which row changed and how.
Partial Friend NotInheritable Class clsDbtbYards
    Inherits DataSet

    Partial Friend Class clsDrtbYards
        Inherits DataRow

        ''' <summary>
        ''' Table reference whose column properties key every cell read and write in this row. Every
        ''' member below dereferences it, so it has to be assigned before any property or null
        ''' helper is called.
        ''' </summary>
        Private m_dttbYards As clsDbtbYards.clsDttbYards

        ''' <summary>
        ''' Stores DBNull, the value IsNull tests for, rather than an empty string, so the phone
        ''' number reads back as null and not as blank text.
        ''' </summary>
        Public Sub SetPhoneNoNull()
            Me(Me.m_dttbYards.PhoneNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter casts the cell through the indexer. A DBNull cell makes CType throw
        ''' InvalidCastException, which is turned into a StrongTypingException naming the column.
        ''' </summary>
        Public Property FaxNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.FaxNoColumn), String)
                Catch e As System.InvalidCastException
                    ' The cast error is passed on as the inner exception so its stack trace is
                    ' kept.
                    Throw New System.Data.StrongTypingException("The value for column 'FaxNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.FaxNoColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the cell holds DBNull. Call it before reading FaxNo on a row where the
        ''' fax number is optional.
        ''' </summary>
        Public Function IsFaxNoNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.FaxNoColumn)
        End Function

        Public Sub SetFaxNoNull()
            Me(Me.m_dttbYards.FaxNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same read and write pattern as FaxNo. A DBNull lot or unit number surfaces only when
        ''' read, not when the row is loaded.
        ''' </summary>
        Public Property LotUnitNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.LotUnitNoColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LotUnitNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' An empty string is stored as a real value, so IsLotUnitNoNull stays False after
                ' it is assigned.
                Me(Me.m_dttbYards.LotUnitNoColumn) = value
            End Set
        End Property

        Public Function IsLotUnitNoNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.LotUnitNoColumn)
        End Function

        Public Sub SetLotUnitNoNull()
            Me(Me.m_dttbYards.LotUnitNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Address1 and Address2 are separate nullable columns. Each has its own null test and
        ''' clear, so one line can be null while the other holds text.
        ''' </summary>
        Public Property Address1() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.Address1Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Address1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.Address1Column) = value
            End Set
        End Property

        Public Function IsAddress1Null() As Boolean
            Return Me.IsNull(Me.m_dttbYards.Address1Column)
        End Function

        ''' <summary>
        ''' Clears only Address1 and leaves Address2 as it is.
        ''' </summary>
        Public Sub SetAddress1Null()
            Me(Me.m_dttbYards.Address1Column) = System.Convert.DBNull
        End Sub

        Public Property Address2() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.Address2Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Address2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.Address2Column) = value
            End Set
        End Property

        Public Function IsAddress2Null() As Boolean
            Return Me.IsNull(Me.m_dttbYards.Address2Column)
        End Function

        Public Sub SetAddress2Null()
            Me(Me.m_dttbYards.Address2Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Locked bag text is kept apart from the street and postal address columns, with the same
        ''' DBNull guard on read.
        ''' </summary>
        Public Property LockedBag() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.LockedBagColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LockedBag' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.LockedBagColumn) = value
            End Set
        End Property

        Public Function IsLockedBagNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.LockedBagColumn)
        End Function

        Public Sub SetLockedBagNull()
            Me(Me.m_dttbYards.LockedBagColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The postal lines mirror the street address pair. Reading either one while its cell is
        ''' DBNull throws StrongTypingException.
        ''' </summary>
        Public Property PostalAddress1() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.PostalAddress1Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'PostalAddress1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.PostalAddress1Column) = value
            End Set
        End Property

        Public Function IsPostalAddress1Null() As Boolean
            Return Me.IsNull(Me.m_dttbYards.PostalAddress1Column)
        End Function

        Public Sub SetPostalAddress1Null()
            Me(Me.m_dttbYards.PostalAddress1Column) = System.Convert.DBNull
        End Sub

        Public Property PostalAddress2() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.PostalAddress2Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'PostalAddress2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.PostalAddress2Column) = value
            End Set
        End Property

        Public Function IsPostalAddress2Null() As Boolean
            Return Me.IsNull(Me.m_dttbYards.PostalAddress2Column)
        End Function

        Public Sub SetPostalAddress2Null()
            Me(Me.m_dttbYards.PostalAddress2Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter returns the text as stored, with no format checks.
        ''' </summary>
        Public Property EmailAddress() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbYards.EmailAddressColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'EmailAddress' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbYards.EmailAddressColumn) = value
            End Set
        End Property

        Public Function IsEmailAddressNull() As Boolean
            Return Me.IsNull(Me.m_dttbYards.EmailAddressColumn)
        End Function

        Public Sub SetEmailAddressNull()
            Me(Me.m_dttbYards.EmailAddressColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unlike the string properties, no Try wraps this cast. A DBNull cell makes CType to
        ''' Boolean throw a plain InvalidCastException, not a StrongTypingException.
        ''' </summary>
        Public Property IsActive() As Boolean
            Get
                Return CType(Me(Me.m_dttbYards.IsActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbYards.IsActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries one changed yard row and the action applied to it, as one argument object for a
    ''' handler.
    ''' </summary>
    Friend Class clsDttbYardsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrtbYards
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are fixed at construction and only exposed read-only, so a handler cannot
        ''' replace the row or action it was given.
        ''' </summary>
        Public Sub New(ByVal row As clsDrtbYards, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrtbYards
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells a handler which change happened, for example Add, Change or Delete, so it can
        ''' branch on the kind of change.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
