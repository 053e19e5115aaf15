// Stand-in for Microsoft SQL Server: the TDS 7.4 wire protocol as System.Data.SqlClient speaks it
// (pre-login without encryption, SQL login, SQL batches, RPC, transaction requests, attention).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace SqlServer
{
    sealed class TdsWriter
    {
        public readonly MemoryStream M = new MemoryStream();
        public void B(int v) => M.WriteByte((byte)v);
        public void U16(int v) { B(v); B(v >> 8); }
        public void I32(int v) { U16(v); U16(v >> 16); }
        public void I64(long v) { I32((int)v); I32((int)(v >> 32)); }
        public void Bytes(byte[] b) => M.Write(b, 0, b.Length);
        public void Uni(string s) => Bytes(Encoding.Unicode.GetBytes(s));
        public void BVar(string s) { B(s.Length); Uni(s); }
        public void USVar(string s) { U16(s.Length); Uni(s); }
        public static readonly byte[] Collation = { 0x0A, 0x0C, 0xD0, 0x00, 0x00 }; // Modern_Spanish_CI_AS

        public void EnvChange(int type, byte[] nv, byte[] ov)
        {
            B(0xE3); U16(3 + nv.Length + ov.Length); B(type);
            B(type == 7 || type >= 8 && type <= 10 ? nv.Length : nv.Length / 2); Bytes(nv);
            B(type == 7 || type >= 8 && type <= 10 ? ov.Length : ov.Length / 2); Bytes(ov);
        }
        public void EnvText(int type, string nv, string ov) => EnvChange(type, Encoding.Unicode.GetBytes(nv), Encoding.Unicode.GetBytes(ov));

        public void Done(int token, int status, int curCmd, long count) { B(token); U16(status); U16(curCmd); I64(count); }

        public void Message(bool error, int number, int cls, string msg, string proc = "")
        {
            var t = new TdsWriter();
            t.I32(number); t.B(1); t.B(cls); t.USVar(msg); t.BVar(Server.Name); t.BVar(proc); t.I32(1);
            B(error ? 0xAA : 0xAB); U16((int)t.M.Length); Bytes(t.M.ToArray());
        }

        public void ColMetadata(List<Col> cols)
        {
            B(0x81); U16(cols.Count);
            foreach (var c in cols)
            {
                I32(0); U16(0x0009); // user type, flags: nullable, updateable-unknown
                var t = c.T;
                switch (t.K)
                {
                    case K.Bit: B(0x68); B(1); break;
                    case K.TinyInt: B(0x26); B(1); break;
                    case K.SmallInt: B(0x26); B(2); break;
                    case K.Null: case K.Int: B(0x26); B(4); break;
                    case K.BigInt: B(0x26); B(8); break;
                    case K.Decimal: B(0x6C); B(17); B(Math.Max(1, Math.Min(38, t.Prec == 0 ? 38 : t.Prec))); B(t.Scale); break;
                    case K.Money: B(0x6E); B(8); break;
                    case K.Float: B(0x6D); B(8); break;
                    case K.DateTime: B(0x6F); B(8); break;
                    case K.Guid: B(0x24); B(16); break;
                    case K.Bin: B(0xA5); U16(0xFFFF); break;
                    default: B(t.Fixed ? 0xEF : 0xE7); U16(c.Plp ? 0xFFFF : Math.Max(2, Math.Min(8000, 2 * c.MaxChars))); Bytes(Collation); break;
                }
                BVar(c.Name);
            }
        }

        public void Value(object v, Col c)
        {
            switch (c.T.K)
            {
                case K.Bit: if (v == null) B(0); else { B(1); B((bool)v ? 1 : 0); } break;
                case K.TinyInt: case K.SmallInt: case K.Null: case K.Int: case K.BigInt:
                    {
                        int n = c.T.K == K.TinyInt ? 1 : c.T.K == K.SmallInt ? 2 : c.T.K == K.BigInt ? 8 : 4;
                        if (v == null) { B(0); break; }
                        long l = (long)v; B(n);
                        if (n == 1) B((int)l); else if (n == 2) U16((int)l); else if (n == 4) I32((int)l); else I64(l);
                        break;
                    }
                case K.Decimal:
                    {
                        if (v == null) { B(0); break; }
                        decimal d = (decimal)v;
                        decimal u = Math.Abs(decimal.Round(d * Pow10(c.T.Scale)));
                        int[] bits = decimal.GetBits(u);
                        B(17); B(d < 0 ? 0 : 1); I32(bits[0]); I32(bits[1]); I32(bits[2]); I32(0);
                        break;
                    }
                case K.Money:
                    {
                        if (v == null) { B(0); break; }
                        long l = (long)decimal.Round((decimal)v * 10000m);
                        B(8); I32((int)(l >> 32)); I32((int)l);
                        break;
                    }
                case K.Float: if (v == null) B(0); else { B(8); I64(BitConverter.DoubleToInt64Bits((double)v)); } break;
                case K.DateTime:
                    {
                        if (v == null) { B(0); break; }
                        var d = (DateTime)v; var day = d.Date;
                        B(8); I32((int)(day - new DateTime(1900, 1, 1)).TotalDays);
                        I32((int)Math.Round((d - day).TotalMilliseconds * 0.3));
                        break;
                    }
                case K.Guid: if (v == null) B(0); else { B(16); Bytes(((Guid)v).ToByteArray()); } break;
                case K.Bin: Plp(v == null ? null : (byte[])v); break;
                default:
                    {
                        byte[] b = v == null ? null : Encoding.Unicode.GetBytes((string)v);
                        if (c.Plp) Plp(b);
                        else if (b == null) U16(0xFFFF);
                        else { U16(b.Length); Bytes(b); }
                        break;
                    }
            }
        }

        void Plp(byte[] b)
        {
            if (b == null) { I64(-1); return; }
            I64(b.Length);
            if (b.Length > 0) { I32(b.Length); Bytes(b); }
            I32(0);
        }

        static decimal Pow10(int n) { decimal r = 1; while (n-- > 0) r *= 10; return r; }
    }

    sealed class TdsReader
    {
        readonly byte[] b; public int P;
        public TdsReader(byte[] data, int pos = 0) { b = data; P = pos; }
        public bool More => P < b.Length;
        public int B() => b[P++];
        public int U16() { int v = b[P] | b[P + 1] << 8; P += 2; return v; }
        public int I32() { int v = BitConverter.ToInt32(b, P); P += 4; return v; }
        public long I64() { long v = BitConverter.ToInt64(b, P); P += 8; return v; }
        public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(b, P, r, 0, n); P += n; return r; }
        public string Uni(int chars) { var s = Encoding.Unicode.GetString(b, P, chars * 2); P += chars * 2; return s; }
        public string BVar() => Uni(B());

        byte[] Plp()
        {
            long total = I64();
            if (total == -1) return null;
            var ms = new MemoryStream();
            for (int n; (n = I32()) != 0;) ms.Write(Bytes(n), 0, n);
            return ms.ToArray();
        }

        static readonly Encoding Ansi = GetAnsi();
        static Encoding GetAnsi() { try { return Encoding.GetEncoding(1252); } catch { return Encoding.GetEncoding(28591); } }

        // TYPE_INFO and value of one RPC parameter: its SQL type and its value as the stand-in stores it.
        public (ST, object) TypedValue()
        {
            int t = B();
            switch (t)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                    {
                        int max = B(), n = B();
                        ST st = t == 0x26 ? (max == 8 ? ST.BigInt : max == 1 ? new ST(K.TinyInt) : max == 2 ? new ST(K.SmallInt) : ST.Int)
                            : t == 0x68 ? ST.Bit : t == 0x6D ? ST.Float : t == 0x6E ? new ST(K.Money) : t == 0x6F ? ST.Date : new ST(K.Guid);
                        if (n == 0) return (st, null);
                        switch (t)
                        {
                            case 0x26: return (st, n == 1 ? B() : n == 2 ? (short)U16() : n == 4 ? I32() : I64());
                            case 0x68: return (st, (long)B());
                            case 0x6D: return (st, n == 4 ? (double)BitConverter.ToSingle(Bytes(4), 0) : BitConverter.Int64BitsToDouble(I64()));
                            case 0x6E: return (st, n == 4 ? I32() / 10000.0 : (double)(((long)I32() << 32 | (uint)I32()) / 10000m));
                            case 0x6F:
                                {
                                    var day = new DateTime(1900, 1, 1);
                                    if (n == 4) { int d = U16(), m = U16(); return (st, Conv.To(day.AddDays(d).AddMinutes(m), st)); }
                                    int days = I32(); uint ticks = (uint)I32();
                                    return (st, Conv.To(day.AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3)), st));
                                }
                            default: return (st, new Guid(Bytes(16)).ToString().ToUpperInvariant());
                        }
                    }
                case 0x6A: case 0x6C:
                    {
                        B(); int prec = B(), scale = B(), n = B();
                        var st = new ST(K.Decimal, 0, prec, scale);
                        if (n == 0) return (st, null);
                        int sign = B(); var mag = Bytes(n - 1); var m16 = new byte[16]; Array.Copy(mag, m16, Math.Min(16, mag.Length));
                        decimal d = new decimal(BitConverter.ToInt32(m16, 0), BitConverter.ToInt32(m16, 4), BitConverter.ToInt32(m16, 8), sign == 0, (byte)scale);
                        return (st, Conv.To(d, st));
                    }
                case 0x28: { int n = B(); if (n == 0) return (ST.Date, null); var bb = Bytes(3); return (ST.Date, Conv.To(new DateTime(1, 1, 1).AddDays(bb[0] | bb[1] << 8 | bb[2] << 16), ST.Date)); }
                case 0x2A: case 0x29: case 0x2B:
                    {
                        int scale = B(), n = B();
                        if (n == 0) return (ST.Date, null);
                        var bb = Bytes(n); int tl = t == 0x2A ? n - 3 : t == 0x29 ? n : n - 5;
                        long ticks = 0; for (int i = tl - 1; i >= 0; i--) ticks = ticks << 8 | bb[i];
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        var day = t == 0x29 ? new DateTime(1900, 1, 1) : new DateTime(1, 1, 1).AddDays(bb[tl] | bb[tl + 1] << 8 | bb[tl + 2] << 16);
                        return (ST.Date, Conv.To(day.AddTicks(ticks), ST.Date));
                    }
                case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                    {
                        int max = U16(); bool text = t != 0xA5 && t != 0xAD, uni = t == 0xE7 || t == 0xEF;
                        if (text) Bytes(5);
                        byte[] v;
                        if (max == 0xFFFF) v = Plp();
                        else { int n = U16(); v = n == 0xFFFF ? null : Bytes(n); }
                        if (!text) return (ST.Bin, v);
                        var st = new ST(K.Str, max == 0xFFFF ? -1 : uni ? max / 2 : max);
                        return (st, v == null ? null : uni ? Encoding.Unicode.GetString(v) : Ansi.GetString(v));
                    }
                case 0x22: case 0x23: case 0x63:
                    {
                        I32(); if (t != 0x22) Bytes(5);
                        int n = I32(); byte[] v = n == -1 ? null : Bytes(n);
                        if (t == 0x22) return (ST.Bin, v);
                        return (new ST(K.Str, -1), v == null ? null : t == 0x63 ? Encoding.Unicode.GetString(v) : Ansi.GetString(v));
                    }
                default: throw new SqlError(8009, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{t:X2} is not supported by this server.");
            }
        }
    }

    sealed class Col
    {
        public string Name; public ST T; public int MaxChars = 1; public bool Plp;
        public Col(string name, ST t) { Name = name; T = t; }
    }

    sealed class Result
    {
        public List<Col> Cols; public List<object[]> Rows; public long Count; public bool HasCount = true;
    }

    sealed class TdsSession
    {
        readonly TcpClient client; readonly NetworkStream s; readonly Server srv; readonly int spid;
        int packetSize = 4096; Engine eng;

        public TdsSession(Server server, TcpClient c, int id) { srv = server; client = c; s = c.GetStream(); spid = id; }

        public void Run()
        {
            try
            {
                while (true)
                {
                    var (type, status, data) = Read();
                    if (data == null) break;
                    var w = new TdsWriter();
                    if (type != 0x12 && type != 0x10 && eng == null) break;
                    if ((status & 0x08) != 0 || (status & 0x10) != 0) eng.Reset((status & 0x10) == 0);
                    switch (type)
                    {
                        case 0x12: PreLogin(w); break;
                        case 0x10: if (!Login(data, w)) { Send(w); return; } break;
                        case 0x01: Batch(data, w); break;
                        case 0x03: Rpc(data, w); break;
                        case 0x0E: TransMgr(data, w); break;
                        case 0x06: w.Done(0xFD, 0x20, 0, 0); break;
                        default: return;
                    }
                    Send(w);
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            catch (Exception e) { Console.Error.WriteLine("session " + spid + ": " + e); }
            finally { eng?.Dispose(); client.Close(); }
        }

        (int, int, byte[]) Read()
        {
            var ms = new MemoryStream(); int type = 0, status = -1;
            while (true)
            {
                var h = ReadExact(8);
                if (h == null) return (0, 0, null);
                type = h[0]; if (status < 0) status = h[1];
                var body = ReadExact((h[2] << 8 | h[3]) - 8);
                if (body == null) return (0, 0, null);
                ms.Write(body, 0, body.Length);
                if ((h[1] & 1) != 0) return (type, status, ms.ToArray());
            }
        }

        byte[] ReadExact(int n)
        {
            var b = new byte[n];
            for (int o = 0; o < n;) { int r = s.Read(b, o, n - o); if (r <= 0) return null; o += r; }
            return b;
        }

        void Send(TdsWriter w)
        {
            var data = w.M.ToArray(); int max = packetSize - 8, id = 1;
            for (int o = 0; o == 0 || o < data.Length; o += max)
            {
                int n = Math.Min(max, data.Length - o); bool last = o + n >= data.Length;
                var h = new byte[] { 4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), (byte)(spid >> 8), (byte)spid, (byte)id++, 0 };
                s.Write(h, 0, 8); s.Write(data, o, n);
                if (last) break;
            }
            s.Flush();
        }

        void PreLogin(TdsWriter w)
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off)
            var opts = new (int type, byte[] data)[] { (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[4]), (4, new byte[] { 0 }) };
            int off = opts.Length * 5 + 1;
            foreach (var o in opts) { w.B(o.type); w.B(off >> 8); w.B(off); w.B(o.data.Length >> 8); w.B(o.data.Length); off += o.data.Length; }
            w.B(0xFF);
            foreach (var o in opts) w.Bytes(o.data);
        }

        bool Login(byte[] d, TdsWriter w)
        {
            var r = new TdsReader(d);
            packetSize = BitConverter.ToInt32(d, 8);
            if (packetSize < 512 || packetSize > 32767) packetSize = 4096;
            string Str(int at) { r.P = BitConverter.ToUInt16(d, at); return r.Uni(BitConverter.ToUInt16(d, at + 2)); }
            string user = Str(40), db = Str(68);
            r.P = BitConverter.ToUInt16(d, 44);
            var pw = r.Bytes(2 * BitConverter.ToUInt16(d, 46));
            for (int i = 0; i < pw.Length; i++) { int x = pw[i] ^ 0xA5; pw[i] = (byte)((x << 4 | x >> 4) & 0xFF); }
            string password = Encoding.Unicode.GetString(pw);
            if (!string.Equals(user, srv.User, StringComparison.OrdinalIgnoreCase) || password != srv.Password)
            {
                w.Message(true, 18456, 14, $"Login failed for user '{user}'.");
                w.Done(0xFD, 0x02, 0, 0);
                return false;
            }
            if (db.Length == 0) db = srv.Database;
            try { eng = new Engine(srv, db, spid); }
            catch (SqlError e) { w.Message(true, e.Number, e.Class, e.Message); w.Done(0xFD, 0x02, 0, 0); return false; }
            w.EnvText(1, db, "master");
            w.Message(false, 5701, 0, $"Changed database context to '{db}'.");
            w.EnvChange(7, TdsWriter.Collation, new byte[0]);
            w.EnvText(2, "Español", "us_english");
            w.Message(false, 5703, 0, "Changed language setting to Español.");
            w.EnvText(4, packetSize.ToString(), packetSize.ToString());
            var ack = new TdsWriter();
            ack.B(1); ack.Bytes(new byte[] { 0x74, 0, 0, 4 }); ack.BVar("Microsoft SQL Server"); ack.Bytes(new byte[] { 15, 0, 0x07, 0xD0 });
            w.B(0xAD); w.U16((int)ack.M.Length); w.Bytes(ack.M.ToArray());
            w.Done(0xFD, 0, 0, 0);
            return true;
        }

        static int SkipHeaders(byte[] d) => d.Length >= 4 && BitConverter.ToInt32(d, 0) <= d.Length && BitConverter.ToInt32(d, 0) >= 4 ? BitConverter.ToInt32(d, 0) : 0;

        void Batch(byte[] d, TdsWriter w)
        {
            int o = SkipHeaders(d);
            string sql = Encoding.Unicode.GetString(d, o, d.Length - o);
            Run(w, false, () => eng.Execute(sql, null));
        }

        void Rpc(byte[] d, TdsWriter w)
        {
            var r = new TdsReader(d, SkipHeaders(d));
            int n = r.U16();
            string proc = n == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "?") : r.Uni(n);
            r.U16();
            var pars = new List<(string name, ST type, object value)>();
            while (r.More)
            {
                string name = r.BVar(); r.B();
                var (t, v) = r.TypedValue();
                pars.Add((name, t, v));
                if (r.More && (d[r.P] == 0x80 || d[r.P] == 0xFF)) break;
            }
            Run(w, true, () =>
            {
                int i = proc.LastIndexOf('.');
                string bare = (i >= 0 ? proc.Substring(i + 1) : proc).Trim('[', ']');
                if (bare.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    if (pars.Count == 0) throw new SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.");
                    return eng.Execute((string)pars[0].value, pars.GetRange(pars.Count > 1 ? 2 : 1, Math.Max(0, pars.Count - 2)));
                }
                return eng.CallProcedure(bare, pars);
            });
        }

        // Runs one request, writes its results; an error ends it the way SQL Server ends a batch.
        void Run(TdsWriter w, bool rpc, Func<int> body)
        {
            int status = 0; SqlError err = null;
            eng.Results.Clear();
            try { status = body(); }
            catch (SqlError e) { err = e; }
            catch (Microsoft.Data.Sqlite.SqliteException e) { err = eng.Map(e); }
            catch (Exception e) when (!(e is IOException)) { err = new SqlError(40000, e.Message); Console.Error.WriteLine(e); }
            int doneIn = rpc ? 0xFF : 0xFD;
            foreach (var res in eng.Results) WriteResult(w, res, doneIn);
            foreach (var env in eng.Env) w.EnvChange(env.Item1, env.Item2, env.Item3);
            eng.Env.Clear();
            if (err != null)
            {
                w.Message(true, err.Number, err.Class, err.Message);
                if (rpc) { w.Done(0xFF, 0x02 | 0x01, 0xC1, 0); w.Done(0xFE, 0x02, 0, 0); }
                else w.Done(0xFD, 0x02, 0, 0);
                return;
            }
            if (rpc) { w.B(0x79); w.I32(status); w.Done(0xFE, 0, 0xE0, 0); }
            else w.Done(0xFD, 0, 0, 0);
        }

        void WriteResult(TdsWriter w, Result res, int doneToken)
        {
            if (res.Cols != null)
            {
                foreach (var c in res.Cols)
                    if (c.T.K == K.Str)
                        foreach (var row in res.Rows) { int i = res.Cols.IndexOf(c); if (row[i] is string sv) { c.MaxChars = Math.Max(c.MaxChars, sv.Length); } }
                foreach (var c in res.Cols)
                {
                    if (c.T.K == K.Str && c.T.Len > 0 && c.T.Len <= 4000) c.MaxChars = Math.Max(c.MaxChars, c.T.Len);
                    c.Plp = c.T.K == K.Str && (c.MaxChars > 4000 || c.T.Len < 0 && c.MaxChars > 4000);
                    if (c.Plp && c.T.Fixed) c.T = new ST(K.Str, -1);
                }
                w.ColMetadata(res.Cols);
                foreach (var row in res.Rows) { w.B(0xD1); for (int i = 0; i < row.Length; i++) w.Value(row[i], res.Cols[i]); }
            }
            w.Done(doneToken, 0x01 | (res.HasCount ? 0x10 : 0), res.Cols != null ? 0xC1 : 0xC3, res.Count);
        }

        void TransMgr(byte[] d, TdsWriter w)
        {
            var r = new TdsReader(d, SkipHeaders(d));
            int req = r.U16();
            Run(w, false, () =>
            {
                if (req == 5) { int iso = r.B(); string name = r.More ? r.Uni(r.B() / 2) : ""; /* the client sends its length in bytes */ eng.Begin(name); }
                else if (req == 7) eng.Commit();
                else if (req == 8) eng.Rollback();
                else if (req == 9) { }
                else throw new SqlError(40000, "Transaction request " + req + " is not supported by this server.");
                return 0;
            });
        }
    }
}
