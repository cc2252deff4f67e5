Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbtbRoles
    
    Partial Friend Class clsDttbRoles
        Inherits Global.System.Data.TypedTableBase(Of clsDrtbRoles)
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbRolesRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbRolesRowDeleted(Me, New clsDttbRolesRowChangeEventArgs(CType(e.Row,clsDrtbRoles), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbRolesRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbRolesRowDeleting(Me, New clsDttbRolesRowChangeEventArgs(CType(e.Row,clsDrtbRoles), e.Action))
            End If
        End Sub
        
        Public Sub RemovetbRolesRow(ByVal row As clsDrtbRoles)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub tbRolesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbRolesRowChangeEventArgs)
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrtbRoles
        Inherits Global.System.Data.DataRow
        
        Private m_dttbRoles As clsDttbRoles
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbRoles = CType(Me.Table,clsDttbRoles)
        End Sub
        
        Public Property RoleID() As Integer
            Get
                Return CType(Me(Me.m_dttbRoles.RoleIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dttbRoles.RoleIDColumn) = value
            End Set
        End Property
        
        Public Property RoleName() As String
            Get
                Try 
                    Return CType(Me(Me.m_dttbRoles.RoleNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RoleName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dttbRoles.RoleNameColumn) = value
            End Set
        End Property
        
        Public Function IsRoleNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbRoles.RoleNameColumn)
        End Function
        
        Public Sub SetRoleNameNull()
            Me(Me.m_dttbRoles.RoleNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property RoleDescription() As String
            Get
                Return CType(Me(Me.m_dttbRoles.RoleDescriptionColumn),String)
            End Get
            Set
                Me(Me.m_dttbRoles.RoleDescriptionColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDttbRolesRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrtbRoles
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrtbRoles, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrtbRoles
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
End Class
