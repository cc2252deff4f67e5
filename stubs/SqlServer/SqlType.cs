// Stand-in for SQL Server: the SQL Server column types, how their values are kept in SQLite and
// how they travel in TDS (result columns out, RPC parameters in).
using System.Globalization;
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

/// <summary>
/// Maps SQL Server column types to the values SQLite keeps and to TDS type info, and reads RPC
/// parameters back into those values. Only the twelve kinds listed here exist, so Parse gives null
/// for other SQL Server types such as varchar or date. Exact numbers are held as double, losing
/// digits that SQL Server's decimal and money keep.
/// </summary>
enum Kind { Int, BigInt, SmallInt, TinyInt, Bit, Guid, DateTime, Decimal, Money, Float, NVarChar, VarBinary }

sealed class SqlType
{
    public Kind Kind;
    public string Name;      // SQL Server's name, lower case: "nvarchar", "decimal", ...
    public int Length;       // characters (text) or bytes (binary); -1 = max
    public byte Precision, Scale;

    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly Regex DeclPattern = new(@"^\s*([a-z_]+)(?:\s+real)?\s*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+)\s*)?\))?", RegexOptions.IgnoreCase);

    /// <summary>The type of a declared column type text such as "NVARCHAR(50)"; null when unknown.</summary>
    public static SqlType Parse(string strDecl)
    {
        if (string.IsNullOrWhiteSpace(strDecl)) return null;
        Match m = DeclPattern.Match(strDecl);
        if (!m.Success) return null;
        string strName = m.Groups[1].Value.ToLowerInvariant();
        int? intArg1 = m.Groups[2].Success ? (m.Groups[2].Value.ToLowerInvariant() == "max" ? -1 : int.Parse(m.Groups[2].Value)) : null;
        int? intArg2 = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : null;
        var t = new SqlType { Name = strName };
        switch (strName)
        {
            case "int": t.Kind = Kind.Int; break;
            case "smallint": t.Kind = Kind.SmallInt; break;
            case "tinyint": t.Kind = Kind.TinyInt; break;      // the catalog's precision and scale
            case "bit": t.Kind = Kind.Bit; break;
            case "uniqueidentifier": t.Kind = Kind.Guid; break;
            case "datetime": t.Kind = Kind.DateTime; break;
            case "decimal": t.Kind = Kind.Decimal; t.Precision = (byte)(intArg1 ?? 18); t.Scale = (byte)(intArg2 ?? 0); break;
            case "money": t.Kind = Kind.Money; break;
            case "nvarchar": t.Kind = Kind.NVarChar; t.Length = intArg1 ?? 1; break;
            case "varbinary": t.Kind = Kind.VarBinary; t.Length = intArg1 ?? 1; break;
            default: return null;
        }
        return t;
    }

    public static SqlType Text(int intLength) => new() { Kind = Kind.NVarChar, Name = "nvarchar", Length = intLength };

    /// <summary>The type of an expression column, from the values it holds.</summary>
    public static SqlType FromValues(IEnumerable<object> values)
    {
        bool blnText = false, blnBlob = false, blnReal = false, blnBig = false, blnInt = false;
        int intMaxText = 0;
        foreach (object v in values)
        {
            switch (v)
            {
                case string s:
                    blnText = true;
                    intMaxText = Math.Max(intMaxText, s.Length);
                    break;
                case byte[]: blnBlob = true; break;
                case double: blnReal = true; break;
                case long l: blnInt = true; if (l < int.MinValue || l > int.MaxValue) blnBig = true; break;
            }
        }
        // The type comes from the rows returned, so an empty or all-null column gives
        // nvarchar(4000), and the same query can change type with its data, where SQL Server types
        // an expression from the expression alone.
        if (blnText) return Text(intMaxText > 4000 ? -1 : 4000);
        if (blnBlob) return new SqlType { Kind = Kind.VarBinary, Name = "varbinary", Length = -1 };
        if (blnReal) return new SqlType { Kind = Kind.Float, Name = "float" };
        if (blnBig) return new SqlType { Kind = Kind.BigInt, Name = "bigint" };
        if (blnInt) return new SqlType { Kind = Kind.Int, Name = "int" };
        return Text(4000);
    }

