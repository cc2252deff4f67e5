' Wraps data access for the users table in one class. The class's shared methods run parameterised
' SQL against it: they delete a user by ID, search by name and active flag, look up an ID from a
' user name, and test whether a user name is already taken by another user. The nested
' clsDttbUsers and clsDrtbUsers form a strongly typed DataTable/DataRow pair for the same columns.
' The table builds its columns in InitClass, caches them in fields, and makes NewRow produce typed
' rows that read and write those cached columns. Its row events are re-raised with
' clsDttbUsersRowChangeEventArgs so handlers receive the typed row.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbUsers

#Region " Delete Method "

    ''' <summary>
    ''' Deletes the user row whose UserID matches, on a connection the caller has already opened and
    ''' still owns; it is neither opened nor closed here. The affected-row count from
    ''' ExecuteNonQuery is discarded, so an ID that matches nothing completes without error.
    ''' </summary>
    Friend Shared Sub [Delete](ByVal scConnection As SqlConnection, _
            ByVal guidUserID As Guid)
        Try
            Dim strCommandText As String
            strCommandText = "DELETE FROM [tbUsers] " & _
                "WHERE [UserID] = @UserID"
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.Parameters.AddWithValue("@UserID", guidUserID)
                scCommand.ExecuteNonQuery()
            End Using  'scCommand
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so it is not wrapped like the other
            ' failures below.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped in an ApplicationException that prefixes the method and
            ' table name and keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbtbUsers.Delete: " & _
                "Error deleting data from table ""tbUsers"": " & ex.Message, _
                ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same delete as the overload above, but the command is enlisted in the caller's transaction.
    ''' ADO.NET requires this whenever the connection has a pending local transaction, and it lets
    ''' the delete be committed or rolled back together with the caller's other statements.
    ''' </summary>
    Friend Shared Sub [Delete](ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal guidUserID As Guid)
        Try
            Dim strCommandText As String
            strCommandText = "DELETE FROM [tbUsers] " & _
                "WHERE [UserID] = @UserID"
            Using scCommand As New SqlCommand(strCommandText, _
                    scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@UserID", guidUserID)
                scCommand.ExecuteNonQuery()
            End Using  'scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbUsers.Delete: " & _
                "Error deleting data from table ""tbUsers"": " & ex.Message, _
                ex)
        End Try
    End Sub

#End Region

