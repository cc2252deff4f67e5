// Stand-in for SQL Server: one client connection. Answers PRELOGIN (no encryption), LOGIN7 (any
// login), SQL batches, RPC requests (sp_executesql with typed parameters), transaction manager
// requests and attention, carrying the work out through an Engine on SQLite.
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

/// <summary>
/// Runs one client connection on its own thread, reading each TDS message, handing its work to its
/// own Engine over the shared Database, and writing back the tokens it builds. Unlike SQL Server,
/// each request runs to its end before the next message is read, so an attention message only gets
/// its acknowledgement and cancels nothing.
/// </summary>
sealed class Session
{
    static long s_lngLastTransaction;
    readonly TcpClient m_client;
    readonly Database m_db;
    TdsChannel m_tds;
    Engine m_engine;
    long m_lngTransaction;

    public Session(TcpClient client, Database db) { m_client = client; m_db = db; }

    public void Run()
    {
        try
        {
            using (m_client)
            {
                m_tds = new TdsChannel(m_client.GetStream());
                m_engine = new Engine(m_db);
                while (m_tds.Read() is { } msg)
                {
                    // Status 0x08: a pooled connection taken again (sp_reset_connection); 0x10: the same, keeping the transaction.
                    if ((msg.Status & 0x08) != 0) { m_engine.Rollback(); m_engine.FmtOnly = m_engine.Browse = false; }
                    else if ((msg.Status & 0x10) != 0) m_engine.FmtOnly = m_engine.Browse = false;
                    var w = new TokenWriter();
                    switch (msg.Type)
                    {
                        case 0x12: m_tds.Write(0x04, PreLogin()); continue;
                        case 0x10:
                            int intPacketSize = Login(msg.Data, w);
                            m_tds.Write(0x04, w.ToArray());
                            m_tds.PacketSize = intPacketSize;
                            continue;
                        case 0x01: SqlBatch(msg.Data, w); break;
                        case 0x03: Rpc(msg.Data, w); break;
                        case 0x0E: TransactionManager(msg.Data, w); break;
                        case 0x06: w.Done(0xFD, TokenWriter.DoneAttn, 0, 0); break;
                        default: w.Error($"Unsupported request type {msg.Type}."); w.Done(0xFD, TokenWriter.DoneError, 0, 0); break;
                    }
                    m_tds.Write(0x04, w.ToArray());
                }
            }
        }
        catch (IOException) { }
        catch (Exception ex) { Console.Error.WriteLine(ex); }
        finally
        {
            try { m_engine?.Rollback(); } catch (Exception) { }
            m_engine?.Dispose();
        }
    }

    /// <summary>Options: VERSION, ENCRYPTION (not supported), INSTOPT, MARS (off).</summary>
    static byte[] PreLogin()
    {
        byte[][] values = { new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[] { 0 } };
        byte[] types = { 0, 1, 2, 4 };
        var ms = new MemoryStream();
        int intOffset = values.Length * 5 + 1;
        for (int i = 0; i < values.Length; i++)
        {
            ms.Write(new[] { types[i], (byte)(intOffset >> 8), (byte)intOffset, (byte)0, (byte)values[i].Length });
            intOffset += values[i].Length;
        }
        ms.WriteByte(0xFF);
        foreach (byte[] v in values) ms.Write(v);
        return ms.ToArray();
    }

