// Stand-in for SQL Server: reads T-SQL text and turns the forms the program uses into SQLite's
// (N'' literals, ISNULL, + on strings, FOR XML PATH('') lists, CREATE TABLE / ALTER TABLE with
// SQL Server types, dbo. prefixes); splits batches into statements.
using System.Text;

namespace SqlServerStandIn;

enum TokKind { Space, Word, Quoted, String, Number, Param, Punct }

sealed record Tok(TokKind Kind, string Text)
{
    /// <summary>The name a word or [quoted] identifier stands for.</summary>
    public string Name => Kind == TokKind.Quoted ? Text[1..^1].Replace("]]", "]") : Text;
    public bool Is(string strWord) => Kind == TokKind.Word && Text.Equals(strWord, StringComparison.OrdinalIgnoreCase);
    public bool IsPunct(string strPunct) => Kind == TokKind.Punct && Text == strPunct;
}

/// <summary>One column of CREATE TABLE / ALTER TABLE: its SQLite text and what SQLite cannot keep.</summary>
sealed record ColumnDef(string Name, string SqlServerType, string SqliteText, bool IsIdentity, bool IsNotNull);

static class TSql
{
    static readonly HashSet<string> SetOptions = new(StringComparer.OrdinalIgnoreCase)
    {
        "FMTONLY", "NO_BROWSETABLE", "NOCOUNT", "ANSI_NULLS", "QUOTED_IDENTIFIER", "ANSI_PADDING", "ANSI_WARNINGS",
        "ARITHABORT", "CONCAT_NULL_YIELDS_NULL", "XACT_ABORT", "TEXTSIZE", "DATEFORMAT", "LANGUAGE", "TRANSACTION",
        "IMPLICIT_TRANSACTIONS", "ROWCOUNT", "NUMERIC_ROUNDABORT", "ANSI_NULL_DFLT_ON", "CURSOR_CLOSE_ON_COMMIT", "DEADLOCK_PRIORITY", "LOCK_TIMEOUT",
    };

