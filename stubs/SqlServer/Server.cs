// Stands in for Microsoft SQL Server: a small server that speaks the TDS protocol (7.4, as Mono's
// System.Data.SqlClient sends it) on 127.0.0.1 and keeps each database in a SQLite file (Microsoft.Data.Sqlite).
// This file: the listener, the packets and tokens of TDS, login, SQL batches, RPC calls and attention.
// TSql.cs reads the T-SQL; Values.cs holds the types, conversions and the SQLite functions.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SqlServerStub
{
    public static class Program
    {
        public static string DataDir;

        // SqlServer.exe [port] [data folder] [browser]; also SQLSTUB_PORT / SQLSTUB_DATA; defaults 1433 and ./data.
        // "browser" also answers SQL Server Browser's instance queries (SSRP, UDP 127.0.0.1:1434) with this port,
        // for any instance name, so that a named instance such as (local)\TALNEVIO reaches this server.
        public static int Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : int.Parse(Environment.GetEnvironmentVariable("SQLSTUB_PORT") ?? "1433");
            DataDir = Path.GetFullPath(args.Length > 1 ? args[1] : Environment.GetEnvironmentVariable("SQLSTUB_DATA") ?? "data");
            Directory.CreateDirectory(DataDir);
            Engine.EnsureDatabase("master");
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + ((IPEndPoint)listener.LocalEndpoint).Port + ", data in " + DataDir);
            if (args.Length > 2 && args[2] == "browser") StartBrowser(((IPEndPoint)listener.LocalEndpoint).Port);
            while (true)
            {
                var client = listener.AcceptTcpClient();
                var t = new Thread(() => { try { new TdsSession(client).Run(); } catch (Exception e) { Console.Error.WriteLine(e.Message); } finally { client.Close(); } });
                t.IsBackground = true;
                t.Start();
            }
        }

        // SSRP: a CLNT_UCAST_INST (4, instance name) or CLNT_UCAST_EX (3) request is answered by SVR_RESP (5, length,
        // "ServerName;...;InstanceName;...;IsClustered;No;Version;...;tcp;port;;").
        static void StartBrowser(int port)
        {
            var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 1434));
            Console.WriteLine("SQL Server Browser stand-in on 127.0.0.1:1434");
            var t = new Thread(() =>
            {
                while (true)
                {
                    var from = new IPEndPoint(IPAddress.Any, 0);
                    byte[] q = udp.Receive(ref from);
                    if (q.Length == 0 || (q[0] != 3 && q[0] != 4)) continue;
                    string instance = q[0] == 4 ? Encoding.ASCII.GetString(q, 1, q.Length - 1).TrimEnd('\0') : "MSSQLSERVER";
                    // A CLNT_UCAST_EX (3) request is answered as one instance named MSSQLSERVER,
                    // and each reply carries a fixed version string. The real SQL Server Browser
                    // lists every installed instance for that request, each with its own version.
                    byte[] text = Encoding.ASCII.GetBytes("ServerName;" + Environment.MachineName + ";InstanceName;" + instance +
                        ";IsClustered;No;Version;12.0.2000.8;tcp;" + port + ";;");
                    var r = new byte[3 + text.Length];
                    r[0] = 5; r[1] = (byte)text.Length; r[2] = (byte)(text.Length >> 8);
                    Buffer.BlockCopy(text, 0, r, 3, text.Length);
                    udp.Send(r, r.Length, from);
                }
            });
            t.IsBackground = true;
            t.Start();
        }
    }

    /// <summary>Type of a TDS column or parameter as written in TYPE_INFO.</summary>
    public class TType
    {
        public byte Tds; public int Len; public byte Prec, Scale; public bool Plp, Fixed;
        public string Name; // the T-SQL type name (int, nvarchar, ...)
        public bool IsChar { get { return Tds == 0xA7 || Tds == 0xE7 || Tds == 0x23 || Tds == 0x63; } }
        public bool IsUnicode { get { return Tds == 0xE7 || Tds == 0x63; } }
        public bool IsLong { get { return Tds == 0x23 || Tds == 0x63 || Tds == 0x22; } }
    }

    public class Column
    {
        public string Name; public TType Type; public bool Nullable = true, Identity, Key, ReadOnly; public string Table;
    }

    /// <summary>Builds the token stream of one response and sends it as packets of type 4.</summary>
    public class TdsWriter
    {
        readonly MemoryStream ms = new MemoryStream();
        readonly BinaryWriter w;
        int lastDone = -1;
        /// <summary>
        /// Every character column, every character parameter and the login's collation change carry
        /// this one fixed collation, whereas SQL Server sends the collation of each column and of
        /// the database.
        /// </summary>
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
        public static readonly Encoding Ansi = GetAnsi();
        static Encoding GetAnsi() { try { return Encoding.GetEncoding(1252); } catch { return Encoding.GetEncoding(28591); } }
        public TdsWriter() { w = new BinaryWriter(ms); }

        public void B(byte b) { w.Write(b); }
        public void U16(int v) { w.Write((ushort)v); }
        public void I32(int v) { w.Write(v); }
        public void BVarChar(string s) { s = s ?? ""; w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s = s ?? ""; w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

        public void EnvChange(byte type, string newValue, string oldValue)
        {
            int len = 1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2;
            B(0xE3); U16(len); B(type); BVarChar(newValue); BVarChar(oldValue);
        }

        public void CollationChange() { B(0xE3); U16(1 + 1 + 5 + 1); B(7); B(5); w.Write(Collation); B(0); }

        public void LoginAck()
        {
            string prog = "Microsoft SQL Server";
            // The LOGINACK always reports the same fixed TDS version and server version, whatever
            // the client asked for; SQL Server answers with the lower of the client's TDS version
            // and its own, and with its real build number.
            B(0xAD); U16(1 + 4 + 1 + prog.Length * 2 + 4); B(1);
            w.Write(new byte[] { 0x74, 0, 0, 4 }); BVarChar(prog); w.Write(new byte[] { 11, 0, 0x0B, 0xB8 });
        }

        public void Message(bool error, int number, byte state, byte cls, string msg, string proc, int line)
        {
            msg = msg ?? ""; proc = proc ?? "";
            // Every INFO and ERROR token names this fixed server, where SQL Server puts its own
            // server name in that field.
            string server = "SQLSTUB";
            B(error ? (byte)0xAA : (byte)0xAB);
            U16(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + proc.Length * 2 + 4);
            I32(number); B(state); B(cls); UsVarChar(msg); BVarChar(server); BVarChar(proc); I32(line);
        }

        public void Done(byte token, int status, int curCmd, long count)
        {
            lastDone = (int)ms.Position;
            B(token); U16(status | 1); U16(curCmd); w.Write(count);
        }

        public void ReturnStatus(int v) { B(0x79); I32(v); }

        public void ReturnValue(int ordinal, string name, TType t, object value)
        {
            B(0xAC); U16(ordinal); BVarChar(name); B(1); I32(0); U16(0);
            TypeInfo(t, false); Value(t, value);
        }

        public void ColMetadata(IList<Column> cols)
        {
            B(0x81); U16(cols.Count);
            foreach (var c in cols)
            {
                // a column without NULLs goes as the fixed-length type, as SQL Server sends it
                if (!c.Nullable && FixedCode(c.Type) != 0) c.Type = new TType { Tds = c.Type.Tds, Len = c.Type.Len, Name = c.Type.Name, Fixed = true };
                I32(0);
                int flags = (c.Nullable ? 1 : 0) | (c.ReadOnly ? 0 : 0x08) | (c.Identity ? 0x10 : 0); // updatable: unknown (2), as the client reads it
                U16(flags);
                TypeInfo(c.Type, true);
                BVarChar(c.Name);
            }
        }

        // Browse-mode key information (asked for by CommandBehavior.KeyInfo through SET NO_BROWSETABLE ON).
        public void KeyInfo(IList<Column> cols)
        {
            var tables = new List<string>();
            foreach (var c in cols) if (c.Table != null && !tables.Contains(c.Table)) tables.Add(c.Table);
            int len = 0; foreach (var t in tables) len += 1 + 2 + t.Length * 2;
            B(0xA4); U16(len);
            foreach (var t in tables) { B(1); UsVarChar(t); }
            B(0xA5); U16(cols.Count * 3);
            for (int i = 0; i < cols.Count; i++)
            {
                var c = cols[i];
                B((byte)(i + 1)); B((byte)(c.Table == null ? 0 : tables.IndexOf(c.Table) + 1));
                B((byte)((c.Key ? 0x08 : 0) | (c.Table == null ? 0x04 : 0)));
            }
        }

        static byte FixedCode(TType t)
        {
            switch (t.Tds)
            {
                case 0x26: return t.Len == 1 ? (byte)0x30 : t.Len == 2 ? (byte)0x34 : t.Len == 4 ? (byte)0x38 : (byte)0x7F;
                case 0x68: return 0x32;
                case 0x6D: return t.Len == 8 ? (byte)0x3E : (byte)0;
                case 0x6E: return t.Len == 8 ? (byte)0x3C : (byte)0;
                case 0x6F: return t.Len == 8 ? (byte)0x3D : (byte)0;
            }
            return 0;
        }

        public void TypeInfo(TType t, bool column)
        {
            if (t.Fixed) { B(FixedCode(t)); return; }
            B(t.Tds);
            switch (t.Tds)
            {
                case 0x26: case 0x68: case 0x6F: case 0x6E: case 0x6D: case 0x24: B((byte)t.Len); break;
                case 0x6A: B(17); B(t.Prec); B(t.Scale); break;
                case 0xA7: case 0xE7: case 0xA5:
                    U16(t.Plp ? 0xFFFF : t.Len);
                    if (t.Tds != 0xA5) w.Write(Collation);
                    break;
                case 0x23: case 0x63: case 0x22:
                    I32(0x7FFFFFFF);
                    if (t.Tds != 0x22) w.Write(Collation);
                    if (column) B(0);
                    break;
                default: throw new InvalidOperationException("type " + t.Tds);
            }
        }

        public void Row(IList<Column> cols, object[] values)
        {
            B(0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i].Type, values[i]);
        }

        public void Value(TType t, object v)
        {
            if (t.Fixed)
            {
                var ms2 = new MemoryStream(); var w0 = new BinaryWriter(ms2);
                var n = new TType { Tds = t.Tds, Len = t.Len };
                long at = ms.Position; Value(n, v ?? 0L);
                // drop the length byte just written
                var buf = ms.GetBuffer(); int len = (int)(ms.Position - at - 1);
                Array.Copy(buf, at + 1, buf, at, len); ms.SetLength(ms.Length - 1); ms.Position = ms.Length;
                return;
            }
            if (v == null || v is DBNull)
            {
                if (t.Plp) w.Write(ulong.MaxValue);
                else if (t.Tds == 0xA7 || t.Tds == 0xE7 || t.Tds == 0xA5) U16(0xFFFF);
                else B(0);
                return;
            }
            switch (t.Tds)
            {
                case 0x26:
                    long l = Values.ToLong(v); B((byte)t.Len);
                    if (t.Len == 1) B((byte)l); else if (t.Len == 2) w.Write((short)l); else if (t.Len == 4) w.Write((int)l); else w.Write(l);
                    break;
                case 0x68: B(1); B(Values.ToBool(v) ? (byte)1 : (byte)0); break;
                case 0x6D: B(8); w.Write(Values.ToDouble(v)); break;
                case 0x6E:
                    long m = (long)decimal.Round(Values.ToDecimal(v) * 10000m); B(8); w.Write((int)(m >> 32)); w.Write((uint)m); break;
                case 0x6F:
                    DateTime d = Values.ToDate(v); var basis = new DateTime(1900, 1, 1);
                    int days = (int)Math.Floor((d - basis).TotalDays);
                    uint ticks = (uint)Math.Round((d - basis.AddDays(days)).TotalMilliseconds * 0.3);
                    B(8); w.Write(days); w.Write(ticks); break;
                case 0x6A:
                    decimal dv = decimal.Round(Values.ToDecimal(v), t.Scale), mag = Math.Abs(dv);
                    for (int s = 0; s < t.Scale; s++) mag *= 10m;
                    int[] bits = decimal.GetBits(decimal.Truncate(mag));
                    B(17); B(dv < 0 ? (byte)0 : (byte)1); w.Write(bits[0]); w.Write(bits[1]); w.Write(bits[2]); w.Write(0);
                    break;
                case 0x24: B(16); w.Write(Values.ToGuid(v).ToByteArray()); break;
                default:
                    byte[] data = t.IsChar ? (t.IsUnicode ? Encoding.Unicode : Ansi).GetBytes(Values.ToText(v)) : Values.ToBytes(v);
                    if (t.IsLong) { B(16); w.Write(new byte[16]); w.Write(new byte[8]); I32(data.Length); w.Write(data); }
                    else if (t.Plp) { w.Write((ulong)data.Length); if (data.Length > 0) { I32(data.Length); w.Write(data); } I32(0); }
                    else { if (data.Length > t.Len) Array.Resize(ref data, t.Len); U16(data.Length); w.Write(data); }
                    break;
            }
        }

        public bool Empty { get { return ms.Length == 0; } }

        /// <summary>Sends the tokens; the last DONE loses its "more" bit, a response without one gets one.</summary>
        public void Send(Stream s, int packetSize, byte finalToken)
        {
            if (lastDone < 0 || lastDone + 13 != ms.Length) Done(finalToken, 0, 0, 0);
            var buf = ms.GetBuffer();
            buf[lastDone + 1] &= 0xFE;
            if (Environment.GetEnvironmentVariable("SQLSTUB_DEBUG") == "2") Console.Error.WriteLine("OUT " + BitConverter.ToString(buf, 0, (int)ms.Length));
            int total = (int)ms.Length, off = 0, max = packetSize - 8; byte id = 1;
            var packets = new MemoryStream();
            do
            {
                int n = Math.Min(max, total - off);
                packets.Write(new byte[] { 4, (byte)(off + n == total ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, id++, 0 }, 0, 8);
                packets.Write(buf, off, n); off += n;
            } while (off < total);
            s.Write(packets.GetBuffer(), 0, (int)packets.Length);
            s.Flush();
            ms.SetLength(0); lastDone = -1;
        }
    }

    /// <summary>Reads TDS input values (RPC parameters).</summary>
    class TdsReader
    {
        readonly byte[] b; public int P;
        public TdsReader(byte[] data, int pos) { b = data; P = pos; }
        public bool More { get { return P < b.Length; } }
        public byte U8() { return b[P++]; }
        public int U16() { int v = b[P] | b[P + 1] << 8; P += 2; return v; }
        public int I32() { int v = BitConverter.ToInt32(b, P); P += 4; return v; }
        public long I64() { long v = BitConverter.ToInt64(b, P); P += 8; return v; }
        public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(b, P, r, 0, n); P += n; return r; }
        public string Chars(int n) { var s = Encoding.Unicode.GetString(b, P, n * 2); P += n * 2; return s; }

        public TType TypeInfo()
        {
            var t = new TType { Tds = U8() };
            byte raw = t.Tds;
            switch (raw)
            {
                case 0x30: case 0x34: case 0x38: case 0x7F: t.Tds = 0x26; t.Len = raw == 0x30 ? 1 : raw == 0x34 ? 2 : raw == 0x38 ? 4 : 8; t.Fixed = true; break;
                case 0x32: t.Tds = 0x68; t.Len = 1; t.Fixed = true; break;
                case 0x3A: case 0x3D: t.Tds = 0x6F; t.Len = raw == 0x3A ? 4 : 8; t.Fixed = true; break;
                case 0x3B: case 0x3E: t.Tds = 0x6D; t.Len = raw == 0x3B ? 4 : 8; t.Fixed = true; break;
                case 0x3C: case 0x7A: t.Tds = 0x6E; t.Len = raw == 0x7A ? 4 : 8; t.Fixed = true; break;
                case 0x1F: t.Len = 0; break;
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: t.Len = U8(); break;
                case 0x6A: case 0x6C: t.Len = U8(); t.Prec = U8(); t.Scale = U8(); break;
                case 0x28: break;
                case 0x29: case 0x2A: case 0x2B: t.Scale = U8(); break;
                case 0xA5: case 0xA7: case 0xAD: case 0xAF: case 0xE7: case 0xEF:
                    t.Len = U16(); t.Plp = t.Len == 0xFFFF;
                    if (t.Tds != 0xA5 && t.Tds != 0xAD) P += 5;
                    break;
                case 0x22: case 0x23: case 0x63:
                    t.Len = I32(); if (t.Tds != 0x22) P += 5; break;
                default: throw new SqlError(8009, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x" + t.Tds.ToString("X2") + " is not supported.");
            }
            return t;
        }

        /// <summary>Reads a value of the given type; returns the .NET value and leaves the type as the answer will be written.</summary>
        public object Value(TType t)
        {
            byte raw = t.Tds;
            switch (raw)
            {
                case 0x1F: return null;
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: case 0x6A: case 0x6C:
                {
                    int n = t.Fixed ? t.Len : U8(); t.Fixed = false;
                    if (n == 0) return null;
                    if (raw == 0x26) { long v = n == 1 ? U8() : n == 2 ? (short)U16() : n == 4 ? I32() : I64(); return v; }
                    if (raw == 0x68) return U8() != 0;
                    if (raw == 0x6D) { double d = n == 4 ? BitConverter.ToSingle(Bytes(4), 0) : BitConverter.ToDouble(Bytes(8), 0); t.Len = 8; return d; }
                    if (raw == 0x6E) { decimal m; if (n == 4) m = I32() / 10000m; else { long hi = I32(); long lo = (uint)I32(); m = ((hi << 32) | lo) / 10000m; } t.Len = 8; return m; }
                    if (raw == 0x6F)
                    {
                        var basis = new DateTime(1900, 1, 1); t.Len = 8;
                        if (n == 4) { int dd = U16(); int mi = U16(); return basis.AddDays(dd).AddMinutes(mi); }
                        int days = I32(); uint ticks = (uint)I32();
                        return basis.AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3));
                    }
                    if (raw == 0x24) return new Guid(Bytes(16));
                    int sign = U8(); var mag = Bytes(n - 1); Array.Resize(ref mag, 16);
                    decimal r = new decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), sign == 0, t.Scale);
                    t.Tds = 0x6A; return r;
                }
                case 0x28: case 0x2A: case 0x2B:
                {
                    int n = U8(); if (n == 0) return null;
                    int tlen = n - 3 - (raw == 0x2B ? 2 : 0);
                    long time = 0; for (int i = 0; i < tlen; i++) time |= (long)U8() << (8 * i);
                    int day = U8() | U8() << 8 | U8() << 16;
                    var d = new DateTime(1, 1, 1).AddDays(day);
                    if (tlen > 0) { for (int i = t.Scale; i < 7; i++) time *= 10; d = d.AddTicks(time); }
                    if (raw == 0x2B) U16();
                    t.Tds = 0x6F; t.Len = 8; return d;
                }
                case 0x29:
                {
                    int n = U8(); if (n == 0) return null;
                    long time = 0; for (int i = 0; i < n; i++) time |= (long)U8() << (8 * i);
                    for (int i = t.Scale; i < 7; i++) time *= 10;
                    t.Tds = 0x6F; t.Len = 8; return new DateTime(1900, 1, 1).AddTicks(time);
                }
                case 0x22: case 0x23: case 0x63:
                {
                    int n = I32(); byte[] data = n < 0 ? null : Bytes(n);
                    t.Tds = raw == 0x22 ? (byte)0xA5 : raw == 0x23 ? (byte)0xA7 : (byte)0xE7; t.Plp = true;
                    return data == null ? null : Decode(t, data);
                }
                default:
                {
                    byte[] data;
                    if (t.Plp)
                    {
                        long total = I64(); if (total == -1) data = null;
                        else { var buf = new MemoryStream(); int chunk; while ((chunk = I32()) != 0) buf.Write(Bytes(chunk), 0, chunk); data = buf.ToArray(); }
                    }
                    else { int n = U16(); data = n == 0xFFFF ? null : Bytes(n); }
                    if (raw == 0xAD) t.Tds = 0xA5; else if (raw == 0xAF) t.Tds = 0xA7; else if (raw == 0xEF) t.Tds = 0xE7;
                    return data == null ? null : Decode(t, data);
                }
            }
        }

        static object Decode(TType t, byte[] data)
        {
            if (t.Tds == 0xA5) return data;
            return (t.IsUnicode ? Encoding.Unicode : TdsWriter.Ansi).GetString(data);
        }
    }

    /// <summary>One client connection: pre-login, login, then requests until the client closes.</summary>
    class TdsSession
    {
        readonly TcpClient client; readonly NetworkStream stream;
        int packetSize = 4096;
        readonly Engine engine;
        readonly TdsWriter output = new TdsWriter();

        public TdsSession(TcpClient c) { client = c; c.NoDelay = true; stream = c.GetStream(); engine = new Engine(output) { Cancelled = Attention }; }

        bool attention;

        // An attention packet (the client's Cancel) that came in while a request runs: the request stops at its next statement.
        bool Attention()
        {
            if (!attention && client.Available >= 8)
            {
                byte type; byte[] data; bool reset;
                if (ReadMessage(out type, out data, out reset) && type == 0x06) attention = true;
            }
            return attention;
        }

        void Finish(byte final)
        {
            if (attention) { output.Done(0xFD, 0x20, 0, 0); attention = false; final = 0xFD; }
            output.Send(stream, packetSize, final);
        }

        bool ReadMessage(out byte type, out byte[] data, out bool reset)
        {
            var ms = new MemoryStream(); type = 0; reset = false; data = null;
            var h = new byte[8];
            while (true)
            {
                if (!ReadFull(h, 8)) return false;
                type = h[0]; if ((h[1] & 0x08) != 0) reset = true;
                int len = (h[2] << 8 | h[3]) - 8;
                var body = new byte[len];
                if (!ReadFull(body, len)) return false;
                ms.Write(body, 0, len);
                if ((h[1] & 1) != 0) break;
            }
            data = ms.ToArray();
            return true;
        }

        bool ReadFull(byte[] buf, int n)
        {
            int off = 0;
            while (off < n) { int r = stream.Read(buf, off, n - off); if (r <= 0) return false; off += r; }
            return true;
        }

        public void Run()
        {
            try { Loop(); }
            finally { engine.Close(); }
        }

        void Loop()
        {
            byte type; byte[] data; bool reset;
            while (ReadMessage(out type, out data, out reset))
            {
                if (reset) engine.Reset();
                switch (type)
                {
                    case 0x12: PreLogin(); break;
                    case 0x10: if (!Login(data)) return; break;
                    case 0x01: Batch(data); break;
                    case 0x03: Rpc(data); break;
                    case 0x0E: Transaction(data); break;
                    case 0x06: output.Done(0xFD, 0x20, 0, 0); output.Send(stream, packetSize, 0xFD); break;
                    default: return;
                }
            }
        }

        void PreLogin()
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off)
            var opts = new[] { new byte[] { 11, 0, 0x0B, 0xB8, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
            var ms = new MemoryStream();
            int off = opts.Length * 5 + 1;
            for (int i = 0; i < opts.Length; i++)
            {
                ms.WriteByte((byte)i); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte(0); ms.WriteByte((byte)opts[i].Length);
                off += opts[i].Length;
            }
            ms.WriteByte(0xFF);
            foreach (var o in opts) ms.Write(o, 0, o.Length);
            var body = ms.ToArray();
            var packet = new byte[body.Length + 8];
            new byte[] { 4, 1, (byte)((body.Length + 8) >> 8), (byte)(body.Length + 8), 0, 0, 1, 0 }.CopyTo(packet, 0); body.CopyTo(packet, 8);
            stream.Write(packet, 0, packet.Length); stream.Flush();
        }

        bool Login(byte[] d)
        {
            var r = new TdsReader(d, 8);
            int size = r.I32(); if (size >= 512 && size <= 32767) packetSize = size;
            Func<int, string> field = at => { int ib = d[at] | d[at + 1] << 8, cch = d[at + 2] | d[at + 3] << 8; return Encoding.Unicode.GetString(d, ib, cch * 2); };
            // The password field of LOGIN7 is never read, so no password reaches the engine. SQL
            // Server authenticates the user and password at this step.
            string db = field(68), app = field(48), host = field(36), user = field(40);
            try { engine.Login(string.IsNullOrEmpty(db) ? "master" : db, user, host, app); }
            catch (SqlError e)
            {
                output.Message(true, 4060, 1, 11, e.Message, "", 1);
                output.Message(true, 18456, 1, 14, "Login failed for user '" + user + "'.", "", 1);
                output.Done(0xFD, 2, 0, 0);
                output.Send(stream, packetSize, 0xFD);
                return false;
            }
            output.EnvChange(1, engine.Database, "master");
            output.Message(false, 5701, 2, 0, "Changed database context to '" + engine.Database + "'.", "", 1);
            output.CollationChange();
            output.EnvChange(2, "us_english", "");
            output.LoginAck();
            output.EnvChange(4, packetSize.ToString(), "4096");
            output.Done(0xFD, 0, 0, 0);
            output.Send(stream, packetSize, 0xFD);
            return true;
        }

        static int SkipHeaders(byte[] d) { return d.Length >= 4 ? BitConverter.ToInt32(d, 0) : 0; }

        void Batch(byte[] d)
        {
            int off = SkipHeaders(d);
            string sql = Encoding.Unicode.GetString(d, off, d.Length - off);
            engine.RunBatch(sql);
            Finish(0xFD);
        }

        void Rpc(byte[] d)
        {
            var r = new TdsReader(d, SkipHeaders(d));
            while (r.More)
            {
                string name; int len = r.U16();
                // Only IDs 10 to 13 and 15 get their procedure names here. The other IDs SQL
                // Server defines, such as the cursor procedures, reach the engine as "sp_proc"
                // followed by the number.
                if (len == 0xFFFF) { int id = r.U16(); name = id == 10 ? "sp_executesql" : id == 11 ? "sp_prepare" : id == 12 ? "sp_execute" : id == 13 ? "sp_prepexec" : id == 15 ? "sp_unprepare" : "sp_proc" + id; }
                else name = r.Chars(len);
                r.U16();
                var args = new List<RpcArg>();
                while (r.More && r.PeekBatchEnd() == false)
                {
                    var a = new RpcArg();
                    int nl = r.U8(); a.Name = r.Chars(nl); a.Output = (r.U8() & 1) != 0;
                    a.Type = r.TypeInfo(); a.Value = r.Value(a.Type);
                    args.Add(a);
                }
                engine.RunRpc(name, args);
                if (r.More) r.U8();
            }
            Finish(0xFE);
        }

        void Transaction(byte[] d)
        {
            var r = new TdsReader(d, SkipHeaders(d));
            int req = r.U16();
            engine.TransactionRequest(req);
            output.Send(stream, packetSize, 0xFD);
        }
    }

    public class RpcArg { public string Name; public bool Output; public TType Type; public object Value; }

    static class ReaderExt
    {
        public static bool PeekBatchEnd(this TdsReader r) { byte b = r.U8(); r.P--; return b == 0x80 || b == 0xFF; }
    }
}
