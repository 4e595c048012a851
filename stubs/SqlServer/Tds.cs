// Stands in for SQL Server: a TDS 7.4 listener on 127.0.0.1 for System.Data.SqlClient (PRELOGIN, LOGIN7, SQL batches).
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

static class Program
{
    static void Main(string[] args)
    {
        var inst = new Instance(args.Length > 0 ? args[0] : "sqlserver-seed.sql");
        int port = int.TryParse(Environment.GetEnvironmentVariable("T1_SQL_PORT"), out var p) ? p : 1433;
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}");
        for (int spid = 51; ; spid++)
        {
            var client = listener.AcceptTcpClient();
            var s = new Session(client, inst, spid);
            new Thread(s.Run) { IsBackground = true }.Start();
        }
    }
}

sealed class Session(TcpClient client, Instance inst, int spid)
{
    readonly NetworkStream net = client.GetStream();
    readonly MemoryStream buf = new();
    BinaryWriter W => new(buf, Encoding.Unicode, true);
    int packetSize = 4096;
    SqliteConnection db;
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // Latin1_General_CI_AS

    public void Run()
    {
        try
        {
            while (Read() is (byte type, byte[] d))
            {
                if (type == 0x12) PreLogin();
                else if (type == 0x10) { if (!Login(d)) break; }
                else if (type == 0x01 && db != null) Batch(d);
                else break;
                Send();
            }
        }
        catch (Exception) { }
        finally { Send(); db?.Dispose(); client.Close(); }
    }

    (byte, byte[])? Read()
    {
        var msg = new MemoryStream();
        var h = new byte[8];
        while (true)
        {
            if (!Fill(h)) return null;
            var body = new byte[((h[2] << 8) | h[3]) - 8];
            if (!Fill(body)) return null;
            msg.Write(body);
            if ((h[1] & 1) != 0) return (h[0], msg.ToArray());
        }
    }

    bool Fill(byte[] b)
    {
        for (int n = 0, r; n < b.Length; n += r) if ((r = net.Read(b, n, b.Length - n)) == 0) return false;
        return true;
    }