    #region Tokens
    public static List<Tok> Tokenize(string s)
    {
        var toks = new List<Tok>();
        int i = 0;
        while (i < s.Length)
        {
            char c = s[i];
            int j = i + 1;
            if (char.IsWhiteSpace(c))
            {
                while (j < s.Length && char.IsWhiteSpace(s[j])) j++;
                toks.Add(new Tok(TokKind.Space, " "));
            }
            else if (c == '-' && j < s.Length && s[j] == '-')
            {
                while (j < s.Length && s[j] != '\n') j++;
                toks.Add(new Tok(TokKind.Space, " "));
            }
            else if (c == '/' && j < s.Length && s[j] == '*')
            {
                int k = s.IndexOf("*/", j + 1, StringComparison.Ordinal);
                j = k < 0 ? s.Length : k + 2;
                toks.Add(new Tok(TokKind.Space, " "));
            }
            else if (c == '\'' || ((c == 'N' || c == 'n') && j < s.Length && s[j] == '\''))
            {
                int intStart = c == '\'' ? i : j;
                j = intStart + 1;
                while (j < s.Length && !(s[j] == '\'' && (j + 1 >= s.Length || s[j + 1] != '\''))) j += s[j] == '\'' ? 2 : 1;
                j = Math.Min(j + 1, s.Length);
                toks.Add(new Tok(TokKind.String, s[intStart..j]));
            }
            else if (c == '[' || c == '"')
            {
                char chClose = c == '[' ? ']' : '"';
                while (j < s.Length && !(s[j] == chClose && (j + 1 >= s.Length || s[j + 1] != chClose))) j += s[j] == chClose ? 2 : 1;
                j = Math.Min(j + 1, s.Length);
                string strName = s[(i + 1)..(j - 1)].Replace(new string(chClose, 2), chClose.ToString());
                toks.Add(new Tok(TokKind.Quoted, "[" + strName.Replace("]", "]]") + "]"));
            }
            else if (c == '@')
            {
                while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] is '_' or '@' or '#' or '$')) j++;
                toks.Add(new Tok(TokKind.Param, s[i..j]));
            }
            else if (char.IsDigit(c) || (c == '.' && j < s.Length && char.IsDigit(s[j])))
            {
                while (j < s.Length && (char.IsDigit(s[j]) || s[j] == '.' || ((s[j] is 'e' or 'E') && j + 1 < s.Length && (char.IsDigit(s[j + 1]) || s[j + 1] is '-' or '+')))) j += (s[j] is 'e' or 'E') ? 2 : 1;
                toks.Add(new Tok(TokKind.Number, s[i..j]));
            }
            else if (char.IsLetter(c) || c is '_' or '#')
            {
                while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] is '_' or '#' or '$')) j++;
                toks.Add(new Tok(TokKind.Word, s[i..j]));
            }
            else
            {
                if (j < s.Length && (s.Substring(i, 2) is "<>" or "<=" or ">=" or "!=" or "||")) j++;
                toks.Add(new Tok(TokKind.Punct, s[i..j]));
            }
            i = j;
        }
        return toks;
    }

    static string Join(IEnumerable<Tok> toks) => string.Concat(toks.Select(t => t.Text));

    static int Next(List<Tok> toks, int i)
    {
        i++;
        while (i < toks.Count && toks[i].Kind == TokKind.Space) i++;
        return i;
    }

    static int Prev(List<Tok> toks, int i)
    {
        i--;
        while (i >= 0 && toks[i].Kind == TokKind.Space) i--;
        return i;
    }

    /// <summary>Index of the parenthesis closing the one at i.</summary>
    static int Close(List<Tok> toks, int i)
    {
        int intDepth = 0;
        for (; i < toks.Count; i++)
        {
            if (toks[i].IsPunct("(")) intDepth++;
            else if (toks[i].IsPunct(")") && --intDepth == 0) return i;
        }
        return toks.Count - 1;
    }

    static List<Tok> Trim(List<Tok> toks) =>
        toks.SkipWhile(t => t.Kind == TokKind.Space).Reverse().SkipWhile(t => t.Kind == TokKind.Space).Reverse().ToList();

    /// <summary>The first word of a statement, upper case.</summary>
    public static string Verb(List<Tok> toks) => toks.FirstOrDefault(t => t.Kind != TokKind.Space)?.Text.ToUpperInvariant() ?? "";

    /// <summary>Splits a batch at ";" and before "SET option" (the client appends SET FMTONLY OFF without ";").</summary>
    public static List<List<Tok>> SplitStatements(string strBatch)
    {
        var result = new List<List<Tok>>();
        var current = new List<Tok>();
        int intDepth = 0;
        List<Tok> toks = Tokenize(strBatch);
        for (int i = 0; i < toks.Count; i++)
        {
            Tok t = toks[i];
            if (t.IsPunct("(")) intDepth++;
            if (t.IsPunct(")")) intDepth--;
            bool blnSetStart = intDepth == 0 && t.Is("SET") && Next(toks, i) < toks.Count && SetOptions.Contains(toks[Next(toks, i)].Text)
                               && current.Any(x => x.Kind != TokKind.Space);
            if (blnSetStart || (intDepth == 0 && t.IsPunct(";")))
            {
                if (current.Any(x => x.Kind != TokKind.Space)) result.Add(Trim(current));
                current = new List<Tok>();
                if (t.IsPunct(";")) continue;
            }
            current.Add(t);
        }
        if (current.Any(x => x.Kind != TokKind.Space)) result.Add(Trim(current));
        return result;
    }

    /// <summary>Splits a script at lines holding only GO.</summary>
    public static IEnumerable<string> SplitScript(string strScript)
    {
        var sb = new StringBuilder();
        foreach (string strLine in strScript.Split('\n'))
        {
            if (strLine.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase)) { yield return sb.ToString(); sb.Clear(); }
            else sb.Append(strLine).Append('\n');
        }
        yield return sb.ToString();
    }
    #endregion

    #region Queries and data changes
    /// <summary>T-SQL expression forms to SQLite's.</summary>
    public static string Translate(List<Tok> input)
    {
        var toks = new List<Tok>(input);
        DropDbo(toks);
        for (int i = 0; i < toks.Count; i++)
        {
            Tok t = toks[i];
            if (t.Kind == TokKind.String && t.Text[0] != '\'') toks[i] = new Tok(TokKind.String, t.Text[1..]);
            else if (t.Is("ISNULL") && Next(toks, i) < toks.Count && toks[Next(toks, i)].IsPunct("(")) toks[i] = new Tok(TokKind.Word, "IFNULL");
            else if (t.IsPunct("+"))
            {
                int p = Prev(toks, i), n = Next(toks, i);
                if ((p >= 0 && toks[p].Kind == TokKind.String) || (n < toks.Count && toks[n].Kind == TokKind.String)) toks[i] = new Tok(TokKind.Punct, "||");
            }
        }
        ForXmlPath(toks);
        return Join(toks);
    }

    /// <summary>
    /// INSERT [INTO] t [(columns)] VALUES (...), ... and UPDATE t SET column = value, ...: each value written to a
    /// column becomes WRITE_AS(value, 'type'), which keeps it in the column's type (SqlType.Write).
    /// </summary>
    public static List<Tok> ConvertWrites(List<Tok> input, Func<string, List<ColumnInfo>> columnsOf)
    {
        var toks = new List<Tok>(input);
        DropDbo(toks);
        int i = Next(toks, Next(toks, -1));
        if (toks[i].Is("INTO")) i = Next(toks, i);
        List<ColumnInfo> cols = columnsOf(toks[i].Name);
        ColumnInfo Find(string strName) => cols.FirstOrDefault(c => c.Name.Equals(strName, StringComparison.OrdinalIgnoreCase));
        var writes = new List<(int Start, int End, ColumnInfo Column)>();
        i = Next(toks, i);
        if (Verb(toks) == "UPDATE")
        {
            if (!toks[i].Is("SET")) return toks;
            int intEnd = Next(toks, i);
            for (int intDepth = 0; intEnd < toks.Count && !(intDepth == 0 && (toks[intEnd].Is("WHERE") || toks[intEnd].Is("FROM"))); intEnd++)
                intDepth += toks[intEnd].IsPunct("(") ? 1 : toks[intEnd].IsPunct(")") ? -1 : 0;
            int k = Next(toks, i);
            foreach (List<Tok> item in SplitTopLevel(toks.GetRange(k, intEnd - k)))
            {
                while (toks[k].Kind == TokKind.Space) k++;
                int intEq = item.FindIndex(t => t.IsPunct("="));
                if (intEq > 0) writes.Add((k + Next(item, intEq), k + item.Count - 1, Find(item[Prev(item, intEq)].Name)));
                k += item.Count;
                while (k < intEnd && !toks[k].IsPunct(",")) k++;
                k++;
            }
        }
        else
        {
            List<ColumnInfo> targets = cols.OrderBy(c => c.Ordinal).ToList();
            if (toks[i].IsPunct("("))
            {
                int intClose = Close(toks, i);
                targets = toks.GetRange(i + 1, intClose - i - 1).Where(t => t.Kind is TokKind.Word or TokKind.Quoted).Select(t => Find(t.Name)).ToList();
                i = Next(toks, intClose);
            }
            if (i >= toks.Count || !toks[i].Is("VALUES")) return toks;
            for (int intOpen = Next(toks, i); intOpen < toks.Count && toks[intOpen].IsPunct("("); intOpen = Next(toks, Next(toks, Close(toks, intOpen))))
            {
                int k = intOpen + 1, n = 0;
                foreach (List<Tok> item in SplitTopLevel(toks.GetRange(k, Close(toks, intOpen) - k)))
                {
                    while (toks[k].Kind == TokKind.Space) k++;
                    if (n < targets.Count) writes.Add((k, k + item.Count - 1, targets[n++]));
                    k += item.Count;
                    while (!toks[k].IsPunct(",") && !toks[k].IsPunct(")")) k++;
                    k++;
                }
            }
        }
        foreach ((int intStart, int intEnd, ColumnInfo col) in writes.Where(x => x.Column?.Type != null).OrderByDescending(x => x.Start))
        {
            toks.InsertRange(intEnd + 1, new[] { new Tok(TokKind.Punct, ","), new Tok(TokKind.String, $"'{col.Type}'"), new Tok(TokKind.Punct, ")") });
            toks.InsertRange(intStart, new[] { new Tok(TokKind.Word, "WRITE_AS"), new Tok(TokKind.Punct, "(") });
        }
        return toks;
    }

    static void DropDbo(List<Tok> toks)
    {
        for (int i = 0; i + 1 < toks.Count; i++)
            if ((toks[i].Is("dbo") || (toks[i].Kind == TokKind.Quoted && toks[i].Name.Equals("dbo", StringComparison.OrdinalIgnoreCase))) && toks[i + 1].IsPunct("."))
                toks.RemoveRange(i, 2);
    }

    /// <summary>
    /// (SELECT [DISTINCT] expr FROM ... FOR XML PATH(''), TYPE).value('.', 'nvarchar(max)') becomes
    /// (SELECT XMLPATH_CONCAT[_DISTINCT](expr) FROM ...): the values joined with nothing between.
    /// </summary>
    static void ForXmlPath(List<Tok> toks)
    {
        for (int k = 0; k < toks.Count; k++)
        {
            if (!toks[k].Is("FOR") || Next(toks, k) >= toks.Count || !toks[Next(toks, k)].Is("XML")) continue;
            int intOpen = k, intDepth = 0;
            for (; intOpen >= 0; intOpen--)
            {
                if (toks[intOpen].IsPunct(")")) intDepth++;
                else if (toks[intOpen].IsPunct("(") && intDepth-- == 0) break;
            }
            int intClose = Close(toks, intOpen);
            int intSelect = Next(toks, intOpen), intList = Next(toks, intSelect);
            bool blnDistinct = toks[intList].Is("DISTINCT");
            if (blnDistinct) intList = Next(toks, intList);
            int intFrom = intList;
            for (intDepth = 0; intFrom < k; intFrom++)
            {
                if (toks[intFrom].IsPunct("(")) intDepth++;
                else if (toks[intFrom].IsPunct(")")) intDepth--;
                else if (intDepth == 0 && toks[intFrom].Is("FROM")) break;
            }
            int intEnd = intClose;
            int d = Next(toks, intClose);
            if (d < toks.Count && toks[d].IsPunct(".") && Next(toks, d) < toks.Count && toks[Next(toks, d)].Is("value"))
                intEnd = Close(toks, Next(toks, Next(toks, d)));
            string strNew = "(SELECT XMLPATH_CONCAT" + (blnDistinct ? "_DISTINCT(" : "(") + Join(toks.GetRange(intList, intFrom - intList)) + ") "
                            + Join(toks.GetRange(intFrom, k - intFrom)) + ")";
            toks.RemoveRange(intOpen, intEnd - intOpen + 1);
            toks.Insert(intOpen, new Tok(TokKind.Space, strNew));
            k = intOpen;
        }
    }
    #endregion

    #region Table definitions
    /// <summary>CREATE TABLE name (defs) [ON ...] in SQLite's form, with the columns SQLite cannot describe.</summary>
    public static (string Table, string Sql, List<ColumnDef> Columns) CreateTable(List<Tok> input)
    {
        var toks = new List<Tok>(input);
        DropDbo(toks);
        int i = Next(toks, Next(toks, 0));      // the name after CREATE TABLE
        string strTable = toks[i].Name;
        int intOpen = Next(toks, i), intClose = Close(toks, intOpen);
        var items = new List<string>();
        var cols = new List<ColumnDef>();
        foreach (List<Tok> item in SplitTopLevel(toks.GetRange(intOpen + 1, intClose - intOpen - 1)))
        {
            if (item[0].Is("CONSTRAINT") || item[0].Is("PRIMARY") || item[0].Is("UNIQUE") || item[0].Is("FOREIGN") || item[0].Is("CHECK"))
                items.Add(TableConstraint(item));
            else
            {
                ColumnDef col = Column(item);
                cols.Add(col);
                items.Add(col.SqliteText);
            }
        }
        return (strTable, "CREATE TABLE [" + strTable + "] (" + string.Join(", ", items) + ")", cols);
    }

    static List<List<Tok>> SplitTopLevel(List<Tok> toks)
    {
        var result = new List<List<Tok>> { new() };
        int intDepth = 0;
        foreach (Tok t in toks)
        {
            if (t.IsPunct("(")) intDepth++;
            if (t.IsPunct(")")) intDepth--;
            if (intDepth == 0 && t.IsPunct(",")) result.Add(new List<Tok>());
            else result[^1].Add(t);
        }
        return result.Select(Trim).Where(l => l.Count > 0).ToList();
    }

    static string TableConstraint(List<Tok> item)
    {
        var keep = new List<Tok>();
        for (int i = 0; i < item.Count; i++)
        {
            if (item[i].Is("CLUSTERED") || item[i].Is("NONCLUSTERED")) continue;
            if (item[i].Is("WITH") || item[i].Is("ON")) break;
            keep.Add(item[i]);
        }
        return Join(Trim(keep));
    }

    /// <summary>A column definition: name, SQL Server type, then NULL / NOT NULL / DEFAULT / IDENTITY / PRIMARY KEY ...</summary>
    public static ColumnDef Column(List<Tok> item)
    {
        string strName = item[0].Name;
        int i = Next(item, 0);
        int intTypeEnd = i;
        if (Next(item, i) < item.Count && item[Next(item, i)].IsPunct("(")) intTypeEnd = Close(item, Next(item, i));
        string strType = Join(item.GetRange(i, intTypeEnd - i + 1)).Replace(" ", "");
        SqlType type = SqlType.Parse(strType);
        string strSqliteType = System.Text.RegularExpressions.Regex.Replace(strType, @"\(\s*max\s*\)", "(-1)", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        if (type != null && type.NeedsRealAffinity) strSqliteType = System.Text.RegularExpressions.Regex.Replace(strSqliteType, @"^(\w+)", "$1 REAL");
        bool blnIdentity = false, blnPrimary = false, blnNotNull = false;
        var rest = new StringBuilder();
        for (int k = Next(item, intTypeEnd); k < item.Count; k = Next(item, k))
        {
            Tok t = item[k];
            if (t.Is("IDENTITY"))
            {
                blnIdentity = true;
                if (Next(item, k) < item.Count && item[Next(item, k)].IsPunct("(")) k = Close(item, Next(item, k));
            }
            else if (t.Is("CLUSTERED") || t.Is("NONCLUSTERED") || t.Is("ROWGUIDCOL")) { }
            else if (t.Is("PRIMARY")) { blnPrimary = true; rest.Append(" PRIMARY"); }
            else if (t.Is("NOT") && Next(item, k) < item.Count && item[Next(item, k)].Is("NULL")) { blnNotNull = true; rest.Append(" NOT NULL"); k = Next(item, k); }
            else if (t.Is("DEFAULT"))
            {
                int v = Next(item, k);
                int intEnd = v;
                if (item[v].Kind == TokKind.Word && Next(item, v) < item.Count && item[Next(item, v)].IsPunct("(")) intEnd = Close(item, Next(item, v));
                else if (item[v].IsPunct("(")) intEnd = Close(item, v);
                else if (item[v].IsPunct("-") || item[v].IsPunct("+")) intEnd = Next(item, v);
                string strDefault = Translate(item.GetRange(v, intEnd - v + 1));
                rest.Append(" DEFAULT ").Append(item[v].Kind == TokKind.Word && !item[v].Is("NULL") ? "(" + strDefault + ")" : strDefault);
                k = intEnd;
            }
            else rest.Append(' ').Append(t.Kind == TokKind.String ? Translate(new List<Tok> { t }) : t.Text);
        }
        string strSqlite;
        if (blnIdentity && blnPrimary)
            strSqlite = "[" + strName + "] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT";
        else if (blnIdentity)
            strSqlite = "[" + strName + "] INTEGER";      // numbered by a trigger (Engine)
        else
            strSqlite = "[" + strName + "] " + strSqliteType + (type != null && type.IsCaseInsensitiveText ? " COLLATE NOCASE" : "") + rest;
        return new ColumnDef(strName, strType, strSqlite, blnIdentity, blnNotNull || blnPrimary);
    }
    #endregion
}
