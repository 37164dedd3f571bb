// Stand-in for SQL Server, for 001's "server=(local);uid=sa;pwd='';database=pubs": listens on
// 127.0.0.1:1433 and speaks the part of TDS 7.4 that Mono's managed SqlClient uses (PRELOGIN,
// LOGIN7, SQL batches, RPC calls of sp_executesql), handing each statement and its parameters to an in-memory
// SQLite database made at start from pubs.sql. Sign-in is not checked; encryption is not offered.
using System.Buffers.Binary;
using System.Net;
using System.Net.Sockets;
using System.Text;
using Microsoft.Data.Sqlite;

var db = new SqliteConnection("Data Source=:memory:");
db.Open();
using (var create = db.CreateCommand())
{
    create.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "pubs.sql"));
    create.ExecuteNonQuery();
}
var listener = new TcpListener(IPAddress.Loopback, 1433);
listener.Start();
Console.WriteLine("SQL Server stand-in: pubs on 127.0.0.1:1433");
while (true)
{
    var client = listener.AcceptTcpClient();
    new Thread(() => new Session(client.GetStream(), db).Serve()) { IsBackground = true }.Start();
}

/// <summary>One client connection: reads its requests and answers each with tokens.</summary>
internal sealed class Session(Stream stream, SqliteConnection db)
{
    private readonly MemoryStream reply = new();

    public void Serve()
    {
        try
        {
            while (Read() is var (type, data) && data != null)
            {
                switch (type)
                {
                    case 0x12: PreloginReply(); break;
                    case 0x10: LoginReply(); break;
                    // A batch and an RPC call start with their ALL_HEADERS, led by its length.
                    case 0x01: Execute(Encoding.Unicode.GetString(data, BitConverter.ToInt32(data), data.Length - BitConverter.ToInt32(data)), [], false); break;
                    case 0x03: Rpc(new Reader(data, BitConverter.ToInt32(data))); break;
                    default: Done(0xFD, 0x20, 0); break;
                }
                Send();
            }
        }
        catch (IOException) { }
        finally { stream.Dispose(); }
    }

    // A whole message: its packets' payloads up to the one marked last.
    private (byte, byte[]) Read()
    {
        var message = new MemoryStream();
        var header = new byte[8];
        while (true)
        {
            if (!Fill(header)) return (0, null);
            var payload = new byte[BinaryPrimitives.ReadUInt16BigEndian(header.AsSpan(2)) - 8];
            if (!Fill(payload)) return (0, null);
            message.Write(payload);
            if ((header[1] & 1) != 0) return (header[0], message.ToArray());
        }
    }

    private bool Fill(byte[] buffer)
    {
        for (int at = 0, n; at < buffer.Length; at += n)
            if ((n = stream.Read(buffer, at, buffer.Length - at)) == 0) return false;
        return true;
    }

    // The reply as tabular-result packets of at most 4096 bytes.
    private void Send()
    {
        var data = reply.ToArray();
        reply.SetLength(0);
        for (int at = 0; at < data.Length || at == 0; at += 4088)
        {
            int size = Math.Min(4088, data.Length - at);
            // Byte 6, the packet ID, is always 1 here, where SQL Server counts its packets up from
            // 1.
            var header = new byte[] { 0x04, (byte)(at + size >= data.Length ? 1 : 0), 0, 0, 0, 0, 1, 0 };
            BinaryPrimitives.WriteUInt16BigEndian(header.AsSpan(2), (ushort)(size + 8));
            stream.Write(header);
            stream.Write(data, at, size);
            if (size == 0) break;
        }
        stream.Flush();
    }

    private void PreloginReply()
    {
        // VERSION (6 bytes) at 11 and ENCRYPTION (1 byte: not supported) at 17.
        reply.Write([0x00, 0, 11, 0, 6, 0x01, 0, 17, 0, 1, 0xFF, 8, 0, 0, 0, 0, 0, 0x02]);
    }

    private void LoginReply()
    {
        var ack = new MemoryStream();
        ack.WriteByte(1);
        ack.Write([0x74, 0, 0, 4]);
        BVarChar(ack, "Microsoft SQL Server");
        ack.Write([8, 0, 0, 0]);
        Token(0xAD, ack.ToArray());
        var database = new MemoryStream();
        database.WriteByte(1);
        BVarChar(database, "pubs");
        // The database is always reported as changed to pubs, whatever LOGIN7 names, unlike SQL
        // Server, which switches to the requested database.
        BVarChar(database, "master");
        Token(0xE3, database.ToArray());
        // The default collation (Latin1_General_CI_AS): the client encodes varchar values by it.
        Token(0xE3, [7, 5, 0x09, 0x04, 0xD0, 0x00, 0x34, 0]);
        Done(0xFD, 0, 0);
    }