    int Login(byte[] data, TokenWriter w)
    {
        var r = new TdsReader(data, 8);
        int intPacketSize = r.Int();
        r.Pos = 68;
        int intDbOffset = r.UShort(), intDbChars = r.UShort();
        // A login naming a database that does not exist still succeeds and gets this ENVCHANGE,
        // and with no database named it takes a fixed name, where SQL Server refuses the first and
        // uses the login's default database for the second.
        string strDatabase = intDbChars > 0 ? Encoding.Unicode.GetString(data, intDbOffset, intDbChars * 2) : "VRMS";
        intPacketSize = intPacketSize is >= 512 and <= 32767 ? intPacketSize : 4096;
        w.EnvChange(1, strDatabase, "master");
        w.EnvChangeBinary(7, TokenWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.Sized(0xAD, t =>
        {
            t.Byte(1);
            t.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            t.BVarchar("Microsoft SQL Server");
            t.Bytes(new byte[] { 15, 0, 0x07, 0xD0 });
        });
        w.EnvChange(4, intPacketSize.ToString(), "4096");
        w.Done(0xFD, 0, 0, 0);
        return intPacketSize;
    }

    void SqlBatch(byte[] data, TokenWriter w)
    {
        var r = new TdsReader(data);
        r.SkipAllHeaders();
        m_engine.ExecuteBatch(Encoding.Unicode.GetString(data, r.Pos, data.Length - r.Pos), new Dictionary<string, object>(), w, false);
    }

    /// <summary>One or more RPC calls; sp_executesql (procedure 10) runs its statement with the named parameters.</summary>
    void Rpc(byte[] data, TokenWriter w)
    {
        var r = new TdsReader(data);
        r.SkipAllHeaders();
        while (!r.AtEnd)
        {
            int intNameLength = r.UShort();
            // Only procedure ID 10 is known here: any other ID, and any procedure named other than
            // sp_executesql, gets error 2812. Each parameter's status byte is skipped, so output
            // parameters are never sent back, unlike SQL Server.
            string strProc = intNameLength == 0xFFFF ? (r.UShort() == 10 ? "sp_executesql" : "?") : r.Unicode(intNameLength);
            r.UShort();
            var prms = new List<(string Name, object Value)>();
            try
            {
                while (!r.AtEnd && r.Peek() != 0x80 && r.Peek() != 0xFF)
                {
                    string strName = r.BVarchar();
                    r.Byte();
                    prms.Add((strName, SqlType.ReadParam(r)));
                }
            }
            catch (NotSupportedException ex)
            {
                w.Error(ex.Message);
                w.Done(0xFD, TokenWriter.DoneError, 0, 0);
                return;
            }
            bool blnMore = !r.AtEnd;
            if (blnMore) r.Byte();
            bool blnOk;
            if (strProc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) && prms.Count > 0)
            {
                var named = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                foreach ((string strName, object v) in prms.Skip(2)) named[strName.StartsWith('@') ? strName : "@" + strName] = v;
                // SET options made inside sp_executesql (the client's SET FMTONLY ON ...) end with it, as in SQL Server.
                (bool blnFmtOnly, bool blnBrowse) = (m_engine.FmtOnly, m_engine.Browse);
                blnOk = m_engine.ExecuteBatch(prms[0].Value as string ?? "", named, w, true);
                (m_engine.FmtOnly, m_engine.Browse) = (blnFmtOnly, blnBrowse);
            }
            else
            {
                w.Error($"Could not find stored procedure '{strProc}'.", 2812);
                blnOk = false;
            }
            w.Byte(0x79);
            w.Int(0);
            w.Done(0xFE, (blnMore ? TokenWriter.DoneMore : 0) | (blnOk ? 0 : TokenWriter.DoneError), 0, 0);
        }
    }

    /// <summary>Begin, commit and rollback, with the transaction descriptor ENVCHANGEs the client keeps.</summary>
    void TransactionManager(byte[] data, TokenWriter w)
    {
        var r = new TdsReader(data);
        r.SkipAllHeaders();
        int intRequest = r.UShort();
        byte[] oldId = BitConverter.GetBytes(m_lngTransaction);
        try
        {
            // Only begin, commit and rollback are handled, so save points and the other requests
            // get an error. Begin also ignores the isolation level and name its request carries,
            // which SQL Server applies.
            switch (intRequest)
            {
                case 5:
                    m_engine.Begin();
                    m_lngTransaction = Interlocked.Increment(ref s_lngLastTransaction);
                    w.EnvChangeBinary(8, BitConverter.GetBytes(m_lngTransaction), Array.Empty<byte>());
                    break;
                case 7:
                    m_engine.Commit();
                    w.EnvChangeBinary(9, Array.Empty<byte>(), oldId);
                    break;
                case 8:
                    m_engine.Rollback();
                    w.EnvChangeBinary(10, Array.Empty<byte>(), oldId);
                    break;
                default:
                    throw new InvalidOperationException($"Transaction request {intRequest} is not supported.");
            }
            w.Done(0xFD, 0, 0, 0);
        }
        catch (Exception ex)
        {
            w.Error(ex.Message);
            w.Done(0xFD, TokenWriter.DoneError, 0, 0);
        }
    }
}