    /// <summary>True for the types kept as text that compare without regard to case.</summary>
    public bool IsCaseInsensitiveText => Kind == Kind.NVarChar || Kind == Kind.Guid;

    /// <summary>Decimal and money columns are declared "DECIMAL REAL(18,2)" in SQLite so their values are kept as
    /// floating point (SQLite's numeric affinity would keep 100000.00 as an integer and divide as integers).</summary>
    public bool NeedsRealAffinity => Kind == Kind.Decimal || Kind == Kind.Money;

    #region Catalog facts (sys.columns, INFORMATION_SCHEMA.COLUMNS)
    /// <summary>
    /// Decimal reports max_length 17 at any precision, where SQL Server gives 5, 9, 13 or 17 bytes
    /// according to precision.
    /// </summary>
    public (byte Precision, byte Scale, short MaxLength) CatalogSizes() => Kind switch
    {
        Kind.Int => (10, 0, 4),
        Kind.BigInt => (19, 0, 8),
        Kind.SmallInt => (5, 0, 2),
        Kind.TinyInt => (3, 0, 1),
        Kind.Bit => (1, 0, 1),
        Kind.Guid => (0, 0, 16),
        Kind.DateTime => (23, 3, 8),
        Kind.Decimal => (Precision, Scale, 17),
        Kind.Money => (19, 4, 8),
        Kind.Float => (53, 0, 8),
        Kind.NVarChar => (0, 0, (short)(Length < 0 ? -1 : Length * 2)),
        _ => (0, 0, (short)Length),
    };

    public int? CharacterMaximumLength => Kind is Kind.NVarChar or Kind.VarBinary ? Length : null;
    #endregion

