// Stand-in for SQL Server: carries out T-SQL statements on SQLite for one client connection and
// writes the TDS result tokens; keeps the catalog views (sys.columns, sys.indexes, sys.index_columns,
// INFORMATION_SCHEMA.TABLES / COLUMNS) that the program's upgrade module reads.
using System.Globalization;
using Microsoft.Data.Sqlite;
using SQLitePCL;

namespace SqlServerStandIn;

/// <summary>The database file, shared by all connections.</summary>
sealed class Database
{
    public readonly string FileName;

    public Database(string strFile)
    {
        FileName = strFile;
        using var conn = new SqliteConnection($"Data Source={strFile};Pooling=False");
        conn.Open();
        using var cmd = conn.CreateCommand();
        // __vrms_columns keeps what SQLite's own schema cannot: ALTER COLUMN changes.
        cmd.CommandText = "PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __vrms_columns (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, " +
                          "type TEXT, not_null INTEGER, PRIMARY KEY (tbl, col))";
        cmd.ExecuteNonQuery();
    }
}

sealed class ColumnInfo
{
    public string Name, Default;
    public int Ordinal;
    public SqlType Type;
    public bool NotNull, IsKey;
}

sealed class Engine : IDisposable
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    readonly SqliteConnection m_conn;
    readonly sqlite3 m_db;
    readonly HashSet<string> m_objects = new(StringComparer.OrdinalIgnoreCase);
    public bool FmtOnly, Browse, InTransaction;
    public string LastError;

    public Engine(Database db)
    {
        m_conn = new SqliteConnection($"Data Source={db.FileName};Pooling=False");
        m_conn.Open();
        m_db = m_conn.Handle;
        // sys and INFORMATION_SCHEMA are in-memory databases attached to each connection, so their
        // catalog tables are private copies that RefreshCatalog fills. SQL Server's catalog views
        // read live metadata instead.
        Exec("PRAGMA busy_timeout=20000; ATTACH DATABASE ':memory:' AS sys; ATTACH DATABASE ':memory:' AS INFORMATION_SCHEMA;" +
             "CREATE TABLE sys.columns (object_id INT, name NVARCHAR(128) COLLATE NOCASE, column_id INT, max_length SMALLINT, precision TINYINT, " +
             "scale TINYINT, is_nullable BIT, is_identity BIT, is_computed BIT);" +
             "CREATE TABLE sys.indexes (object_id INT, name NVARCHAR(128) COLLATE NOCASE, index_id INT, type TINYINT, is_unique BIT, " +
             "is_primary_key BIT, is_unique_constraint BIT);" +
             "CREATE TABLE sys.index_columns (object_id INT, index_id INT, column_id INT);" +
             "CREATE TABLE INFORMATION_SCHEMA.TABLES (TABLE_CATALOG NVARCHAR(128) COLLATE NOCASE, TABLE_SCHEMA NVARCHAR(128) COLLATE NOCASE, " +
             "TABLE_NAME NVARCHAR(128) COLLATE NOCASE, TABLE_TYPE NVARCHAR(10) COLLATE NOCASE);" +
             "CREATE TABLE INFORMATION_SCHEMA.COLUMNS (TABLE_CATALOG NVARCHAR(128) COLLATE NOCASE, TABLE_SCHEMA NVARCHAR(128) COLLATE NOCASE, " +
             "TABLE_NAME NVARCHAR(128) COLLATE NOCASE, COLUMN_NAME NVARCHAR(128) COLLATE NOCASE, ORDINAL_POSITION INT, COLUMN_DEFAULT NVARCHAR(4000), " +
             "IS_NULLABLE NVARCHAR(3), DATA_TYPE NVARCHAR(128) COLLATE NOCASE, CHARACTER_MAXIMUM_LENGTH INT, NUMERIC_PRECISION TINYINT, NUMERIC_SCALE INT)");
        RegisterFunctions();
    }

    public void Dispose() => m_conn.Dispose();

    #region T-SQL functions SQLite lacks
    void RegisterFunctions()
    {
        m_conn.CreateFunction("NEWID", () => SqlType.GuidText(Guid.NewGuid()), isDeterministic: false);
        m_conn.CreateFunction<object, string, object>("WRITE_AS", (v, strType) => SqlType.Parse(strType).Write(v), isDeterministic: true);
        m_conn.CreateFunction("GETDATE", () => SqlType.DateText(DateTime.Now), isDeterministic: false);
        m_conn.CreateFunction<string, long?>("OBJECT_ID", strName =>
        {
            // Only the last dotted part of the name is kept, so any database or schema prefix is
            // ignored. Only tables and views found by the last RefreshCatalog get an id; SQL
            // Server's OBJECT_ID also resolves procedures and other objects.
            string strTable = strName?.Split('.')[^1].Trim('[', ']');
            return strTable != null && m_objects.Contains(strTable) ? ObjectId(strTable) : null;
        }, isDeterministic: false);
    }

    static int ObjectId(string strTable)
    {
        // The id is a hash of the lower-cased name, and the mask and bit keep it positive and at
        // least 0x10000. A table that is dropped and recreated keeps its id here, whereas SQL
        // Server assigns a new object its id when it is created.
        uint h = 2166136261;
        foreach (char c in strTable.ToLowerInvariant()) h = (h ^ c) * 16777619;
        return (int)(h & 0x3FFFFFFF) | 0x10000;
    }
    #endregion

    #region Batches
    /// <summary>Runs a script (statements, GO lines) before the server listens; throws on the first error.</summary>
    public void RunScript(string strScript)
    {
        foreach (string strBatch in TSql.SplitScript(strScript))
            if (!ExecuteBatch(strBatch, new Dictionary<string, object>(), new TokenWriter(), false))
                throw new InvalidOperationException(LastError);
    }

    /// <summary>
    /// Runs each statement of a batch and writes its tokens; DONE for a SQL batch, DONEINPROC inside
    /// sp_executesql. Stops at the first failing statement (its ERROR token and DONE) and returns false.
    /// </summary>
    public bool ExecuteBatch(string strSql, Dictionary<string, object> prms, TokenWriter w, bool blnInProc)
    {
        List<List<Tok>> statements = TSql.SplitStatements(strSql);
        byte bytDone = blnInProc ? (byte)0xFF : (byte)0xFD;
        if (statements.Count == 0 && !blnInProc) w.Done(bytDone, 0, 0, 0);
        for (int i = 0; i < statements.Count; i++)
        {
            int intMore = blnInProc || i < statements.Count - 1 ? TokenWriter.DoneMore : 0;
            var part = new TokenWriter();
            try
            {
                (int intCurCmd, long lngRows, bool blnCount) = ExecuteStatement(statements[i], prms, part);
                w.Bytes(part.ToArray());
                w.Done(bytDone, intMore | (blnCount ? TokenWriter.DoneCount : 0), intCurCmd, lngRows);
            }
            catch (Exception ex)
            {
                LastError = System.Text.RegularExpressions.Regex.Replace(ex.Message, @"^SQLite Error \d+: '(.*)'\.?$", "$1");
                w.Error(LastError);
                w.Done(bytDone, TokenWriter.DoneError | (blnInProc ? TokenWriter.DoneMore : 0), 0, 0);
                return false;
            }
        }
        return true;
    }

    (int, long, bool) ExecuteStatement(List<Tok> toks, Dictionary<string, object> prms, TokenWriter w)
    {
        var words = toks.Where(t => t.Kind != TokKind.Space).ToList();
        string strVerb = TSql.Verb(toks);
        // Only FMTONLY and NO_BROWSETABLE have any effect; every other SET, such as NOCOUNT, is
        // accepted and ignored. Row counts therefore stay in the DONE tokens, where SQL Server
        // under SET NOCOUNT ON would leave them out.
        if (strVerb == "SET")
        {
            bool blnOn = words.Count > 2 && words[2].Is("ON");
            if (words[1].Is("FMTONLY")) FmtOnly = blnOn;
            else if (words[1].Is("NO_BROWSETABLE")) Browse = blnOn;
            return (0, 0, false);
        }
        if (FmtOnly && strVerb != "SELECT") return (0, 0, false);
        if (strVerb == "CREATE" && words[1].Is("TABLE"))
        {
            Exec(TSql.CreateTable(toks));
            return (0, 0, false);
        }
        if (strVerb == "ALTER" && words[1].Is("TABLE"))
        {
            AlterTable(toks);
            return (0, 0, false);
        }
        if (strVerb is "INSERT" or "UPDATE") toks = TSql.ConvertWrites(toks, strTable => TableColumns("main", strTable));
        string strSql = TSql.Translate(toks);
        string strLower = strSql.ToLowerInvariant();
        if (strLower.Contains("sys.") || strLower.Contains("information_schema") || strLower.Contains("object_id")) RefreshCatalog();
        int intCurCmd = strVerb switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };

        Check(raw.sqlite3_prepare_v2(m_db, strSql, out sqlite3_stmt stmt, out string _));
        using (stmt)
        {
            Bind(stmt, prms);
            int intCols = raw.sqlite3_column_count(stmt);
            if (intCols == 0)
            {
                StepAll(stmt);
                long lngChanged = intCurCmd is 0xC3 or 0xC4 or 0xC5 ? raw.sqlite3_changes(m_db) : 0;
                return (intCurCmd, lngChanged, intCurCmd != 0);
            }
            var rows = new List<object[]>();
            while (!FmtOnly)
            {
                int rc = raw.sqlite3_step(stmt);
                if (rc == raw.SQLITE_DONE) break;
                if (rc != raw.SQLITE_ROW) Check(rc);
                var row = new object[intCols];
                for (int i = 0; i < intCols; i++) row[i] = Value(stmt, i);
                rows.Add(row);
            }
            WriteResult(stmt, intCols, rows, w);
            return (0xC1, rows.Count, true);
        }
    }

    void Bind(sqlite3_stmt stmt, Dictionary<string, object> prms)
    {
        int intCount = raw.sqlite3_bind_parameter_count(stmt);
        for (int k = 1; k <= intCount; k++)
        {
            string strName = raw.sqlite3_bind_parameter_name(stmt, k).utf8_to_string();
            if (strName == null) continue;
            if (!prms.TryGetValue(strName, out object v)) throw new InvalidOperationException($"Must declare the scalar variable \"{strName}\".");
            int rc = v switch
            {
                null => raw.sqlite3_bind_null(stmt, k),
                long l => raw.sqlite3_bind_int64(stmt, k, l),
                double d => raw.sqlite3_bind_double(stmt, k, d),
                byte[] b => raw.sqlite3_bind_blob(stmt, k, b),
                _ => raw.sqlite3_bind_text(stmt, k, v.ToString()),
            };
            Check(rc);
        }
    }

    static object Value(sqlite3_stmt stmt, int i) => raw.sqlite3_column_type(stmt, i) switch
    {
        raw.SQLITE_INTEGER => raw.sqlite3_column_int64(stmt, i),
        raw.SQLITE_FLOAT => raw.sqlite3_column_double(stmt, i),
        raw.SQLITE_TEXT => raw.sqlite3_column_text(stmt, i).utf8_to_string(),
        raw.SQLITE_BLOB => raw.sqlite3_column_blob(stmt, i).ToArray(),
        _ => null,
    };

    void StepAll(sqlite3_stmt stmt)
    {
        int rc;
        while ((rc = raw.sqlite3_step(stmt)) == raw.SQLITE_ROW) { }
        if (rc != raw.SQLITE_DONE) Check(rc);
    }

    void Check(int rc)
    {
        if (rc != raw.SQLITE_OK && rc != raw.SQLITE_ROW && rc != raw.SQLITE_DONE)
            throw new InvalidOperationException(raw.sqlite3_errmsg(m_db).utf8_to_string());
    }

    void Exec(string strSql)
    {
        using var cmd = m_conn.CreateCommand();
        cmd.CommandText = strSql;
        cmd.ExecuteNonQuery();
    }
    #endregion

    #region Results
    /// <summary>COLMETADATA, in browse mode TABNAME and COLINFO (base table, base column, key, expression), then the ROWs.</summary>
    void WriteResult(sqlite3_stmt stmt, int intCols, List<object[]> rows, TokenWriter w)
    {
        var types = new SqlType[intCols];
        var infos = new ColumnInfo[intCols];
        var names = new string[intCols];
        var tables = new List<string>();
        var tableOf = new int[intCols];
        var tableInfos = new Dictionary<string, Dictionary<string, ColumnInfo>>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i < intCols; i++)
        {
            names[i] = raw.sqlite3_column_name(stmt, i).utf8_to_string() ?? "";
            string strDb = raw.sqlite3_column_database_name(stmt, i).utf8_to_string();
            string strTable = raw.sqlite3_column_table_name(stmt, i).utf8_to_string();
            string strOrigin = raw.sqlite3_column_origin_name(stmt, i).utf8_to_string();
            if (strTable != null && strOrigin != null)
            {
                string strKey = strDb + "." + strTable;
                if (!tableInfos.TryGetValue(strKey, out var cols)) tableInfos[strKey] = cols = TableColumns(strDb, strTable).ToDictionary(c => c.Name, StringComparer.OrdinalIgnoreCase);
                cols.TryGetValue(strOrigin, out infos[i]);
                if (strDb == "main")
                {
                    if (!tables.Contains(strTable, StringComparer.OrdinalIgnoreCase)) tables.Add(strTable);
                    tableOf[i] = tables.FindIndex(t => t.Equals(strTable, StringComparison.OrdinalIgnoreCase)) + 1;
                }
            }
            int intCol = i;
            types[i] = infos[i]?.Type ?? SqlType.Parse(raw.sqlite3_column_decltype(stmt, i).utf8_to_string())
                       ?? SqlType.FromValues(rows.Select(r => r[intCol]));
        }

        w.Byte(0x81);
        w.UShort(intCols);
        for (int i = 0; i < intCols; i++)
        {
            // Always nullable: the client reads a non-nullable column's INTN/BITN/... values as the fixed-length types.
            int intFlags = 0x01;
            if (!Browse || tableOf[i] > 0) intFlags |= 0x08;     // updatable "unknown"; 0 (read-only) for expressions
            w.Int(0);
            w.UShort(intFlags);
            types[i].WriteTypeInfo(w);
            w.BVarchar(names[i]);
        }
        if (Browse)
        {
            w.Sized(0xA4, t => { foreach (string strTable in tables) { t.Byte(1); t.UsVarchar(strTable); } });
            w.Sized(0xA5, t =>
            {
                for (int i = 0; i < intCols; i++)
                {
                    t.Byte((byte)(i + 1));
                    t.Byte((byte)tableOf[i]);
                    bool blnRenamed = tableOf[i] > 0 && !infos[i].Name.Equals(names[i], StringComparison.Ordinal);
                    t.Byte((byte)((tableOf[i] == 0 ? 0x04 : 0) | (infos[i]?.IsKey == true && tableOf[i] > 0 ? 0x08 : 0) | (blnRenamed ? 0x20 : 0)));
                    if (blnRenamed) t.BVarchar(infos[i].Name);
                }
            });
        }
        foreach (object[] row in rows)
        {
            w.Byte(0xD1);
            for (int i = 0; i < intCols; i++) types[i].WriteValue(w, row[i]);
        }
    }
    #endregion

    #region Schema: SQL Server column types over SQLite's, ALTER TABLE, catalog views
    /// <summary>The columns of a table with their SQL Server types, from SQLite's schema and __vrms_columns.</summary>
    List<ColumnInfo> TableColumns(string strDb, string strTable)
    {
        var cols = new List<ColumnInfo>();
        using var cmd = m_conn.CreateCommand();
        cmd.CommandText = $"PRAGMA [{strDb}].table_info([{strTable.Replace("]", "]]")}])";
        using (var rdr = cmd.ExecuteReader())
            while (rdr.Read())
                cols.Add(new ColumnInfo
                {
                    Ordinal = rdr.GetInt32(0) + 1,
                    Name = rdr.GetString(1),
                    Type = SqlType.Parse(rdr.GetString(2)),
                    NotNull = rdr.GetInt32(3) != 0,
                    Default = rdr.IsDBNull(4) ? null : rdr.GetString(4),
                    IsKey = rdr.GetInt32(5) > 0,
                });
        if (strDb != "main") return cols;
        cmd.CommandText = "SELECT col, type, not_null FROM __vrms_columns WHERE tbl = @tbl";
        cmd.Parameters.AddWithValue("@tbl", strTable);
        using (var rdr = cmd.ExecuteReader())
            while (rdr.Read())
            {
                ColumnInfo ci = cols.FirstOrDefault(c => c.Name.Equals(rdr.GetString(0), StringComparison.OrdinalIgnoreCase));
                if (ci == null) continue;
                ci.Type = SqlType.Parse(rdr.GetString(1)) ?? ci.Type;
                if (!rdr.IsDBNull(2)) ci.NotNull = rdr.GetInt32(2) != 0;
            }
        return cols;
    }

    void SetOverride(string strTable, string strColumn, string strType, bool? blnNotNull)
    {
        using var cmd = m_conn.CreateCommand();
        cmd.CommandText = "INSERT INTO __vrms_columns (tbl, col, type, not_null) VALUES (@tbl, @col, @type, @not_null) " +
                          "ON CONFLICT (tbl, col) DO UPDATE SET type = excluded.type, not_null = excluded.not_null";
        cmd.Parameters.AddWithValue("@tbl", strTable);
        cmd.Parameters.AddWithValue("@col", strColumn);
        cmd.Parameters.AddWithValue("@type", strType);
        cmd.Parameters.AddWithValue("@not_null", blnNotNull.HasValue ? (blnNotNull.Value ? 1 : 0) : DBNull.Value);
        cmd.ExecuteNonQuery();
    }

    /// <summary>ALTER TABLE t ADD coldef (a SQLite column) / ALTER TABLE t ALTER COLUMN coldef (kept in __vrms_columns).</summary>
    void AlterTable(List<Tok> toks)
    {
        var words = toks.Select((t, i) => (t, i)).Where(x => x.t.Kind != TokKind.Space).ToList();
        int w = 2;
        if (words[w].t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) && words[w + 1].t.IsPunct(".")) w += 2;
        string strTable = words[w].t.Name;
        bool blnAlterColumn = words[w + 1].t.Is("ALTER");
        int intDef = words[w + (blnAlterColumn || words[w + 2].t.Is("COLUMN") ? 3 : 2)].i;
        ColumnDef col = TSql.Column(toks.GetRange(intDef, toks.Count - intDef));
        if (!blnAlterColumn)
        {
            Exec($"ALTER TABLE [{strTable}] ADD COLUMN {col.SqliteText}");
            return;
        }
        if (!TableColumns("main", strTable).Any(c => c.Name.Equals(col.Name, StringComparison.OrdinalIgnoreCase)))
            throw new InvalidOperationException($"Invalid column name '{col.Name}'.");
        // ALTER COLUMN only records the new type and nullability. Stored values are not converted
        // and SQLite enforces no new NOT NULL, whereas SQL Server converts the data and fails when
        // it does not fit.
        SetOverride(strTable, col.Name, col.SqlServerType, col.IsNotNull);
    }

    /// <summary>Fills sys.columns, sys.indexes, sys.index_columns, INFORMATION_SCHEMA.TABLES and .COLUMNS from the database's tables.</summary>
    void RefreshCatalog()
    {
        Exec("DELETE FROM sys.columns; DELETE FROM sys.indexes; DELETE FROM sys.index_columns; DELETE FROM INFORMATION_SCHEMA.TABLES; DELETE FROM INFORMATION_SCHEMA.COLUMNS");
        m_objects.Clear();
        var tables = new List<(string Name, string Type)>();
        using (var cmd = m_conn.CreateCommand())
        {
            cmd.CommandText = "SELECT name, type FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' AND substr(name, 1, 6) <> '__vrms' ORDER BY name";
            using var rdr = cmd.ExecuteReader();
            while (rdr.Read()) tables.Add((rdr.GetString(0), rdr.GetString(1)));
        }
        foreach ((string strTable, string strType) in tables)
        {
            m_objects.Add(strTable);
            int intId = ObjectId(strTable);
            // The catalog is always VRMS and the schema always dbo, where SQL Server reports the
            // real database and schema.
            Insert("INFORMATION_SCHEMA.TABLES", "VRMS", "dbo", strTable, strType == "view" ? "VIEW" : "BASE TABLE");
            List<ColumnInfo> cols = TableColumns("main", strTable);
            foreach (ColumnInfo c in cols)
            {
                SqlType t = c.Type ?? SqlType.Text(-1);
                (byte bytPrecision, byte bytScale, short shtMaxLength) = t.CatalogSizes();
                bool blnNullable = !(c.NotNull || c.IsKey);
                // is_identity and is_computed are always 0 here, unlike SQL Server, which flags
                // identity and computed columns.
                Insert("sys.columns", intId, c.Name, c.Ordinal, shtMaxLength, bytPrecision, bytScale, blnNullable ? 1 : 0, 0, 0);
                if (c.IsKey) Insert("sys.index_columns", intId, 1, c.Ordinal);
                bool blnNumeric = t.Kind is not (Kind.NVarChar or Kind.VarBinary or Kind.Guid or Kind.DateTime);
                Insert("INFORMATION_SCHEMA.COLUMNS", "VRMS", "dbo", strTable, c.Name, c.Ordinal, c.Default == null ? null : "(" + c.Default + ")",
                       blnNullable ? "YES" : "NO", t.Name, t.CharacterMaximumLength, blnNumeric ? bytPrecision : null, blnNumeric ? bytScale : null);
            }
            bool blnHasKey = cols.Any(c => c.IsKey);
            // Each table gets exactly one sys.indexes row. A table with a key gets a unique
            // clustered primary key named PK_ plus the table name, with index_id 1; a table
            // without one gets an unnamed heap with index_id 0. SQL Server also lists the other
            // indexes and uses the constraint's real name.
            Insert("sys.indexes", intId, blnHasKey ? "PK_" + strTable : null, blnHasKey ? 1 : 0, blnHasKey ? 1 : 0, blnHasKey ? 1 : 0, blnHasKey ? 1 : 0, 0);
        }
    }

    void Insert(string strTable, params object[] values)
    {
        using var cmd = m_conn.CreateCommand();
        cmd.CommandText = $"INSERT INTO {strTable} VALUES ({string.Join(", ", values.Select((_, i) => "@p" + i))})";
        for (int i = 0; i < values.Length; i++) cmd.Parameters.AddWithValue("@p" + i, values[i] ?? DBNull.Value);
        cmd.ExecuteNonQuery();
    }
    #endregion

    #region Transactions
    public void Begin() { Exec("BEGIN IMMEDIATE"); InTransaction = true; }
    public void Commit() { if (InTransaction) Exec("COMMIT"); InTransaction = false; }
    public void Rollback() { if (InTransaction) Exec("ROLLBACK"); InTransaction = false; }
    #endregion
}
