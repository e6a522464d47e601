// Stand-in for Microsoft SQL Server used by db Query Tool's tests and start: speaks the part of TDS 7.4
// that Mono's System.Data.SqlClient uses (PRELOGIN answered "encryption not supported", LOGIN7, SQL
// batches over one or more packets, RESETCONNECTION, attention) and hands the work to SQLite
// (Microsoft.Data.Sqlite; the T-SQL translation is in TSql.cs).
//
//   dotnet SqlServerStandIn.dll [--address 127.0.0.1] [--port 1433] [--data ./data] [--user sa] --password SECRET
//
//   --address   address to listen on (default 127.0.0.1; "localhost" resolves to it)
//   --port      TCP port (default 1433)
//   --data      folder of databases (default ./data): database NAME is the SQLite file DATA/NAME.db.
//               An empty file (`touch data/NAME.db`) is a new, empty database.
//   --user      the one SQL login accepted (default sa; compared case-insensitively)
//   --password  its password (required)
// A login succeeds only when user and password match and the database file exists; otherwise it fails
// with SQL Server's error 18456 "Login failed for user '...'." or 4060 "Cannot open database ...".
// Windows authentication (Integrated Security=SSPI) is refused with error 18452.
using System.Net;
using System.Net.Sockets;
using System.Text;

static class Program
{
    public static string Data = "data", User = "sa", Password;