    // Sends the buffered tokens as one tabular-result message, in packets of the negotiated size.
    void Send()
    {
        if (buf.Length == 0) return;
        var data = buf.ToArray();
        buf.SetLength(0);
        int max = packetSize - 8;
        for (int off = 0, id = 1; off < data.Length; off += max, id++)
        {
            int n = Math.Min(max, data.Length - off);
            bool last = off + n == data.Length;
            net.Write(new byte[] { 4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), (byte)(spid >> 8), (byte)spid, (byte)id, 0 });
            net.Write(data, off, n);
        }
    }

    void PreLogin()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS; then the option data.
        var w = W;
        byte[][] opts = { new byte[] { 13, 0, 0x13, 0xA2, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
        int off = opts.Length * 5 + 1;
        for (int i = 0; i < opts.Length; i++) { w.Write((byte)i); BE(w, off); BE(w, opts[i].Length); off += opts[i].Length; }
        w.Write((byte)0xFF);
        foreach (var o in opts) w.Write(o);
    }

    bool Login(byte[] d)
    {
        string Field(int pos, bool scrambled = false)
        {
            int off = BitConverter.ToUInt16(d, pos), len = BitConverter.ToUInt16(d, pos + 2) * 2;
            var b = d.Skip(off).Take(len).ToArray();
            if (scrambled) for (int i = 0; i < b.Length; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)((x << 4) | (x >> 4)); }
            return Encoding.Unicode.GetString(b);
        }
        string user = Field(40), asked = Field(68);
        string dflt = inst.Login(user, Field(44, true));
        string name = inst.Canonical(asked != "" ? asked : dflt);
        if (dflt == null || name == null)
        {
            if (dflt != null) Error(4060, 1, 11, $"Cannot open database \"{asked}\" requested by the login. The login failed.");
            Error(18456, 1, 14, $"Login failed for user '{user}'.");
            Done(2, 0, 0);
            return false;
        }
        db = inst.Open(name);
        packetSize = BitConverter.ToInt32(d, 8) is int ps and >= 512 ? ps : 4096;
        EnvChange(1, name, "master");
        EnvChange(2, "us_english", "");
        EnvChange(4, packetSize.ToString(CultureInfo.InvariantCulture), "4096");
        var w = W;
        w.Write((byte)0xE3); w.Write((ushort)8); w.Write((byte)7); w.Write((byte)5); w.Write(Collation); w.Write((byte)0);
        var prog = "Microsoft SQL Server";
        w.Write((byte)0xAD); w.Write((ushort)(10 + prog.Length * 2)); w.Write((byte)1);
        w.Write(new byte[] { 0x74, 0, 0, 4 });
        BVarChar(w, prog);
        w.Write(new byte[] { 13, 0, 0x13, 0xA2 });
        Done(0, 0, 0);
        return true;
    }

    void Batch(byte[] d)
    {
        int skip = BitConverter.ToInt32(d, 0); // ALL_HEADERS
        string sql = Encoding.Unicode.GetString(d, skip, d.Length - skip);
        bool sent = false;
        long mark = buf.Length; // end of the last complete result set
        try
        {
            Instance.RefreshTables(db);
            using var cmd = db.CreateCommand();
            cmd.CommandText = Instance.Rewrite(sql);
            using var r = cmd.ExecuteReader();
            for (bool more = true; more;)
            {
                int n = r.FieldCount;
                var rows = new List<object[]>();
                var decl = Enumerable.Range(0, n).Select(i => r.GetDataTypeName(i).ToUpperInvariant()).ToArray();
                var names = Enumerable.Range(0, n).Select(r.GetName).ToArray();
                while (r.Read()) { var v = new object[n]; r.GetValues(v); rows.Add(v); }
                more = r.NextResult();
                if (n == 0) continue;
                var types = Enumerable.Range(0, n).Select(i => TypeOf(decl[i], rows.Select(v => v[i]))).ToArray();
                var w = W;
                w.Write((byte)0x81); w.Write((ushort)n);
                for (int i = 0; i < n; i++)
                {
                    w.Write(0u); w.Write((ushort)1); // user type, flags: nullable
                    if (types[i] == 's') { w.Write((byte)0xE7); w.Write((ushort)8000); w.Write(Collation); }
                    else { w.Write((byte)(types[i] == 'b' ? 0x68 : 0x26)); w.Write((byte)Size(types[i])); }
                    BVarChar(w, names[i]);
                }
                foreach (var row in rows)
                {
                    w.Write((byte)0xD1);
                    for (int i = 0; i < n; i++) Value(w, types[i], row[i]);
                }
                Done((ushort)(0x10 | (more ? 1 : 0)), 0xC1, rows.Count);
                sent = true;
                mark = buf.Length;
            }
            if (!sent) Done(0x10, 0xC3, Math.Max(0, r.RecordsAffected));
        }
        catch (Exception e)
        {
            buf.SetLength(mark);
            var m = Regex.Match(e.Message, @"no such (table|column): ([\w.]+)");
            if (m.Success && m.Groups[1].Value == "table") Error(208, 1, 16, $"Invalid object name '{m.Groups[2].Value}'.");
            else if (m.Success) Error(207, 1, 16, $"Invalid column name '{m.Groups[2].Value}'.");
            else Error(102, 1, 16, e.Message);
            Done(2, 0xC1, 0);
        }
    }

    // int, bigint, bit or nvarchar: from the declared type, else from the values.
    static char TypeOf(string decl, IEnumerable<object> values)
    {
        var vals = values.Where(v => v is not DBNull).ToList();
        bool wide = vals.Any(v => v is long l && (l < int.MinValue || l > int.MaxValue));
        if (decl.Contains("BIT")) return 'b';
        if (decl.Contains("BIGINT")) return 'l';
        if (decl.Contains("INT")) return wide ? 'l' : 'i';
        if (decl.Contains("CHAR") || decl.Contains("TEXT") || decl.Contains("CLOB")) return 's';
        return vals.Count > 0 && vals.All(v => v is long) ? (wide ? 'l' : 'i') : 's';
    }

    static int Size(char t) => t == 'b' ? 1 : t == 'i' ? 4 : 8;

    static void Value(BinaryWriter w, char t, object v)
    {
        if (t == 's')
        {
            if (v is DBNull) { w.Write((ushort)0xFFFF); return; }
            var b = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture));
            w.Write((ushort)b.Length); w.Write(b);
            return;
        }
        if (v is DBNull) { w.Write((byte)0); return; }
        long x = Convert.ToInt64(v, CultureInfo.InvariantCulture);
        w.Write((byte)Size(t));
        if (t == 'b') w.Write((byte)(x != 0 ? 1 : 0));
        else if (t == 'i') w.Write(checked((int)x));
        else w.Write(x);
    }

    void EnvChange(byte type, string nv, string old)
    {
        var w = W;
        w.Write((byte)0xE3); w.Write((ushort)(3 + 2 * (nv.Length + old.Length))); w.Write(type);
        BVarChar(w, nv); BVarChar(w, old);
    }

    void Error(int number, byte state, byte cls, string msg)
    {
        var w = W;
        string server = Environment.MachineName;
        w.Write((byte)0xAA); w.Write((ushort)(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 4));
        w.Write(number); w.Write(state); w.Write(cls);
        w.Write((ushort)msg.Length); w.Write(Encoding.Unicode.GetBytes(msg));
        BVarChar(w, server); BVarChar(w, "");
        w.Write(1);
    }

    void Done(ushort status, ushort cmd, long count)
    {
        var w = W;
        w.Write((byte)0xFD); w.Write(status); w.Write(cmd); w.Write(count);
    }

    static void BVarChar(BinaryWriter w, string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    static void BE(BinaryWriter w, int v) { w.Write((byte)(v >> 8)); w.Write((byte)v); }
}
