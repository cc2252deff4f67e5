// Stand-in for SQL Server: reads T-SQL text and turns the forms the program uses into SQLite's
// (N'' literals, ISNULL, + on strings, CREATE TABLE / ALTER TABLE with SQL Server types, dbo.
// prefixes, values written converted to their column's type); splits batches into statements.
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
sealed record ColumnDef(string Name, string SqlServerType, string SqliteText, bool IsNotNull);

static class TSql
{
    static readonly HashSet<string> SetOptions = new(StringComparer.OrdinalIgnoreCase) { "FMTONLY", "NO_BROWSETABLE" };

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
                // A double-quoted name is always taken as an identifier here, whereas SQL Server
                // reads "..." as a string literal when QUOTED_IDENTIFIER is OFF.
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
                while (j < s.Length && (char.IsDigit(s[j]) || s[j] == '.')) j++;
                // A number is only digits and dots, so constants SQL Server reads as one literal,
                // such as 1E5 or the binary 0x1F, come out here as a number token followed by a
                // word token.
                toks.Add(new Tok(TokKind.Number, s[i..j]));
            }
            else if (char.IsLetter(c) || c is '_' or '#')
            {
                while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] is '_' or '#' or '$')) j++;
                toks.Add(new Tok(TokKind.Word, s[i..j]));
            }
            else
            {
                if (j < s.Length && (s.Substring(i, 2) is "<>" or "<=" or ">=")) j++;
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
            // SQL Server needs no ';' between most statements. Here, statements written one after
            // another without ';' stay in one list, except before SET FMTONLY or SET
            // NO_BROWSETABLE.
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
                // SQL Server concatenates with + whenever both operands are strings, column values
                // included. Here + becomes || only when a string literal stands directly beside
                // it, so column + column stays an arithmetic addition in SQLite.
                if ((p >= 0 && toks[p].Kind == TokKind.String) || (n < toks.Count && toks[n].Kind == TokKind.String)) toks[i] = new Tok(TokKind.Punct, "||");
            }
        }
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
    #endregion

    #region Table definitions
    /// <summary>CREATE TABLE name (column definitions) in SQLite's form.</summary>
    public static string CreateTable(List<Tok> input)
    {
        var toks = new List<Tok>(input);
        DropDbo(toks);
        int i = Next(toks, Next(toks, 0));      // the name after CREATE TABLE
        int intOpen = Next(toks, i), intClose = Close(toks, intOpen);
        IEnumerable<string> columns = SplitTopLevel(toks.GetRange(intOpen + 1, intClose - intOpen - 1)).Select(item => Column(item).SqliteText);
        return "CREATE TABLE [" + toks[i].Name + "] (" + string.Join(", ", columns) + ")";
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

    /// <summary>A column definition: name, SQL Server type, then NULL / NOT NULL / DEFAULT / PRIMARY KEY</summary>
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
        bool blnPrimary = false, blnNotNull = false;
        var rest = new StringBuilder();
        for (int k = Next(item, intTypeEnd); k < item.Count; k = Next(item, k))
        {
            Tok t = item[k];
            if (t.Is("PRIMARY")) { blnPrimary = true; rest.Append(" PRIMARY"); }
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
        string strSqlite = "[" + strName + "] " + strSqliteType + (type != null && type.IsCaseInsensitiveText ? " COLLATE NOCASE" : "") + rest;
        return new ColumnDef(strName, strType, strSqlite, blnNotNull || blnPrimary);
    }
    #endregion
}