#Region " GetDataTable Method "

    ''' <summary>
    ''' Returns a fresh, detached DataTable of matching users and opens and closes its own
    ''' connection from g_strConnectionString. The name arguments go straight into SQL LIKE, so any
    ''' wildcards must already be in them: "J%" matches "John", while "Smith" with no % matches only
    ''' that exact value. The result columns are aliased for display ("First Name", "Last Name",
    ''' "Position"), so this table does not share the column names of clsDttbUsers.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal strFirstName As String, ByVal strLastName As String, ByVal isActive As Boolean) As DataTable
        Dim dtDataTable As DataTable
        Try
            Dim strSelect As String

            ' When isActive is True, only active users are returned. When it is False, the
            ' IsActive filter is left out entirely, so active and inactive users both come back
            ' rather than inactive users alone.
            If isActive = True Then
                strSelect = "SELECT u.[UserID], u.[UserName] , u.[FirstName] as [First Name], u.[LastName] as [Last Name], u.[PositionDescription] as [Position], u.[IsActive] " & _
                        "FROM [tbUsers] as u " & _
                        "WHERE u.[IsActive] = @IsActive AND u.[FirstName] LIKE @FirstName AND u.[LastName] LIKE @LastName"
            Else
                strSelect = "SELECT u.[UserID], u.[UserName] , u.[FirstName] as [First Name], u.[LastName] as [Last Name], u.[PositionDescription] as [Position], u.[IsActive] " & _
                       "FROM [tbUsers] as u  WHERE u.[FirstName] LIKE @FirstName AND u.[LastName] LIKE @LastName"

            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' @IsActive is added only when the query text contains it, so the parameter
                    ' list always matches the SQL chosen above.
                    If isActive = True Then
                        scCommand.Parameters.Add(New SqlParameter("@IsActive", isActive))
                    End If
                    scCommand.Parameters.Add(New SqlParameter("@FirstName", strFirstName))
                    scCommand.Parameters.Add(New SqlParameter("@LastName", strLastName))

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' The table is named "tbUsers" before Fill, which then creates its columns
                        ' from the result set.
                        dtDataTable = New DataTable("tbUsers")

                        sdaDataAdapter.Fill(dtDataTable)
                    End Using  'sdaDataAdapter
                End Using  'scCommand

                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Any failure, including a failed connect, is wrapped in an ApplicationException that
            ' keeps the original as InnerException.
            Throw New ApplicationException("clsDBUser.GetDataTable: " & _
                "Error retrieving data from table ""tbUser"": " & ex.Message, _
                ex)
        End Try

        Return dtDataTable
    End Function


    ''' <summary>
    ''' Looks up the UserID for an exact user name, using its own connection. ExecuteScalar returns
    ''' the first column of the first row, or Nothing when no row matches; VB converts Nothing to
    ''' Guid.Empty, so an unknown name yields Guid.Empty rather than an error. If several rows share
    ''' the name, only the first row the server returns is used.
    ''' </summary>
    Public Shared Function GetUserID(ByVal strUserName As String) As Guid
        Dim ds As New DataSet
        Dim guiduserReturn As Guid = Guid.Empty

        Try
            Dim strSelect As String = "SELECT [UserID] FROM [tbUsers] " & _
            "WHERE [UserName] = @UserName"
            Using scConnection As New SqlConnection(g_strConnectionString)
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scConnection.Open()
                    With scCommand
                        .Parameters.Add(New SqlParameter("@UserName", strUserName))
                    End With
                    guiduserReturn = scCommand.ExecuteScalar
                    scConnection.Close()
                End Using
            End Using

        Catch ex As Exception
            guiduserReturn = Nothing
            ' Failures surface as a plain Exception carrying only the message text, with no
            ' InnerException attached.
            Throw New Exception("clsDBUsers - GetUserID: " & ex.Message)
        End Try

        Return guiduserReturn

    End Function

#End Region


