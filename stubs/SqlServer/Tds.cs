// Stand-in for SQL Server: TDS packets and tokens (the wire format SqlClient speaks), reading the
// client's messages and writing the server's answers.
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

/// <summary>Packet layer: a message is one or more packets, the last one flagged end-of-message.</summary>
sealed class TdsChannel
{
    readonly NetworkStream m_stream;
    public int PacketSize = 4096;
    byte m_bytPacketId = 1;

    public TdsChannel(NetworkStream stream) { m_stream = stream; }

    /// <summary>Reads one whole message; null when the client has gone.</summary>
    public (byte Type, byte Status, byte[] Data)? Read()
    {
        var data = new MemoryStream();
        byte bytType = 0, bytStatus = 0;
        var header = new byte[8];
        while (true)
        {
            if (!ReadExactly(header)) return null;
            bytType = header[0];
            bytStatus |= header[1];
            int intLength = (header[2] << 8) | header[3];
            var body = new byte[intLength - 8];
            if (!ReadExactly(body)) return null;
            data.Write(body);
            if ((header[1] & 0x01) != 0) break;
        }
        return (bytType, bytStatus, data.ToArray());
    }

    bool ReadExactly(byte[] buffer)
    {
        int intRead = 0;
        while (intRead < buffer.Length)
        {
            int n = m_stream.Read(buffer, intRead, buffer.Length - intRead);
            if (n <= 0) return false;
            intRead += n;
        }
        return true;
    }

    public void Write(byte bytType, byte[] payload)
    {
        int intChunk = PacketSize - 8, intOffset = 0;
        do
        {
            int n = Math.Min(intChunk, payload.Length - intOffset);
            bool blnLast = intOffset + n >= payload.Length;
            var packet = new byte[n + 8];
            packet[0] = bytType;
            packet[1] = (byte)(blnLast ? 1 : 0);
            packet[2] = (byte)((n + 8) >> 8);
            packet[3] = (byte)(n + 8);
            // Bytes 4 and 5 (SPID) and byte 7 (window) stay zero, whereas SQL Server puts its
            // session id in the SPID field of the packets it sends.
            packet[6] = m_bytPacketId++;
            Array.Copy(payload, intOffset, packet, 8, n);
            m_stream.Write(packet);
            intOffset += n;
        } while (intOffset < payload.Length);
        m_stream.Flush();
    }
}

/// <summary>Reads the little-endian fields of a client message.</summary>
sealed class TdsReader
{
    readonly byte[] m_data;
    public int Pos;
    public TdsReader(byte[] data, int pos = 0) { m_data = data; Pos = pos; }
    public int Length => m_data.Length;
    public bool AtEnd => Pos >= m_data.Length;
    public byte Peek() => m_data[Pos];
    public byte Byte() => m_data[Pos++];
    public ushort UShort() { ushort v = BitConverter.ToUInt16(m_data, Pos); Pos += 2; return v; }
    public int Int() { int v = BitConverter.ToInt32(m_data, Pos); Pos += 4; return v; }
    public uint UInt() { uint v = BitConverter.ToUInt32(m_data, Pos); Pos += 4; return v; }
    public long Long() { long v = BitConverter.ToInt64(m_data, Pos); Pos += 8; return v; }
    public byte[] Bytes(int n) { var v = new byte[n]; Array.Copy(m_data, Pos, v, 0, n); Pos += n; return v; }
    public string Unicode(int intChars) { string v = Encoding.Unicode.GetString(m_data, Pos, intChars * 2); Pos += intChars * 2; return v; }
    public string BVarchar() => Unicode(Byte());
    public void SkipAllHeaders() { int intTotal = BitConverter.ToInt32(m_data, Pos); Pos += intTotal; }

    /// <summary>A partly-length-prefixed value: total length, then chunks up to a zero chunk.</summary>
    public byte[] Plp()
    {
        ulong lngTotal = (ulong)Long();
        if (lngTotal == ulong.MaxValue) return null;
        var data = new MemoryStream();
        for (uint n = UInt(); n != 0; n = UInt()) data.Write(Bytes((int)n));
        return data.ToArray();
    }
}

/// <summary>Builds the token stream of one answer.</summary>
sealed class TokenWriter
{
    public const byte DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    readonly MemoryStream m_ms = new();

    public byte[] ToArray() => m_ms.ToArray();
    public int Length => (int)m_ms.Length;
    public void Byte(byte v) => m_ms.WriteByte(v);
    public void Bytes(byte[] v) => m_ms.Write(v);
    public void UShort(int v) => m_ms.Write(BitConverter.GetBytes((ushort)v));
    public void Int(int v) => m_ms.Write(BitConverter.GetBytes(v));
    public void UInt(uint v) => m_ms.Write(BitConverter.GetBytes(v));
    public void Long(long v) => m_ms.Write(BitConverter.GetBytes(v));
    public void Unicode(string v) => m_ms.Write(Encoding.Unicode.GetBytes(v));
    public void BVarchar(string v) { Byte((byte)v.Length); Unicode(v); }
    public void UsVarchar(string v) { UShort(v.Length); Unicode(v); }

    /// <summary>Writes a token whose body starts with its USHORT length.</summary>
    public void Sized(byte bytToken, Action<TokenWriter> body)
    {
        var inner = new TokenWriter();
        body(inner);
        Byte(bytToken);
        UShort(inner.Length);
        Bytes(inner.ToArray());
    }

    public void EnvChange(byte bytType, string strNew, string strOld) =>
        Sized(0xE3, w => { w.Byte(bytType); w.BVarchar(strNew); w.BVarchar(strOld); });

    public void EnvChangeBinary(byte bytType, byte[] newValue, byte[] oldValue) =>
        Sized(0xE3, w =>
        {
            w.Byte(bytType);
            w.Byte((byte)newValue.Length); w.Bytes(newValue);
            w.Byte((byte)oldValue.Length); w.Bytes(oldValue);
        });

    public void Done(byte bytToken, int intStatus, int intCurCmd, long lngRows)
    {
        Byte(bytToken);
        UShort(intStatus);
        UShort(intCurCmd);
        Long(lngRows);
    }

    public void Error(string strMessage, int intNumber = 50000, byte bytClass = 16) =>
        Sized(0xAA, w =>
        {
            w.Int(intNumber);
            // The state is always 1, the procedure name empty and the line number 1. SQL Server
            // instead reports the real state, procedure and batch line of the error.
            w.Byte(1);
            w.Byte(bytClass);
            w.UsVarchar(strMessage.Length > 4000 ? strMessage[..4000] : strMessage);
            w.BVarchar("VRMS");
            w.BVarchar("");
            w.Int(1);
        });
}