    static int Main(string[] a)
    {
        string addr = "127.0.0.1"; int port = 1433;
        for (int i = 0; i < a.Length; i += 2)
        {
            string v = i + 1 < a.Length ? a[i + 1] : null;
            switch (v == null ? "" : a[i])
            {
                case "--address": addr = v; break;
                case "--port": port = int.Parse(v); break;
                case "--data": Data = v; break;
                case "--user": User = v; break;
                case "--password": Password = v; break;
                default: Password = null; i = a.Length; break;
            }
        }
        if (Password == null)
        {
            Console.Error.WriteLine("usage: SqlServerStandIn [--address 127.0.0.1] [--port 1433] [--data DIR] [--user sa] --password SECRET");
            return 2;
        }
        var ip = addr == "localhost" ? IPAddress.Loopback : IPAddress.Parse(addr);
        var listener = new TcpListener(ip, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on {ip}:{port}, databases in {Path.GetFullPath(Data)}");
        for (int spid = 51; ; spid++)
        {
            var s = new Session(listener.AcceptTcpClient(), spid);
            new Thread(s.Run) { IsBackground = true }.Start();
        }
    }
}

// Builds a token stream (little-endian) for one response.
class Tds
{
    public readonly MemoryStream M = new();
    public readonly BinaryWriter W;
    long lastDone = -1;
    public Tds() { W = new BinaryWriter(M); }
    public void B(params byte[] b) => W.Write(b);
    public void Str(string t) => W.Write(Encoding.Unicode.GetBytes(t));
    public void BVar(string t) { t = t.Length > 255 ? t[..255] : t; W.Write((byte)t.Length); Str(t); }
    public void UsVar(string t) { W.Write((ushort)t.Length); Str(t); }
    public void Token(byte type, Action<Tds> body)
    {
        var b = new Tds(); body(b);
        W.Write(type); W.Write((ushort)b.M.Length); W.Write(b.M.ToArray());
    }
    public void Env(byte type, string nv, string ov) => Token(0xE3, b => { b.B(type); b.BVar(nv); b.BVar(ov); });
    public void Error(int num, byte cls, string msg) => Token(0xAA, b =>
    {
        b.W.Write(num); b.B(1, cls); b.UsVar(msg); b.BVar("STANDIN"); b.BVar(""); b.W.Write(1);
    });
    // status: 1 more, 2 error, 0x10 count valid, 0x20 attention acknowledged
    // curCmd: 0xC1 select (its count is not added to RecordsAffected), 0xC3 insert, 0xC4 delete, 0xC5 update
    public void Done(int status, long count, int curCmd = 0)
    {
        lastDone = M.Position;
        W.Write((byte)0xFD); W.Write((ushort)status); W.Write((ushort)curCmd); W.Write(count);
    }
    // Ends a batch's response: the last DONE loses its "more" bit.
    public void End()
    {
        if (lastDone >= 0 && lastDone == M.Length - 13) M.GetBuffer()[lastDone + 1] &= 0xFE;
        else Done(0, 0);
    }
}

class Session(TcpClient client, int spid)
{
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    readonly NetworkStream s = client.GetStream();
    int packetSize = 4096, newSize;
    byte packetId;
    Db db;

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, status, msg) = Read();
                var w = new Tds();
                if (db != null && (status & 0x18) != 0) { db.Reset(); w.Env(18, "", ""); }
                if (type == 0x12) w.B(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF,
                    11, 0, 0x0B, 0xB8, 0, 0, /* encryption not supported */ 2, 0, 0);
                else if (type == 0x10) { if (!Login(msg, w)) { Send(w); return; } }
                else if (type == 0x06) w.Done(0x20, 0);
                else if (type == 0x01 && db != null)
                {
                    int skip = BitConverter.ToInt32(msg, 0); // ALL_HEADERS
                    db.Batch(Encoding.Unicode.GetString(msg, skip, msg.Length - skip), w);
                }
                else if (db != null) { w.Error(50000, 16, "The SQL Server stand-in runs SQL batches only."); w.Done(2, 0); }
                else return;
                Send(w);
                if (newSize > 0) (packetSize, newSize) = (newSize, 0);
            }
        }
        catch (IOException) { } // includes the client closing the connection
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { db?.Dispose(); client.Close(); }
    }

    (int type, int status, byte[] msg) Read()
    {
        var m = new MemoryStream(); var h = new byte[8]; int type = -1, status = 0;
        while (true)
        {
            s.ReadExactly(h);
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            s.ReadExactly(b);
            if (type < 0) { type = h[0]; status = h[1]; }
            m.Write(b);
            if ((h[1] & 1) != 0) return (type, status, m.ToArray());
        }
    }

    void Send(Tds w)
    {
        var d = w.M.ToArray(); int off = 0;
        do
        {
            int n = Math.Min(packetSize - 8, d.Length - off);
            var p = new byte[n + 8];
            p[0] = 4; p[1] = (byte)(off + n == d.Length ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
            p[4] = (byte)(spid >> 8); p[5] = (byte)spid; p[6] = ++packetId;
            Array.Copy(d, off, p, 8, n);
            s.Write(p);
            off += n;
        } while (off < d.Length);
    }

    bool Login(byte[] m, Tds w)
    {
        string Field(int at) => Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2);
        var pw = new byte[BitConverter.ToUInt16(m, 46) * 2];
        for (int i = 0, o = BitConverter.ToUInt16(m, 44); i < pw.Length; i++)
        {
            int b = m[o + i] ^ 0xA5;
            pw[i] = (byte)(b << 4 | b >> 4);
        }
        string user = Field(40), pass = Encoding.Unicode.GetString(pw), name = Field(68);
        if (name == "") name = "master";
        string file = Directory.Exists(Program.Data) ?
            Directory.GetFiles(Program.Data, "*.db").FirstOrDefault(f => Path.GetFileName(f).Equals(name + ".db", StringComparison.OrdinalIgnoreCase)) : null;
        bool ok = false;
        if ((m[25] & 0x80) != 0 || BitConverter.ToUInt16(m, 80) > 0)
            w.Error(18452, 14, "Login failed. The login is from an untrusted domain and cannot be used with Windows authentication.");
        else if (!user.Equals(Program.User, StringComparison.OrdinalIgnoreCase) || pass != Program.Password)
            w.Error(18456, 14, $"Login failed for user '{user}'.");
        else if (file == null)
        {
            w.Error(4060, 11, $"Cannot open database \"{name}\" requested by the login. The login failed.");
            w.Error(18456, 14, $"Login failed for user '{user}'.");
        }
        else ok = true;
        if (!ok) { w.Done(2, 0); return false; }
        db = new Db(file, name);
        int size = BitConverter.ToInt32(m, 8);
        w.Token(0xAD, b => { b.B(1, 0x74, 0, 0, 4); b.BVar("Microsoft SQL Server"); b.B(11, 0, 0x0B, 0xB8); });
        w.Env(1, name, "master");
        w.Token(0xE3, b => { b.B(7, 5); b.B(Collation); b.B(0); });
        if (size >= 512 && size <= 32767) w.Env(4, (newSize = size).ToString(), packetSize.ToString());
        w.Done(0, 0);
        return true;
    }

    public static void Columns(Tds w, string[] names, char[] kinds)
    {
        w.B(0x81); w.W.Write((ushort)names.Length);
        for (int i = 0; i < names.Length; i++)
        {
            w.W.Write(0); w.W.Write((ushort)1); // user type; nullable
            if (kinds[i] == 'f') w.B(0x6D, 8);
            else if (kinds[i] is 'i' or 'l') w.B(0x26, (byte)(kinds[i] == 'i' ? 4 : 8));
            else { w.B(0xE7); w.W.Write((ushort)(kinds[i] == 'm' ? 0xFFFF : 8000)); w.B(Collation); }
            w.BVar(names[i]);
        }
    }
}