    #region Values kept in SQLite
    /// <summary>Canonical text of a date: sorts and compares as a date; rounded as SQL Server's datetime.</summary>
    public static string DateText(DateTime dt)
    {
        (int intDays, int intTicks) = DateTimeParts(dt);
        DateTime dtRounded = PartsToDate(intDays, intTicks).AddTicks(5000);
        return dtRounded.AddTicks(-(dtRounded.Ticks % 10000)).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);
    }

    public static string GuidText(Guid g) => g.ToString("D").ToUpperInvariant();

    static (int, int) DateTimeParts(DateTime dt)
    {
        var epoch = new DateTime(1900, 1, 1);
        int intDays = (dt.Date - epoch).Days;
        int intTicks = (int)Math.Round(dt.TimeOfDay.Ticks / (double)TimeSpan.TicksPerSecond * 300.0);
        if (intTicks >= 300 * 86400) { intDays++; intTicks = 0; }
        return (intDays, intTicks);
    }

    static DateTime PartsToDate(int intDays, int intTicks) =>
        new DateTime(1900, 1, 1).AddDays(intDays).AddTicks((long)Math.Round(intTicks * (TimeSpan.TicksPerSecond / 300.0)));

    static DateTime ToDate(object v) => v switch
    {
        string s => DateTime.Parse(s, Inv, DateTimeStyles.AllowWhiteSpaces),
        _ => throw new InvalidCastException($"Conversion failed when converting '{v}' to datetime."),
    };

    static decimal ToDecimal(object v) => v switch
    {
        long l => l,
        double d => (decimal)d,
        string s => decimal.Parse(s, NumberStyles.Float, Inv),
        _ => throw new InvalidCastException($"Error converting '{v}' to numeric."),
    };

    static long ToLong(object v) => v switch
    {
        long l => l,
        double d => (long)d,
        string s => s.Equals("true", StringComparison.OrdinalIgnoreCase) ? 1 : s.Equals("false", StringComparison.OrdinalIgnoreCase) ? 0 : (long)decimal.Parse(s, NumberStyles.Float, Inv),
        _ => throw new InvalidCastException($"Conversion failed when converting '{v}' to int."),
    };

    static double ToDouble(object v) => v switch
    {
        long l => l,
        double d => d,
        string s => double.Parse(s, NumberStyles.Float, Inv),
        _ => throw new InvalidCastException($"Error converting '{v}' to float."),
    };

    /// <summary>The type as WRITE_AS takes it back through Parse: "decimal(18,2)", "int", ...</summary>
    public override string ToString() => Kind == Kind.Decimal ? $"{Name}({Precision},{Scale})" : Name;

    static readonly Regex ExactPattern = new(@"^\s*[+-]?(\d+\.?\d*|\.\d+)\s*$");

    /// <summary>
    /// A value written to a column of this type, converted as SQL Server's implicit conversion does and kept as
    /// the reads above take it: text to int/bit ('' is 0, "true"/"false" for bit), decimal (digits, sign,
    /// point; '' fails), money ('' is 0, commas ignored), float, datetime ('' is 1900-01-01), uniqueidentifier.
    /// Throws SQL Server's conversion error for a value that can't convert.
    /// </summary>
    public object Write(object v)
    {
        if (v is DBNull) v = null;
        // Binary values are returned as they come, whatever the column's declared length, where
        // SQL Server raises a truncation error for a value longer than the column.
        if (v == null || Kind == Kind.VarBinary || (Kind == Kind.NVarChar && v is byte[])) return v;
        if (v is byte[] b && Kind == Kind.Guid && b.Length == 16) return GuidText(new Guid(b));
        string s = v as string, t = s?.Trim();
        if (s == null && (v is byte[] || Kind == Kind.Guid)) throw new InvalidCastException($"Operand type clash: {(v is long ? "bigint" : v is double ? "float" : "varbinary")} is incompatible with {Name}");
        switch (Kind)
        {
            case Kind.Int: case Kind.BigInt: case Kind.SmallInt: case Kind.TinyInt: case Kind.Bit:
                long lng;
                if (s == null) lng = v is double d ? (long)Math.Truncate(d) : (long)v;
                else if (t == "") lng = 0;
                else if (Kind == Kind.Bit && bool.TryParse(t, out bool bln)) lng = bln ? 1 : 0;
                else if (!long.TryParse(t, NumberStyles.AllowLeadingSign, Inv, out lng)) throw new InvalidCastException($"Conversion failed when converting the nvarchar value '{s}' to data type {Name}.");
                if (Kind == Kind.Bit) return lng != 0 ? 1L : 0L;
                (long lngMin, long lngMax) = Kind switch { Kind.Int => (int.MinValue, int.MaxValue), Kind.SmallInt => (short.MinValue, short.MaxValue), Kind.TinyInt => (0, 255), _ => (long.MinValue, long.MaxValue) };
                return lng >= lngMin && lng <= lngMax ? lng : throw new InvalidCastException($"Arithmetic overflow error converting expression to data type {Name}.");
            case Kind.Decimal: case Kind.Money:
                string strNumber = Kind == Kind.Money ? t?.Replace(",", "") : t;
                if (Kind == Kind.Money && strNumber == "") return 0.0;
                if (s != null && !ExactPattern.IsMatch(strNumber))
                    throw new InvalidCastException(Kind == Kind.Money ? "Cannot convert a char value to money. The char value has incorrect syntax." : "Error converting data type nvarchar to numeric.");
                decimal dec = Math.Round(s != null ? decimal.Parse(strNumber, NumberStyles.Float, Inv) : ToDecimal(v), Kind == Kind.Money ? 4 : Scale, MidpointRounding.AwayFromZero);
                // Only decimal is checked for overflow here: money takes any value, where SQL
                // Server raises an overflow error outside its range of about plus or minus 922
                // trillion.
                if (Kind == Kind.Decimal && Math.Abs(dec) >= (decimal)Math.Pow(10, Precision - Scale)) throw new InvalidCastException("Arithmetic overflow error converting expression to data type numeric.");
                return (double)dec;
            case Kind.Float:
                return s == null ? ToDouble(v) : t == "" ? 0.0 : double.TryParse(t, NumberStyles.Float, Inv, out double dbl) ? dbl
                       : throw new InvalidCastException("Error converting data type nvarchar to float.");
            case Kind.DateTime:
                return s == null ? DateText(new DateTime(1900, 1, 1).AddDays(ToDouble(v))) : t == "" ? DateText(new DateTime(1900, 1, 1))
                       : DateTime.TryParse(t, Inv, DateTimeStyles.None, out DateTime dt) ? DateText(dt)
                       : throw new InvalidCastException("Conversion failed when converting date and/or time from character string.");
            case Kind.Guid:
                return Guid.TryParseExact(t, "D", out Guid g) || Guid.TryParseExact(t, "B", out g) ? GuidText(g)
                       : throw new InvalidCastException("Conversion failed when converting from a character string to uniqueidentifier.");
            // Nvarchar text is kept at full length whatever the column's declared length, where
            // SQL Server raises a truncation error.
            default: return ToText(v);
        }
    }

    static string ToText(object v) => v switch
    {
        string s => s,
        long l => l.ToString(Inv),
        double d => d.ToString("R", Inv),
        byte[] b => Encoding.UTF8.GetString(b),
        _ => v.ToString(),
    };
    #endregion

    #region TDS: result columns
    public void WriteTypeInfo(TokenWriter w)
    {
        switch (Kind)
        {
            case Kind.Int: w.Byte(0x26); w.Byte(4); break;
            case Kind.BigInt: w.Byte(0x26); w.Byte(8); break;
            case Kind.SmallInt: w.Byte(0x26); w.Byte(2); break;
            case Kind.TinyInt: w.Byte(0x26); w.Byte(1); break;
            case Kind.Bit: w.Byte(0x68); w.Byte(1); break;
            case Kind.Guid: w.Byte(0x24); w.Byte(16); break;
            case Kind.DateTime: w.Byte(0x6F); w.Byte(8); break;
            case Kind.Decimal: w.Byte(0x6A); w.Byte(17); w.Byte(Precision); w.Byte(Scale); break;
            case Kind.Money: w.Byte(0x6E); w.Byte(8); break;
            case Kind.Float: w.Byte(0x6D); w.Byte(8); break;
            case Kind.NVarChar: w.Byte(0xE7); w.UShort(IsPlp ? 0xFFFF : Length * 2); w.Bytes(TokenWriter.Collation); break;
            case Kind.VarBinary: w.Byte(0xA5); w.UShort(IsPlp ? 0xFFFF : Length); break;
        }
    }

    bool IsPlp => Length < 0 || (Kind == Kind.NVarChar ? Length > 4000 : Length > 8000);

    /// <summary>Writes one value of a ROW token; v is what SQLite holds (null, long, double, string, byte[]).</summary>
    public void WriteValue(TokenWriter w, object v)
    {
        if (v == null)
        {
            if (Kind == Kind.NVarChar || Kind == Kind.VarBinary)
            {
                if (IsPlp) w.Long(-1); else w.UShort(0xFFFF);
            }
            else w.Byte(0);
            return;
        }
        switch (Kind)
        {
            case Kind.Int: w.Byte(4); w.Int((int)ToLong(v)); break;
            case Kind.BigInt: w.Byte(8); w.Long(ToLong(v)); break;
            case Kind.SmallInt: w.Byte(2); w.UShort((short)ToLong(v)); break;
            case Kind.TinyInt: w.Byte(1); w.Byte((byte)ToLong(v)); break;
            case Kind.Bit: w.Byte(1); w.Byte((byte)(ToLong(v) != 0 ? 1 : 0)); break;
            case Kind.Guid:
                w.Byte(16);
                w.Bytes((v is byte[] b && b.Length == 16 ? new Guid(b) : Guid.Parse(ToText(v))).ToByteArray());
                break;
            case Kind.DateTime:
                (int intDays, int intTicks) = DateTimeParts(ToDate(v));
                w.Byte(8); w.Int(intDays); w.Int(intTicks);
                break;
            case Kind.Decimal:
                decimal dec = Math.Round(ToDecimal(v), Scale, MidpointRounding.AwayFromZero);
                var big = new BigInteger(Math.Abs(dec) * (decimal)Math.Pow(10, Scale));
                var mag = new byte[16];
                big.ToByteArray(isUnsigned: true).CopyTo(mag, 0);
                w.Byte(17); w.Byte((byte)(dec < 0 ? 0 : 1)); w.Bytes(mag);
                break;
            case Kind.Money:
                long lngMoney = (long)Math.Round(ToDecimal(v) * 10000m);
                w.Byte(8); w.Int((int)(lngMoney >> 32)); w.UInt((uint)lngMoney);
                break;
            case Kind.Float: w.Byte(8); w.Bytes(BitConverter.GetBytes(ToDouble(v))); break;
            case Kind.NVarChar: WriteBytes(w, Encoding.Unicode.GetBytes(ToText(v))); break;
            case Kind.VarBinary: WriteBytes(w, v is byte[] bytes ? bytes : Encoding.UTF8.GetBytes(ToText(v))); break;
        }
    }

    void WriteBytes(TokenWriter w, byte[] data)
    {
        if (!IsPlp) { w.UShort(data.Length); w.Bytes(data); return; }
        w.Long(data.Length);
        if (data.Length > 0) { w.Int(data.Length); w.Bytes(data); }
        w.Int(0);
    }
    #endregion

    #region TDS: RPC parameters
    /// <summary>Reads a parameter's TYPE_INFO and value; returns the value as SQLite keeps it.</summary>
    public static object ReadParam(TdsReader r)
    {
        byte bytType = r.Byte();
        switch (bytType)
        {
            // Types with a one-byte length (SqlClient sends the nullable form of each type).
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
            {
                r.Byte();
                int n = r.Byte();
                if (n == 0) return null;
                switch (bytType)
                {
                    case 0x24: return GuidText(new Guid(r.Bytes(16)));
                    case 0x68: return (long)(r.Byte() != 0 ? 1 : 0);
                    case 0x6D: return n == 4 ? BitConverter.ToSingle(r.Bytes(4)) : BitConverter.ToDouble(r.Bytes(8));
                    case 0x6E: case 0x6F: return EightBytes(bytType, r);
                    default: return n switch { 1 => (long)r.Byte(), 2 => (long)(short)r.UShort(), 4 => (long)r.Int(), _ => r.Long() };
                }
            }
            // Precision is skipped and the value is returned as double, so a numeric parameter
            // with more than about fifteen significant digits loses digits that SQL Server keeps.
            case 0x6C:
            {
                r.Byte(); r.Byte();
                byte bytScale = r.Byte();
                int n = r.Byte();
                if (n == 0) return null;
                bool blnPositive = r.Byte() == 1;
                var mag = new BigInteger(r.Bytes(n - 1), isUnsigned: true);
                decimal dec = (decimal)mag / (decimal)Math.Pow(10, bytScale);
                return (double)(blnPositive ? dec : -dec);
            }
            // nvarchar: a two-byte length (or partly length-prefixed when the maximum is 0xFFFF).
            case 0xE7:
            {
                int intMax = r.UShort();
                r.Bytes(5);
                byte[] data;
                if (intMax == 0xFFFF) data = r.Plp();
                else
                {
                    int n = r.UShort();
                    data = n == 0xFFFF ? null : r.Bytes(n);
                }
                if (data == null) return null;
                return Encoding.Unicode.GetString(data);
            }
            // Parameter types not matched above, varbinary among them, are refused here, which SQL
            // Server accepts.
            default:
                throw new NotSupportedException($"Parameter type 0x{bytType:X2} is not supported.");
        }
    }

    /// <summary>money (0x6E) or datetime (0x6F): eight bytes.</summary>
    static object EightBytes(byte bytType, TdsReader r)
    {
        long hi = r.Int(), lo = r.UInt();
        if (bytType == 0x6E) return (double)(((hi << 32) | lo) / 10000m);
        return DateText(PartsToDate((int)hi, (int)lo));
    }
    #endregion
}