#Region " CheckExistForUpdating Method "

    ''' <summary>
    ''' Returns True when some other user already has strUserName. Rows whose UserID equals
    ''' guidUserID are excluded, so a user keeping their own name gets False. For example, renaming
    ''' user A to "bob" while user B holds "bob" gives one row and True, and saving A as "alice"
    ''' when only A has "alice" gives zero rows and False.
    ''' </summary>
    Friend Shared Function CheckExistForUpdating(ByVal guidUserID As Guid, ByVal strUserName As String) As Boolean
        Try
            Dim strSelect As String

            strSelect = "SELECT [UserID], [UserName] " & _
                       "FROM [tbUsers] WHERE [UserID] <> @UserID AND [UserName] = @UserName"


            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)

                    scCommand.Parameters.Add(New SqlParameter("@UserID", guidUserID))
                    scCommand.Parameters.Add(New SqlParameter("@UserName", strUserName))

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim dtRecord As New DataTable("User")

                        sdaDataAdapter.Fill(dtRecord)

                        ' Only the row count matters, so any match at all counts as a conflict.
                        ' Returning from inside the Using blocks still disposes the adapter,
                        ' command and connection.
                        If dtRecord.Rows.Count > 0 Then
                            Return True
                        End If

                        Return False
                    End Using  'sdaDataAdapter
                End Using  'scCommand
            End Using  'scConnection

        Catch ex As Exception
            ' Failures are wrapped in an ApplicationException with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDBUser.CheckExistForUpdating: " & _
                "Error retrieving data from table ""User"": " & ex.Message, _
                ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' A strongly typed DataTable for user rows. Each column is created once in InitClass and
    ''' cached in a field, so the typed row properties can reach it without a lookup by name. Any
    ''' path that produces new column objects (cloning, deserialisation) must call InitVars to
    ''' rebind those fields.
    ''' </summary>
    Friend Class clsDttbUsers

        Inherits TypedTableBase(Of clsDrtbUsers)


        ''' <summary>
        ''' The cached DataColumn fields below are filled by InitClass when the table is built, or
        ''' by InitVars after a clone or deserialisation. The column properties return them
        ''' directly.
        ''' </summary>
        Private m_dcUserID As DataColumn

        Private m_dcRoleID As DataColumn

        Private m_dcUsername As DataColumn

        Private m_dcPassword As DataColumn

        Private m_dcFirstName As DataColumn

        Private m_dcLastName As DataColumn

        Private m_dcPositionDescription As DataColumn

        Private m_dcIsActive As DataColumn

        Private m_dcCreatedDate As DataColumn

        Private m_dcModifiedDate As DataColumn

        ''' <summary>
        ''' Builds an empty table with all ten columns. BeginInit/EndInit bracket the column setup
        ''' so the table finishes initialising only after every column has been added.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tbUsers"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub


        ''' <summary>
        ''' Copies only table-level settings from another table: name, prefix, capacity, and
        ''' case-sensitivity, locale and namespace where they differ from that table's DataSet. It
        ''' adds no columns or rows. It reads table.DataSet, so the source table is expected to
        ''' belong to a DataSet.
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
        ''' Deserialisation constructor. The base class restores the columns from the serialised
        ''' data, and InitVars then points the cached fields at those restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property UserIDColumn() As DataColumn
            Get
                Return Me.m_dcUserID
            End Get
        End Property


        Public ReadOnly Property RoleIDColumn() As DataColumn
            Get
                Return Me.m_dcRoleID
            End Get
        End Property

        Public ReadOnly Property UsernameColumn() As DataColumn
            Get
                Return Me.m_dcUsername
            End Get
        End Property

        Public ReadOnly Property PasswordColumn() As DataColumn
            Get
                Return Me.m_dcPassword
            End Get
        End Property

        Public ReadOnly Property FirstNameColumn() As DataColumn
            Get
                Return Me.m_dcFirstName
            End Get
        End Property

        Public ReadOnly Property LastNameColumn() As DataColumn
            Get
                Return Me.m_dcLastName
            End Get
        End Property

        Public ReadOnly Property PositionDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcPositionDescription
            End Get
        End Property

        Public ReadOnly Property IsActiveColumn() As DataColumn
            Get
                Return Me.m_dcIsActive
            End Get
        End Property

        Public ReadOnly Property CreatedDateColumn() As DataColumn
            Get
                Return Me.m_dcCreatedDate
            End Get
        End Property

        Public ReadOnly Property ModifiedDateColumn() As DataColumn
            Get
                Return Me.m_dcModifiedDate
            End Get
        End Property

        ''' <summary>
        ''' Same value as Rows.Count, exposed for convenience.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row. This works because NewRowFromBuilder makes
        ''' every row this table creates a clsDrtbUsers. An index out of range throws from the Rows
        ''' collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrtbUsers
            Get
                Return CType(Me.Rows(index), clsDrtbUsers)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the DataTable row events. The On... overrides further down raise
        ''' them only after the base events have fired.
        ''' </summary>
        Public Event tbUsersRowChanging As tbUsersRowChangeEventHandler

        Public Event tbUsersRowChanged As tbUsersRowChangeEventHandler

        Public Event tbUsersRowDeleting As tbUsersRowChangeEventHandler

        Public Event tbUsersRowDeleted As tbUsersRowChangeEventHandler

        ''' <summary>
        ''' The row must have been created by this table, for example through NewtbUsersRow. Adding
        ''' a row that belongs to another table, or adding the same row twice, makes Rows.Add throw.
        ''' </summary>
        Public Overloads Sub AddtbUsersRow(ByVal row As clsDrtbUsers)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and appends a row in one call, then returns it so the caller can keep a
        ''' reference.
        ''' </summary>
        Public Overloads Function AddtbUsersRow( _
                    ByVal UserID As Guid, _
                    ByVal RoleID As System.Int32, _
                    ByVal Username As String, _
                    ByVal Password As String, _
                    ByVal FirstName As String, _
                    ByVal LastName As String, _
                    ByVal PositionDescription As String, _
                    ByVal IsActive As Boolean, _
                    ByVal CreatedDate As Date, _
                    ByVal ModifiedDate As Date) As clsDrtbUsers

            Dim rowtbUsersRow As clsDrtbUsers = CType(Me.NewRow, clsDrtbUsers)

            ' The array order must match the column order set by InitClass, because ItemArray
            ' assigns by position: index 0 is UserID, 1 RoleID, 2 Username, and so on up to 9
            ' ModifiedDate. Reordering either list would put values into the wrong columns.
            Dim columnValuesArray() As Object = New Object() {UserID, RoleID, Username, Password, FirstName, LastName, PositionDescription, IsActive, CreatedDate, ModifiedDate}

            rowtbUsersRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowtbUsersRow)

            Return rowtbUsersRow
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and gives it its own column
        ''' objects. InitVars then rebinds the cached fields to the clone's columns, so its typed
        ''' accessors read the clone and not another table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDttbUsers = CType(MyBase.Clone, clsDttbUsers)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base Clone and Copy produce this typed class instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDttbUsers
        End Function

        ''' <summary>
        ''' Binds the cached fields to existing columns by name. The names must match those used in
        ''' InitClass exactly; Columns(name) gives Nothing for a name that is not found.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcUserID = Me.Columns("UserID")
            Me.m_dcRoleID = Me.Columns("RoleID")
            Me.m_dcUsername = Me.Columns("Username")
            Me.m_dcPassword = Me.Columns("Password")
            Me.m_dcFirstName = Me.Columns("FirstName")
            Me.m_dcLastName = Me.Columns("LastName")
            Me.m_dcPositionDescription = Me.Columns("PositionDescription")
            Me.m_dcIsActive = Me.Columns("IsActive")
            Me.m_dcCreatedDate = Me.Columns("CreatedDate")
            Me.m_dcModifiedDate = Me.Columns("ModifiedDate")
        End Sub

        ''' <summary>
        ''' Creates the ten columns in a fixed order. UserID is the only column that rejects DBNull;
        ''' every other column accepts it, which is why the row class has Is...Null and Set...Null
        ''' helpers for each of them.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcUserID = New DataColumn("UserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcUserID)

            Me.m_dcRoleID = New DataColumn("RoleID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcRoleID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRoleID)

            Me.m_dcUsername = New DataColumn("Username", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcUsername.AllowDBNull = True
            Me.Columns.Add(Me.m_dcUsername)

            Me.m_dcPassword = New DataColumn("Password", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPassword.AllowDBNull = True
            Me.Columns.Add(Me.m_dcPassword)

            Me.m_dcFirstName = New DataColumn("FirstName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcFirstName.AllowDBNull = True
            Me.Columns.Add(Me.m_dcFirstName)

            Me.m_dcLastName = New DataColumn("LastName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLastName.AllowDBNull = True
            Me.Columns.Add(Me.m_dcLastName)

            Me.m_dcPositionDescription = New DataColumn("PositionDescription", GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPositionDescription.AllowDBNull = True
            Me.Columns.Add(Me.m_dcPositionDescription)

            Me.m_dcIsActive = New DataColumn("IsActive", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsActive.AllowDBNull = True
            Me.Columns.Add(Me.m_dcIsActive)

            Me.m_dcCreatedDate = New DataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreatedDate.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCreatedDate)

            Me.m_dcModifiedDate = New DataColumn("ModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcModifiedDate.AllowDBNull = True
            Me.Columns.Add(Me.m_dcModifiedDate)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row with this table's schema. It still has to be added, for
        ''' example with AddtbUsersRow, before it becomes part of the table.
        ''' </summary>
        Public Function NewtbUsersRow() As clsDrtbUsers
            Return CType(Me.NewRow, clsDrtbUsers)
        End Function

        ''' <summary>
        ''' Makes the base NewRow construct clsDrtbUsers, which the casts in NewtbUsersRow, Item and
        ''' the event overrides depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrtbUsers(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it creates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrtbUsers)
        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged subscribers are notified before
        ''' typed ones. The Event field check skips building the event args when no typed handler is
        ''' attached. The other three overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.tbUsersRowChangedEvent) Is Nothing) Then
                RaiseEvent tbUsersRowChanged(Me, New clsDttbUsersRowChangeEventArgs(CType(e.Row, clsDrtbUsers), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.tbUsersRowChangingEvent) Is Nothing) Then
                RaiseEvent tbUsersRowChanging(Me, New clsDttbUsersRowChangeEventArgs(CType(e.Row, clsDrtbUsers), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.tbUsersRowDeletedEvent) Is Nothing) Then
                RaiseEvent tbUsersRowDeleted(Me, New clsDttbUsersRowChangeEventArgs(CType(e.Row, clsDrtbUsers), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.tbUsersRowDeletingEvent) Is Nothing) Then
                RaiseEvent tbUsersRowDeleting(Me, New clsDttbUsersRowChangeEventArgs(CType(e.Row, clsDrtbUsers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the table outright, with no Deleted state kept for a later update,
        ''' unlike calling Delete on the row.
        ''' </summary>
        Public Sub RemovetbUsersRow(ByVal row As clsDrtbUsers)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the four typed row events; it receives the table as sender
        ''' and the typed row with its action.
        ''' </summary>
        Public Delegate Sub tbUsersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDttbUsersRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row for clsDttbUsers. Each property reads or writes through the owning table's
    ''' cached column, and nullable columns come with Is...Null and Set...Null helpers.
    ''' </summary>
    Friend Class clsDrtbUsers

        Inherits DataRow


        ''' <summary>
        ''' The owning table, cast once at construction so each property can reach the typed column
        ''' accessors.
        ''' </summary>
        Private m_dttbUsers As clsDttbUsers

        ''' <summary>
        ''' Called only through the table's NewRowFromBuilder, so Me.Table is always a clsDttbUsers
        ''' here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dttbUsers = CType(Me.Table, clsDttbUsers)
        End Sub

        ''' <summary>
        ''' UserID rejects DBNull, so the stored value is normally a Guid. In the Nothing branch,
        ''' Return Nothing in a Guid property yields Guid.Empty.
        ''' </summary>
        Public Property UserID() As Guid
            Get
                Dim value As Object = Me(Me.m_dttbUsers.UserIDColumn)
                If (value Is Nothing) Then
                    Return Nothing
                Else
                    Return CType(value, Guid)
                End If
            End Get
            Set(ByVal value As Guid)
                Me(Me.m_dttbUsers.UserIDColumn) = value
            End Set
        End Property


        ''' <summary>
        ''' Reading a DBNull RoleID fails the cast to Integer. That InvalidCastException is rethrown
        ''' as StrongTypingException, so callers should check IsRoleIDNull first. The other nullable
        ''' properties below work the same way.
        ''' </summary>
        Public Property RoleID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.RoleIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RoleID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dttbUsers.RoleIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when RoleID holds DBNull, the state in which the RoleID getter would throw.
        ''' </summary>
        Public Function IsRoleIDNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.RoleIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, since an Integer property cannot hold a null value.
        ''' </summary>
        Public Sub SetRoleIDNull()
            Me(Me.m_dttbUsers.RoleIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' In VB, converting DBNull to String throws instead of returning Nothing or "", so a null
        ''' Username also surfaces as StrongTypingException.
        ''' </summary>
        Public Property Username() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.UsernameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Username' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Assigning Nothing here goes through the DataRow indexer. To store a database
                ' null explicitly, use SetUsernameNull.
                Me(Me.m_dttbUsers.UsernameColumn) = value
            End Set
        End Property

        Public Function IsUsernameNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.UsernameColumn)
        End Function

        Public Sub SetUsernameNull()
            Me(Me.m_dttbUsers.UsernameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Read the same way as Username: a DBNull value throws StrongTypingException, so check
        ''' IsPasswordNull first.
        ''' </summary>
        Public Property Password() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.PasswordColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Password' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbUsers.PasswordColumn) = value
            End Set
        End Property

        Public Function IsPasswordNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.PasswordColumn)
        End Function

        Public Sub SetPasswordNull()
            Me(Me.m_dttbUsers.PasswordColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull behaviour as Username; check IsFirstNameNull before reading.
        ''' </summary>
        Public Property FirstName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.FirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FirstName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbUsers.FirstNameColumn) = value
            End Set
        End Property

        Public Function IsFirstNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.FirstNameColumn)
        End Function

        Public Sub SetFirstNameNull()
            Me(Me.m_dttbUsers.FirstNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull behaviour as Username; check IsLastNameNull before reading.
        ''' </summary>
        Public Property LastName() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.LastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'LastName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbUsers.LastNameColumn) = value
            End Set
        End Property

        Public Function IsLastNameNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.LastNameColumn)
        End Function

        Public Sub SetLastNameNull()
            Me(Me.m_dttbUsers.LastNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull behaviour as Username; check IsPositionDescriptionNull before reading.
        ''' </summary>
        Public Property PositionDescription() As String
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.PositionDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PositionDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dttbUsers.PositionDescriptionColumn) = value
            End Set
        End Property

        Public Function IsPositionDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.PositionDescriptionColumn)
        End Function

        Public Sub SetPositionDescriptionNull()
            Me(Me.m_dttbUsers.PositionDescriptionColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' IsActive accepts DBNull, so a row can be neither True nor False. Call IsIsActiveNull
        ''' before reading to avoid the StrongTypingException.
        ''' </summary>
        Public Property IsActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.IsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dttbUsers.IsActiveColumn) = value
            End Set
        End Property

        Public Function IsIsActiveNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.IsActiveColumn)
        End Function

        Public Sub SetIsActiveNull()
            Me(Me.m_dttbUsers.IsActiveColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' CreatedDate may be DBNull; the getter then throws StrongTypingException instead of
        ''' returning a default date.
        ''' </summary>
        Public Property CreatedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.CreatedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreatedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbUsers.CreatedDateColumn) = value
            End Set
        End Property

        Public Function IsCreatedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.CreatedDateColumn)
        End Function

        Public Sub SetCreatedDateNull()
            Me(Me.m_dttbUsers.CreatedDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' ModifiedDate follows the same rule as CreatedDate: check IsModifiedDateNull before
        ''' reading.
        ''' </summary>
        Public Property ModifiedDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dttbUsers.ModifiedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ModifiedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dttbUsers.ModifiedDateColumn) = value
            End Set
        End Property

        Public Function IsModifiedDateNull() As Boolean
            Return Me.IsNull(Me.m_dttbUsers.ModifiedDateColumn)
        End Function

        ''' <summary>
        ''' Writes System.Convert.DBNull, which is DBNull.Value, the same marker IsModifiedDateNull
        ''' tests for.
        ''' </summary>
        Public Sub SetModifiedDateNull()
            Me(Me.m_dttbUsers.ModifiedDateColumn) = System.Convert.DBNull
        End Sub


    End Class

    Partial Friend Class clsDttbUsersRowChangeEventArgs

        Inherits EventArgs

        ''' <summary>
        ''' Stores the typed row and the DataRowAction (such as Add, Change or Delete) so typed
        ''' event handlers can see which row changed and how.
        ''' </summary>
        Public Sub New(ByVal row As clsDrtbUsers, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

    End Class

End Class
