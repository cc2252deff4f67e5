' Brings a SQL Server database's schema up to a target state described by a tree of upgrade
' objects. DoUpgradeDatabase reads the stored schema version, then applies each newer
' UpgradeVersion in ascending order, recording the version number after each one completes. Within
' a version, UpgradeTable entries create missing tables, add missing columns or alter columns that
' CompareColumn reports as different, then write UpgradeRecord values; UpgradeProc entries pass
' the open connection to a caller-supplied delegate. All work shares the one connection opened by
' DoUpgradeDatabase, and the module's own transaction wraps only the version write.
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient

Public Module mdlUpgrade

    ''' <summary>
    ''' An exception from any upgrade step propagates to the caller after the connection is
    ''' disposed. Versions that completed before it stay recorded.
    ''' </summary>
    Public Sub DoUpgradeDatabase(ByVal strConnectionString As String, ByVal udDatabase As UpgradeDatabase)
        Dim scConnection As New SqlConnection(strConnectionString)
        Try
            scConnection.Open()

            Dim vCurrent As System.Version
            Try
                vCurrent = GetDatabaseVersion(scConnection, udDatabase)
            Catch ex As Exception
                vCurrent = New Version(0, 0, 0, 0)
            End Try

            ' Versions are sorted as System.Version values regardless of the order given to
            ' UpgradeDatabase, so 1.10 runs after 1.9. With versions 1.2, 1.0 and 1.1 and a stored
            ' 1.0, only 1.1 and then 1.2 run.
            For Each uvVersion As UpgradeVersion In From item In udDatabase.Versions Select item Order By item.Version
                ' An equal version counts as already applied, so rerunning with the same list
                ' changes nothing.
                If uvVersion.Version <= vCurrent Then Continue For

                ApplyUpgradeUpgrade(scConnection, uvVersion)
                vCurrent = uvVersion.Version
                ' The version is saved after each version rather than once at the end, so a rerun
                ' resumes after the last completed one. A version that throws partway is not
                ' rolled back, because its statements run outside any transaction.
                SetDatabaseVersion(scConnection, udDatabase, vCurrent)
            Next

            scConnection.Close()
        Finally
            If Not scConnection Is Nothing Then scConnection.Dispose()
        End Try
    End Sub

    Private Function GetDatabaseVersion(ByVal scConnection As SqlConnection, ByVal udDatabase As UpgradeDatabase) As System.Version
        Using scCommand As New SqlCommand(udDatabase.SelectVersionSql, scConnection)
            Dim objResult As Object = scCommand.ExecuteScalar
            If objResult Is Nothing OrElse TypeOf objResult Is DBNull Then
                Return New Version(0, 0, 0, 0)
            Else
                Return New Version(CStr(objResult))
            End If
        End Using
    End Function

    Private Sub SetDatabaseVersion(ByVal scConnection As SqlConnection, ByVal udDatabase As UpgradeDatabase, ByVal vVersion As Version)
        Using stTran As SqlTransaction = scConnection.BeginTransaction
            Dim iRet As Integer
            Using scCommand As New SqlCommand(udDatabase.UpdateVersionSql, scConnection, stTran)
                scCommand.Parameters.AddWithValue("@Value", vVersion.ToString)
                iRet = scCommand.ExecuteNonQuery
            End Using
            ' A count of -1, as SET NOCOUNT ON reports, is not 0, so the insert is then skipped.
            If iRet = 0 Then
                Using scCommand As New SqlCommand(udDatabase.InsertVersionSql, scConnection, stTran)
                    scCommand.Parameters.AddWithValue("@Value", vVersion.ToString)
                    iRet = scCommand.ExecuteNonQuery
                End Using
            End If
            stTran.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Applies one version's entries in array order. Each table entry is handled in two passes:
    ''' structure first (create the table, or add and alter its listed columns), then UpgradeRecord
    ''' values, so record columns exist before they are written. Columns present in the database but
    ''' not listed are left untouched.
    ''' </summary>
    Private Sub ApplyUpgradeUpgrade(ByVal scConnection As SqlConnection, ByVal uvVersion As UpgradeVersion)
        ' The list is read once per version, so a table created by an earlier entry of the same
        ' version is not in it.
        Dim lstTables As List(Of String) = GetListOfTables(scConnection)
        For Each ipUpgrade As UpgradeEntryVersion In uvVersion.Upgrades
            If TypeOf ipUpgrade Is UpgradeTable Then
                Dim utTable As UpgradeTable = DirectCast(ipUpgrade, UpgradeTable)
                Dim drColDefs As Data.DataRow()

                ' List.Contains is case-sensitive and ignores the schema, so a table Users matches
                ' "Users" but not "users".
                If lstTables.Contains(utTable.TableName) Then
                    Dim dtDescription As Data.DataTable = GetTableDescription(scConnection, utTable.TableName)

                    For Each ieTable As UpgradeEntryTable In utTable.Upgrades
                        If TypeOf ieTable Is UpgradeField Then
                            Dim ufField As UpgradeField = DirectCast(ieTable, UpgradeField)

                            ' Case sensitivity of this filter follows the DataTable's
                            ' CaseSensitive setting, which defaults to False.
                            drColDefs = dtDescription.Select("name = '" & ufField.FieldName & "'")

                            If Not drColDefs Is Nothing AndAlso drColDefs.Length > 0 Then
                                ' Defaults are not compared, so a changed DefaultValue alone never
                                ' alters an existing column.
                                If Not ufField.CompareColumn(drColDefs(0)) Then
                                    AlterTableField(scConnection, utTable.TableName, ufField)
                                End If
                            Else
                                AddTableField(scConnection, utTable.TableName, ufField)
                            End If
                        End If
                    Next
                Else
                    AddTable(scConnection, utTable)
                End If
                ' Record entries run after the table and its columns are in place, wherever they
                ' appear in the array.
                For Each ieTable As UpgradeEntryTable In utTable.Upgrades
                    If TypeOf ieTable Is UpgradeRecord Then
                        Dim urRecord As UpgradeRecord = DirectCast(ieTable, UpgradeRecord)
                        AlterTableValue(scConnection, utTable.TableName, urRecord)
                    End If
                Next
            ElseIf TypeOf ipUpgrade Is UpgradeProc Then
                Dim UpDB As UpgradeProc = DirectCast(ipUpgrade, UpgradeProc)
                ' The delegate receives the same open connection, with no transaction, and runs at
                ' its position among the version's entries.
                UpDB.Run(scConnection)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the names of the tables and views listed in INFORMATION_SCHEMA.TABLES, without
    ''' schema names.
    ''' </summary>
    Private Function GetListOfTables(ByVal scConnection As SqlConnection) As List(Of String)
        Dim lstTables As New List(Of String)
        Dim strSelCommand As String = "SELECT table_name FROM INFORMATION_SCHEMA.TABLES"
        Dim scCommand As New SqlCommand(strSelCommand, scConnection)
        Try
            Dim srDReader As SqlDataReader = scCommand.ExecuteReader

            While (srDReader.Read)
                lstTables.Add(CStr(srDReader(0)))
            End While

            srDReader.Close()
        Finally
            If Not scCommand Is Nothing Then scCommand.Dispose()
        End Try
        Return lstTables
    End Function

    ''' <summary>
    ''' Returns one row per column with the values CompareColumn reads. Size is
    ''' CHARACTER_MAXIMUM_LENGTH, which is NULL for non-text types and -1 for MAX.
    ''' </summary>
    Private Function GetTableDescription(ByVal scConnection As SqlConnection, ByVal strTableName As String) As Data.DataTable
        ' The LEFT JOIN finds the primary-key index only when this column belongs to it. ISNULL
        ' turns a missing match into 0, so is_primary_key is always 0 or 1.
        Dim strDescSql As String = "SELECT c.[name], c.[precision], c.[scale], isc.[CHARACTER_MAXIMUM_LENGTH] AS size, c.[is_nullable], c.[is_identity], ISNULL(i.[is_primary_key], 0) AS is_primary_key, " & _
                                    "isc.[DATA_TYPE] AS datatype, isc.[COLUMN_DEFAULT] AS [default] " & _
                                    "FROM sys.columns c INNER JOIN INFORMATION_SCHEMA.COLUMNS isc ON isc.[TABLE_NAME] = @TableName AND isc.[COLUMN_NAME] = c.[name] LEFT JOIN sys.indexes i ON i.[object_id] = c.[object_id] AND i.[is_primary_key] = 1 AND EXISTS (SELECT 1 FROM sys.index_columns ic WHERE ic.[object_id] = i.[object_id] AND ic.[index_id] = i.[index_id] AND ic.[column_id] = c.[column_id]) WHERE c.[object_id] = OBJECT_ID(@TableName)"
        Dim scCommand As New SqlCommand(strDescSql, scConnection)
        Try
            scCommand.Parameters.AddWithValue("@TableName", strTableName)

            Using daAdapter As New SqlDataAdapter(scCommand)
                GetTableDescription = New Data.DataTable
                daAdapter.Fill(GetTableDescription)
            End Using
        Finally
            If Not scCommand Is Nothing Then scCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds CREATE TABLE from the UpgradeField entries in array order. Example: Id (Int,
    ''' identity, key) and Name (NVarChar, "50", nullable) give CREATE TABLE [T] ([Id] INT NOT NULL
    ''' IDENTITY(1,1) PRIMARY KEY,[Name] NVARCHAR(50) NULL). A table entry without fields yields an
    ''' empty column list, which SQL Server rejects.
    ''' </summary>
    Private Sub AddTable(ByVal scConnection As SqlConnection, ByVal utTable As UpgradeTable)
        Dim lstColumnDefs As New List(Of String)
        For Each ieTable As UpgradeEntryTable In utTable.Upgrades
            If TypeOf ieTable Is UpgradeField Then
                Dim ufField As UpgradeField = DirectCast(ieTable, UpgradeField)
                lstColumnDefs.Add(ufField.GetCreateTableColumnDefinition)
            End If
        Next
        Dim strCommandText As String = "CREATE TABLE [" & utTable.TableName & "] (" & String.Join(",", lstColumnDefs.ToArray) & ")"
        Using scCommand As New SqlCommand(strCommandText, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Because GetAlterColumnDefinition writes NULL when there is no DefaultValue, a field without
    ''' a default is added as nullable even when IsNullable is False.
    ''' </summary>
    Private Sub AddTableField(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        Dim strCommandText As String = "ALTER TABLE [" & strTable & "] ADD " & ufField.GetAlterTableColumnDefinition
        Using scCommand As New SqlCommand(strCommandText, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Changes only type, size and nullability. Default, identity and primary key are not touched
    ''' by this statement.
    ''' </summary>
    Private Sub AlterTableField(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        Dim strCommandText As String = "ALTER TABLE [" & strTable & "] ALTER COLUMN " & ufField.GetAlterColumnDefinition
        Using scCommand As New SqlCommand(strCommandText, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one value in one of two modes. Without a test pair (TestField Nothing or empty, or
    ''' TestValue Nothing), it inserts UpdateValue only when no row already holds it. With a test
    ''' pair, it updates UpdateField on every row whose TestField equals TestValue, and inserts a
    ''' row when none matched and AddIfNotExist is set.
    ''' </summary>
    Private Sub AlterTableValue(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal urRecord As UpgradeRecord)
        Dim iRet As Integer
        If urRecord.TestField Is Nothing OrElse urRecord.TestValue Is Nothing OrElse urRecord.TestField.Length = 0 Then
            Dim strCommandText As String = "SELECT COUNT(*) FROM [" & strTable & "] WHERE [" & urRecord.UpdateField & "] = @Value"
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                iRet = CInt(scCommand.ExecuteScalar)
            End Using
            ' An existing matching row, or AddIfNotExist False, leaves the table unchanged. The
            ' inserted row sets only this column, so any other NOT NULL column needs a default.
            If iRet = 0 AndAlso urRecord.AddIfNotExist Then
                strCommandText = "INSERT INTO [" & strTable & "] ([" & urRecord.UpdateField & "]) VALUES (@UpdateValue)"
                Using scCommand As New SqlCommand(strCommandText, scConnection)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    iRet = scCommand.ExecuteNonQuery()
                End Using
            End If
        Else
            ' Example: TestField Code, TestValue "A", UpdateField Name and UpdateValue "Alpha" set
            ' Name on rows with Code A. If no row matched and AddIfNotExist is True, a row (Code
            ' A, Name Alpha) is inserted.
            Dim strCommandText As String = "UPDATE [" & strTable & "] SET [" & urRecord.UpdateField & "] = @Value WHERE [" & urRecord.TestField & "] = @Entry"
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.Parameters.AddWithValue("@Entry", urRecord.TestValue)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                iRet = scCommand.ExecuteNonQuery()
            End Using
            If iRet = 0 AndAlso urRecord.AddIfNotExist Then
                strCommandText = "INSERT INTO [" & strTable & "] ([" & urRecord.TestField & "], [" & urRecord.UpdateField & "]) VALUES (@TestField, @UpdateValue)"
                Using scCommand As New SqlCommand(strCommandText, scConnection)
                    scCommand.Parameters.AddWithValue("@TestField", urRecord.TestValue)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    iRet = scCommand.ExecuteNonQuery()
                End Using
            End If
        End If
    End Sub

End Module

Public Class UpgradeDatabase

    Public SelectVersionSql As String
    Public UpdateVersionSql As String
    Public InsertVersionSql As String
    Public Versions() As UpgradeVersion

    Public Sub New(ByVal SelectVersionSql As String, ByVal UpdateVersionSql As String, ByVal InsertVersionSql As String, ByVal ParamArray Versions() As UpgradeVersion)
        Me.SelectVersionSql = SelectVersionSql
        Me.UpdateVersionSql = UpdateVersionSql
        Me.InsertVersionSql = InsertVersionSql
        Me.Versions = Versions
    End Sub

End Class

''' <summary>
''' The text is parsed by System.Version, so it needs two to four numeric parts such as "1.2", and
''' invalid text throws when the object is built. Entries run in array order.
''' </summary>
Public Class UpgradeVersion

    Public Version As System.Version
    Public Upgrades() As UpgradeEntryVersion

    Public Sub New(ByVal Version As String, ByVal ParamArray Upgrades() As UpgradeEntryVersion)
        Me.Version = New System.Version(Version)
        Me.Upgrades = Upgrades
    End Sub

End Class

''' <summary>
''' ApplyUpgradeUpgrade acts only on UpgradeTable and UpgradeProc, and skips any other subclass.
''' </summary>
Public MustInherit Class UpgradeEntryVersion
End Class

''' <summary>
''' Upgrades may mix UpgradeField and UpgradeRecord entries. Fields are applied first, then records.
''' </summary>
Public Class UpgradeTable
    Inherits UpgradeEntryVersion

    Public TableName As String
    Public Upgrades() As UpgradeEntryTable

    Public Sub New(ByVal TableName As String, ByVal ParamArray Upgrades() As UpgradeEntryTable)
        Me.TableName = TableName
        Me.Upgrades = Upgrades
    End Sub

End Class

''' <summary>
''' The delegate receives the connection opened by DoUpgradeDatabase. If it throws, the upgrade
''' stops before the current version is recorded.
''' </summary>
Public Class UpgradeProc
    Inherits UpgradeEntryVersion
    Delegate Sub UpgradeProcedure(ByVal scConnection As Data.SqlClient.SqlConnection)

    Private m_dProcedure As UpgradeProcedure

    Public Sub New(ByVal Procedure As UpgradeProcedure)
        m_dProcedure = Procedure
    End Sub

    Friend Sub Run(ByVal scConnection As SqlConnection)
        m_dProcedure.Invoke(scConnection)
    End Sub

End Class

''' <summary>
''' Only UpgradeField and UpgradeRecord are acted on inside an UpgradeTable.
''' </summary>
Public MustInherit Class UpgradeEntryTable
End Class

Public Class UpgradeRecord
    Inherits UpgradeEntryTable

    Public TestField As String
    Public TestValue As Object
    Public UpdateField As String
    Public UpdateValue As Object
    Public AddIfNotExist As Boolean

    Public Sub New(ByVal TestField As String, ByVal TestValue As Object, ByVal UpdateField As String, ByVal UpdateValue As Object, ByVal AddIfNotExist As Boolean)
        Me.TestField = TestField
        Me.TestValue = TestValue
        Me.UpdateField = UpdateField
        Me.UpdateValue = UpdateValue
        Me.AddIfNotExist = AddIfNotExist
    End Sub

End Class

''' <summary>
''' Serves both to build CREATE and ALTER clauses and to check an existing column through
''' CompareColumn.
''' </summary>
Public Class UpgradeField
    Inherits UpgradeEntryTable

    Public FieldName As String
    Public FieldType As SqlDbType
    ''' <summary>
    ''' Held as text so it can be "MAX", e.g. "50" for NVarChar or "18" for Decimal. For Time,
    ''' DateTime2 and DateTimeOffset it holds the fractional-second digits.
    ''' </summary>
    Public Precision As String
    Public PrecisionSpecified As Boolean
    ''' <summary>
    ''' Stays 0 when not given, and is written only together with a precision.
    ''' </summary>
    Public Scale As Integer
    Public ScaleSpecified As Boolean
    Public IsPrimaryKey As Boolean
    Public IsNullable As Boolean
    Public DefaultValue As Object
    Public IsIdentity As Boolean

    ''' <summary>
    ''' An empty Precision or a Scale of -1 means not given, which leaves the matching Specified
    ''' flag False. ("Price", Decimal, "18", 2) sets both flags, while ("Name", NVarChar, "50") sets
    ''' only PrecisionSpecified.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FieldType As System.Data.SqlDbType, Optional ByVal Precision As String = "", Optional ByVal Scale As Integer = -1, Optional ByVal IsPrimaryKey As Boolean = False, Optional ByVal IsNullable As Boolean = False, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal IsIdentity As Boolean = False)
        Me.FieldName = FieldName
        Me.FieldType = FieldType
        If Precision <> "" Then
            Me.PrecisionSpecified = True
            Me.Precision = Precision
        End If
        If Scale <> -1 Then
            Me.ScaleSpecified = True
            Me.Scale = Scale
        End If
        Me.IsPrimaryKey = IsPrimaryKey
        Me.IsNullable = IsNullable
        Me.DefaultValue = DefaultValue
        Me.IsIdentity = IsIdentity
    End Sub

    ''' <summary>
    ''' Clause order is name, upper-cased enum name (NVarChar becomes NVARCHAR), size, NULL or NOT
    ''' NULL, DEFAULT, IDENTITY(1,1), PRIMARY KEY. Example: ("Price", Decimal, "18", 2,
    ''' DefaultValue:=0D) gives [Price] DECIMAL(18,2) NOT NULL DEFAULT 0.
    ''' </summary>
    Friend Function GetCreateTableColumnDefinition() As String
        GetCreateTableColumnDefinition = "[" & Me.FieldName & "] " & Me.FieldType.ToString.ToUpper
        If Me.PrecisionSpecified And Me.ScaleSpecified Then
            GetCreateTableColumnDefinition &= "(" & Me.Precision & "," & Me.Scale & ")"
        ElseIf Me.PrecisionSpecified And Not Me.ScaleSpecified Then
            GetCreateTableColumnDefinition &= "(" & Me.Precision & ")"
        End If
        If Me.IsNullable Then
            GetCreateTableColumnDefinition &= " NULL"
        Else
            GetCreateTableColumnDefinition &= " NOT NULL"
        End If
        If Not Me.DefaultValue Is Nothing Then
            ' DBNull.Value writes DEFAULT NULL, while leaving DefaultValue Nothing writes no
            ' DEFAULT clause at all.
            If Me.DefaultValue Is Nothing OrElse TypeOf Me.DefaultValue Is DBNull Then
                GetCreateTableColumnDefinition &= " DEFAULT NULL"
            ElseIf TypeOf Me.DefaultValue Is String And Me.FieldType = SqlDbType.UniqueIdentifier Then
                GetCreateTableColumnDefinition &= " DEFAULT " & CType(Me.DefaultValue, String)
            ElseIf TypeOf Me.DefaultValue Is String Then
                GetCreateTableColumnDefinition &= " DEFAULT '" & CType(Me.DefaultValue, String).Replace("'", "''") & "'"
            ElseIf TypeOf Me.DefaultValue Is Date Then
                GetCreateTableColumnDefinition &= " DEFAULT '" & CType(Me.DefaultValue, Date).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf TypeOf Me.DefaultValue Is Boolean Then
                If CType(Me.DefaultValue, Boolean) Then
                    GetCreateTableColumnDefinition &= " DEFAULT 1"
                Else
                    GetCreateTableColumnDefinition &= " DEFAULT 0"
                End If
            ElseIf TypeOf Me.DefaultValue Is Byte OrElse TypeOf Me.DefaultValue Is SByte OrElse _
                TypeOf Me.DefaultValue Is Int16 OrElse TypeOf Me.DefaultValue Is UInt16 OrElse _
                TypeOf Me.DefaultValue Is Int32 OrElse TypeOf Me.DefaultValue Is UInt32 OrElse _
                TypeOf Me.DefaultValue Is Int64 OrElse TypeOf Me.DefaultValue Is UInt64 OrElse _
                TypeOf Me.DefaultValue Is Single OrElse TypeOf Me.DefaultValue Is Double OrElse _
                TypeOf Me.DefaultValue Is Decimal Then
                GetCreateTableColumnDefinition &= " DEFAULT " & System.Convert.ToString(Me.DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' Any other type is written unquoted through CStr, so its text must already be
                ' valid SQL.
                GetCreateTableColumnDefinition &= " DEFAULT " & CStr(Me.DefaultValue)
            End If
        End If
        If Me.IsIdentity Then
            GetCreateTableColumnDefinition &= " IDENTITY(1,1)"
        End If
        If Me.IsPrimaryKey Then
            GetCreateTableColumnDefinition &= " PRIMARY KEY"
        End If
    End Function

    ''' <summary>
    ''' Name, type and nullability only, which is all ALTER COLUMN accepts.
    ''' </summary>
    Friend Function GetAlterColumnDefinition() As String
        GetAlterColumnDefinition = "[" & Me.FieldName & "] " & Me.FieldType.ToString.ToUpper
        If Me.PrecisionSpecified And Me.ScaleSpecified Then
            GetAlterColumnDefinition &= "(" & Me.Precision & "," & Me.Scale & ")"
        ElseIf Me.PrecisionSpecified And Not Me.ScaleSpecified Then
            GetAlterColumnDefinition &= "(" & Me.Precision & ")"
        End If
        ' Nullability follows IsNullable only when a DefaultValue is set; without one the column
        ' is always written as NULL. When a column is added to a table that has rows, SQL Server
        ' accepts NOT NULL only together with a default, which fills the existing rows.
        If Not Me.DefaultValue Is Nothing Then
            If Me.IsNullable Then
                GetAlterColumnDefinition &= " NULL"
            Else
                GetAlterColumnDefinition &= " NOT NULL"
            End If
        Else
            GetAlterColumnDefinition &= " NULL"
        End If
    End Function

    ''' <summary>
    ''' Used for ALTER TABLE ADD, with the same DEFAULT rules as the CREATE clause. Example:
    ''' ("Active", Bit, DefaultValue:=True) gives [Active] BIT NOT NULL DEFAULT 1.
    ''' </summary>
    Friend Function GetAlterTableColumnDefinition() As String
        GetAlterTableColumnDefinition = GetAlterColumnDefinition()
        If Not Me.DefaultValue Is Nothing Then
            If Me.DefaultValue Is Nothing OrElse TypeOf Me.DefaultValue Is DBNull Then
                GetAlterTableColumnDefinition &= " DEFAULT NULL"
            ElseIf TypeOf Me.DefaultValue Is String And Me.FieldType = SqlDbType.UniqueIdentifier Then
                GetAlterTableColumnDefinition &= " DEFAULT " & CType(Me.DefaultValue, String)
            ElseIf TypeOf Me.DefaultValue Is String Then
                GetAlterTableColumnDefinition &= " DEFAULT '" & CType(Me.DefaultValue, String).Replace("'", "''") & "'"
            ElseIf TypeOf Me.DefaultValue Is Date Then
                GetAlterTableColumnDefinition &= " DEFAULT '" & CType(Me.DefaultValue, Date).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf TypeOf Me.DefaultValue Is Boolean Then
                If CType(Me.DefaultValue, Boolean) Then
                    GetAlterTableColumnDefinition &= " DEFAULT 1"
                Else
                    GetAlterTableColumnDefinition &= " DEFAULT 0"
                End If
            ElseIf TypeOf Me.DefaultValue Is Byte OrElse TypeOf Me.DefaultValue Is SByte OrElse _
                TypeOf Me.DefaultValue Is Int16 OrElse TypeOf Me.DefaultValue Is UInt16 OrElse _
                TypeOf Me.DefaultValue Is Int32 OrElse TypeOf Me.DefaultValue Is UInt32 OrElse _
                TypeOf Me.DefaultValue Is Int64 OrElse TypeOf Me.DefaultValue Is UInt64 OrElse _
                TypeOf Me.DefaultValue Is Single OrElse TypeOf Me.DefaultValue Is Double OrElse _
                TypeOf Me.DefaultValue Is Decimal Then
                GetAlterTableColumnDefinition &= " DEFAULT " & System.Convert.ToString(Me.DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
            Else
                GetAlterTableColumnDefinition &= " DEFAULT " & CStr(Me.DefaultValue)
            End If
        End If
        If Me.IsIdentity Then
            GetAlterTableColumnDefinition &= " IDENTITY(1,1)"
        End If
        If Me.IsPrimaryKey Then
            GetAlterTableColumnDefinition &= " PRIMARY KEY"
        End If
    End Function

    ''' <summary>
    ''' Takes a row from GetTableDescription. It checks the type name, then size by type group, then
    ''' nullability, identity and key; a False result makes ApplyUpgradeUpgrade alter the column.
    ''' </summary>
    Friend Function CompareColumn(ByVal drColDef As Data.DataRow) As Boolean
        CompareColumn = False

        'first we check for the type of column and if it's not the same we have to performe an alter table
        If Me.FieldType = SqlDbType.Variant And CStr(drColDef.Item("datatype")) <> "sql_variant" Then
            Return False
        ElseIf Me.FieldType <> SqlDbType.Variant AndAlso CStr(drColDef.Item("datatype")) <> Me.FieldType.ToString.ToLower Then
            Return False
        End If

        'second we check for the length and sizes of the field

        Select Case Me.FieldType
            ' For these types only the type name is checked, before the nullability, identity and
            ' key checks below.
            Case SqlDbType.BigInt, SqlDbType.Bit, SqlDbType.DateTime, SqlDbType.Float, SqlDbType.Image, SqlDbType.Int, _
                SqlDbType.Money, SqlDbType.NText, SqlDbType.Real, SqlDbType.UniqueIdentifier, SqlDbType.SmallDateTime, _
                SqlDbType.SmallInt, SqlDbType.SmallMoney, SqlDbType.Text, SqlDbType.Timestamp, SqlDbType.TinyInt, _
                SqlDbType.Variant, SqlDbType.Xml, SqlDbType.Date
            ' size is CHARACTER_MAXIMUM_LENGTH, counted in characters for text types, so
            ' nvarchar(50) gives 50. Precision must be numeric text or MAX here, or CDbl throws;
            ' MAX matches a size of -1.
            Case SqlDbType.Binary, SqlDbType.Char, SqlDbType.NChar, SqlDbType.NVarChar, SqlDbType.VarBinary, SqlDbType.VarChar
                If String.Equals(Me.Precision, "MAX", StringComparison.OrdinalIgnoreCase) Then
                    If CInt(drColDef.Item("size")) <> -1 Then Return False
                ElseIf CDbl(Me.Precision) <> CInt(drColDef.Item("size")) Then
                    Return False
                End If
            Case SqlDbType.Time, SqlDbType.DateTime2, SqlDbType.DateTimeOffset
                ' For these types Precision holds the fractional-second digits, which are compared
                ' with the column's scale, e.g. DATETIME2(7) gives 7. A field without a precision is
                ' created with SQL Server's default of 7.
                If CDbl(If(Me.PrecisionSpecified, Me.Precision, "7")) <> CInt(drColDef.Item("scale")) Then Return False
            ' Decimal needs a numeric Precision, and an unspecified Scale counts as 0. So
            ' ("Price", Decimal, "18") matches only a DECIMAL(18,0) column.
            Case SqlDbType.Decimal
                If CDbl(Me.Precision) <> CInt(drColDef.Item("precision")) Or Me.Scale <> CInt(drColDef.Item("scale")) Then Return False
        End Select

        ' Only a NOT NULL column for a nullable field counts as a mismatch. A nullable column for
        ' a non-nullable field passes, matching how AddTableField adds default-less columns.
        If Not CBool(drColDef.Item("is_nullable")) And Me.IsNullable Then Return False
        If CBool(drColDef.Item("is_identity")) <> Me.IsIdentity Then Return False
        If CBool(drColDef.Item("is_primary_key")) <> Me.IsPrimaryKey Then Return False

        Return True
    End Function

End Class