    // sp_executesql: its first parameter is the statement, its second the declarations, the rest the values.
    private void Rpc(Reader rpc)
    {
        int nameLength = rpc.UInt16();
        // Only sp_executesql is run; any other procedure gets a not-found error, unlike SQL
        // Server, which runs the stored procedure named.
        string procedure = nameLength == 0xFFFF ? (rpc.UInt16() == 10 ? "sp_executesql" : "?") : rpc.Unicode(nameLength);
        rpc.UInt16();
        var parameters = new List<(string Name, object Value)>();
        try
        {
            while (!rpc.End)
            {
                string name = rpc.Unicode(rpc.Byte());
                rpc.Byte();
                parameters.Add((name, rpc.Value()));
            }
            if (!procedure.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) || parameters.Count == 0)
                throw new NotSupportedException($"Could not find stored procedure '{procedure}'.");
        }
        catch (NotSupportedException e)
        {
            Error(e.Message);
            Done(0xFE, 0x02, 0);
            return;
        }
        Execute((string)parameters[0].Value, parameters.Skip(2), true);
        Token(0x79, [0, 0, 0, 0], false);
        Done(0xFE, 0, 0);
    }

    private void Execute(string sql, IEnumerable<(string Name, object Value)> parameters, bool inProcedure)
    {
        byte done = inProcedure ? (byte)0xFF : (byte)0xFD;
        ushort more = inProcedure ? (ushort)1 : (ushort)0;
        try
        {
            lock (db)
            {
                using var command = db.CreateCommand();
                command.CommandText = sql;
                foreach (var (name, value) in parameters)
                    command.Parameters.AddWithValue(name, value ?? DBNull.Value);
                using var rows = command.ExecuteReader();
                if (rows.FieldCount == 0)
                {
                    Done(done, (ushort)(0x10 | more), rows.RecordsAffected);
                    return;
                }
                var bits = Enumerable.Range(0, rows.FieldCount)
                    .Select(i => rows.GetDataTypeName(i).StartsWith("bit", StringComparison.OrdinalIgnoreCase)).ToArray();
                Columns(rows, bits);
                int count = 0;
                for (; rows.Read(); count++)
                {
                    reply.WriteByte(0xD1);
                    for (int i = 0; i < bits.Length; i++)
                        if (bits[i])
                            reply.Write(rows.IsDBNull(i) ? [0] : [1, (byte)(rows.GetInt64(i) != 0 ? 1 : 0)]);
                        else if (rows.IsDBNull(i))
                            reply.Write([0xFF, 0xFF]);
                        else
                            UsVarChar(reply, rows.GetValue(i).ToString(), true);
                }
                Done(done, (ushort)(0x10 | more), count);
            }
        }
        catch (SqliteException e)
        {
            Error(e.Message);
            Done(done, (ushort)(0x02 | more), 0);
        }
    }

    // COLMETADATA: bit columns as BITN, every other column as NVARCHAR(4000).
    private void Columns(SqliteDataReader rows, bool[] bits)
    {
        reply.WriteByte(0x81);
        reply.Write(BitConverter.GetBytes((ushort)bits.Length));
        for (int i = 0; i < bits.Length; i++)
        {
            reply.Write([0, 0, 0, 0, 1, 0]);
            if (bits[i])
                reply.Write([0x68, 1]);
            else
            {
                reply.Write([0xE7, 0x40, 0x1F, 0x09, 0x04, 0xD0, 0x00, 0x34]);
            }
            BVarChar(reply, rows.GetName(i));
        }
    }

    private void Error(string message)
    {
        var error = new MemoryStream();
        // Every error carries number 50000, state 1 and class 16, unlike SQL Server, which gives
        // each error its own number, state and severity.
        error.Write(BitConverter.GetBytes(50000));
        error.Write([1, 16]);
        UsVarChar(error, message, false);
        BVarChar(error, "localhost");
        BVarChar(error, "");
        error.Write([1, 0, 0, 0]);
        Token(0xAA, error.ToArray());
    }

    private void Done(byte token, ushort status, int count)
    {
        reply.WriteByte(token);
        reply.Write(BitConverter.GetBytes(status));
        reply.Write([0, 0]);
        reply.Write(BitConverter.GetBytes((long)count));
    }

    private void Token(byte token, byte[] body, bool sized = true)
    {
        reply.WriteByte(token);
        if (sized) reply.Write(BitConverter.GetBytes((ushort)body.Length));
        reply.Write(body);
    }

    private static void BVarChar(Stream to, string text)
    {
        to.WriteByte((byte)text.Length);
        to.Write(Encoding.Unicode.GetBytes(text));
    }

    // Text with a 16-bit length: in bytes for row values, in characters for messages.
    private static void UsVarChar(Stream to, string text, bool inBytes)
    {
        to.Write(BitConverter.GetBytes((ushort)(inBytes ? text.Length * 2 : text.Length)));
        to.Write(Encoding.Unicode.GetBytes(text));
    }
}

/// <summary>Reads an RPC request's fields and its parameters' typed values.</summary>
internal sealed class Reader(byte[] data, int at)
{

    public bool End => at >= data.Length;

    public byte Byte() => data[at++];

    public ushort UInt16() { at += 2; return BitConverter.ToUInt16(data, at - 2); }

    public string Unicode(int characters) { at += characters * 2; return Encoding.Unicode.GetString(data, at - characters * 2, characters * 2); }

    private byte[] Bytes(int count) { at += count; return data[(at - count)..at]; }

    // A TYPE_INFO and the value after it.
    public object Value()
    {
        byte type = Byte();
        switch (type)
        {
            case 0xE7: case 0xEF: case 0xA7: case 0xAF:
                at += 2 + 5;
                int length = UInt16();
                if (length == 0xFFFF) return null;
                var text = Bytes(length);
                return type is 0xE7 or 0xEF ? Encoding.Unicode.GetString(text) : Encoding.Latin1.GetString(text);
            case 0x68: case 0x26:
                Byte();
                var number = Bytes(Byte());
                return number.Length switch { 0 => null, 1 => number[0], 2 => BitConverter.ToInt16(number), 4 => BitConverter.ToInt32(number), _ => BitConverter.ToInt64(number) };
            case 0x32: return Byte();
            case 0x38: return BitConverter.ToInt32(Bytes(4));
            default: throw new NotSupportedException($"parameter type 0x{type:X2}");
        }
    }
}
