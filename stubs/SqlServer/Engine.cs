// Stand-in for Microsoft SQL Server: runs T-SQL batches and procedures for one connection.
// Statements, variables, IF/WHILE, cursors and table variables run here; each query or data change
// is translated to SQLite and run on the session's own connection to the database file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServer
{
    sealed class TableInfo
    {
        public string Name; public List<Col> Cols = new List<Col>(); public string Key;
    }

    sealed class Catalog
    {
        public readonly string Name, File;
        public readonly Dictionary<string, TableInfo> Tables = new Dictionary<string, TableInfo>(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, string> Procs = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        public Catalog(string name, string file) { Name = name; File = file; }
    }

    sealed class Var { public ST T; public object V; }

    sealed class Engine : IDisposable
    {
        enum Flow { Normal, Break, Continue, Return }

        public readonly List<Result> Results = new List<Result>();
        public readonly List<Tuple<int, byte[], byte[]>> Env = new List<Tuple<int, byte[], byte[]>>();
        readonly Catalog cat; readonly SqliteConnection db; readonly int spid;
        Dictionary<string, Var> vars = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, (SelectStatement sel, List<object[]> rows, int pos)> cursors = new Dictionary<string, (SelectStatement, List<object[]>, int)>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, TableInfo> tableVars = new Dictionary<string, TableInfo>(StringComparer.OrdinalIgnoreCase);
        int tranCount, fetchStatus = -1; object retVal; long tranId, rowCount; bool noCount;
        readonly Automation automation = new Automation();
        public string Database => cat.Name;

        public Engine(Server srv, string database, int id)
        {
            spid = id;
            cat = srv.Open(database);
            db = new SqliteConnection("Data Source=" + cat.File);
            db.Open();
            Functions.Register(db, this);
            Exec("PRAGMA busy_timeout = 30000; PRAGMA journal_mode = WAL;");
        }

        public void Dispose() { try { if (tranCount > 0) Exec("ROLLBACK"); } catch { } db.Dispose(); }

        public void Reset(bool rollback)
        {
            if (rollback && tranCount > 0) { Exec("ROLLBACK"); tranCount = 0; }
            noCount = false; cursors.Clear(); vars.Clear();
        }

        int Exec(string sql) { using (var c = db.CreateCommand()) { c.CommandText = sql; return c.ExecuteNonQuery(); } }

        // ---- entry points ----

        public int Execute(string sql, List<(string name, ST type, object value)> pars)
        {
            var frame = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            foreach (var p in pars ?? new List<(string, ST, object)>()) frame[p.name] = new Var { T = p.type, V = Conv.To(p.value, p.type) };
            var saved = vars; vars = frame; retVal = 0L;
            try
            {
                foreach (var batch in Parse(sql).Batches)
                    foreach (var st in batch.Statements)
                        if (Run(st) == Flow.Return) return Status();
                return 0;
            }
            finally { vars = saved; }
        }

        public static TSqlScript Parse(string sql)
        {
            var script = (TSqlScript)new TSql160Parser(true).Parse(new StringReader(sql), out var errors);
            if (errors.Count > 0) throw new SqlError(102, errors[0].Message, 15);
            return script;
        }

        // outs, where given, takes the procedure's parameters as they end, by the position of the argument.
        public int CallProcedure(string name, List<(string name, ST type, object value)> args, object[] outs = null)
        {
            string text;
            lock (cat) cat.Procs.TryGetValue(name, out text);
            if (text == null) throw new SqlError(2812, $"Could not find stored procedure '{name}'.");
            var proc = Parse(text).Batches.SelectMany(b => b.Statements).OfType<ProcedureStatementBody>().First();
            var frame = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < proc.Parameters.Count; i++)
            {
                var p = proc.Parameters[i]; var t = Translator.TypeOf(p.DataType);
                var arg = args.FirstOrDefault(a => string.Equals(a.name, p.VariableName.Value, StringComparison.OrdinalIgnoreCase));
                if (arg.name == null && i < args.Count && string.IsNullOrEmpty(args[i].name)) arg = args[i];
                object v;
                if (arg.type != null || arg.name != null) v = arg.value;
                else if (p.Value != null) v = Eval(p.Value).v;
                else throw new SqlError(201, $"Procedure or function '{name}' expects parameter '{p.VariableName.Value}', which was not supplied.");
                frame[p.VariableName.Value] = new Var { T = t, V = Conv.To(v, t) };
            }
            var saved = vars; vars = frame; retVal = 0L;
            try { foreach (var st in proc.StatementList.Statements) if (Run(st) == Flow.Return) break; }
            finally { vars = saved; }
            for (int i = 0; outs != null && i < args.Count; i++)
                if (frame.TryGetValue(args[i].name ?? (i < proc.Parameters.Count ? proc.Parameters[i].VariableName.Value : ""), out var o)) outs[i] = o.V;
            return Status();
        }

        int Status() => (int)(long)Conv.To(retVal ?? 0L, ST.Int);

        // A scalar function of the database (CREATE FUNCTION ... RETURNS type), called from a query.
        public FunctionStatementBody Function(string name)
        {
            string text;
            lock (cat) cat.Procs.TryGetValue(name, out text);
            return text == null ? null : Parse(text).Batches.SelectMany(b => b.Statements).OfType<FunctionStatementBody>().FirstOrDefault(f => f.ReturnType is ScalarFunctionReturnType);
        }

        public object CallFunction(string name, object[] args)
        {
            var fn = Function(name) ?? throw new SqlError(4121, $"Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo.{name}\", or the name is ambiguous.");
            var frame = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < fn.Parameters.Count; i++)
            {
                var t = Translator.TypeOf(fn.Parameters[i].DataType);
                frame[fn.Parameters[i].VariableName.Value] = new Var { T = t, V = Conv.To(i < args.Length ? args[i] : null, t) };
            }
            var saved = vars; var savedRet = retVal; int results = Results.Count; vars = frame; retVal = null;
            try
            {
                foreach (var st in fn.StatementList.Statements) if (Run(st) == Flow.Return) break;
                return Conv.To(retVal, Translator.TypeOf(((ScalarFunctionReturnType)fn.ReturnType).DataType));
            }
            finally { vars = saved; retVal = savedRet; Results.RemoveRange(results, Results.Count - results); }
        }

        // ---- statements ----

        Flow Run(TSqlStatement s)
        {
            switch (s)
            {
                case BeginEndBlockStatement b:
                    foreach (var x in b.StatementList.Statements) { var f = Run(x); if (f != Flow.Normal) return f; }
                    return Flow.Normal;
                case IfStatement i:
                    if (Test(i.Predicate)) return Run(i.ThenStatement);
                    return i.ElseStatement != null ? Run(i.ElseStatement) : Flow.Normal;
                case WhileStatement w:
                    while (Test(w.Predicate))
                    {
                        var f = Run(w.Statement);
                        if (f == Flow.Break) break;
                        if (f == Flow.Return) return f;
                    }
                    return Flow.Normal;
                case BreakStatement _: return Flow.Break;
                case ContinueStatement _: return Flow.Continue;
                case ReturnStatement r: retVal = r.Expression == null ? 0L : Eval(r.Expression).v; return Flow.Return;
                case DeclareVariableStatement d:
                    foreach (var e in d.Declarations)
                    {
                        var t = Translator.TypeOf(e.DataType);
                        vars[e.VariableName.Value] = new Var { T = t };
                        if (e.Value != null) Assign(e.VariableName.Value, e.Value, AssignmentKind.Equals);
                    }
                    return Flow.Normal;
                case SetVariableStatement sv:
                    if (sv.CursorDefinition != null) throw Unsupported(s);
                    Assign(sv.Variable.Name, sv.Expression, sv.AssignmentKind);
                    return Flow.Normal;
                case SelectStatement sel: Select(sel); return Flow.Normal;
                case InsertStatement ins: Done(Insert(ins)); return Flow.Normal;
                case UpdateStatement up: Done(Update(up)); return Flow.Normal;
                case DeleteStatement del: Done(Delete(del)); return Flow.Normal;
                case ExecuteStatement ex: ExecProc(ex); return Flow.Normal;
                case PredicateSetStatement p:
                    if ((p.Options & SetOptions.NoCount) != 0) noCount = p.IsOn;
                    return Flow.Normal;
                case SetOnOffStatement _: case SetCommandStatement _: case SetTransactionIsolationLevelStatement _: case SetRowCountStatement _:
                case PrintStatement _: case UseStatement _:
                    return Flow.Normal;
                case BeginTransactionStatement _: Begin(""); return Flow.Normal;
                case CommitTransactionStatement _: Commit(); return Flow.Normal;
                case RollbackTransactionStatement _: Rollback(); return Flow.Normal;
                case DeclareCursorStatement dc: cursors[dc.Name.Value] = (dc.CursorDefinition.Select, null, 0); return Flow.Normal;
                case OpenCursorStatement oc:
                    {
                        var c = Cursor(oc.Cursor);
                        var tr = new Translator(this);
                        var (sql, _) = tr.Query(c.sel.QueryExpression, null);
                        cursors[oc.Cursor.Name.Value] = (c.sel, Fetch(tr.With(c.sel.WithCtesAndXmlNamespaces, null) + sql, tr), 0);
                        return Flow.Normal;
                    }
                case FetchCursorStatement fc:
                    {
                        var c = Cursor(fc.Cursor);
                        if (c.rows == null) throw new SqlError(16917, "Cursor is not open.");
                        if (c.pos >= c.rows.Count) { fetchStatus = -1; return Flow.Normal; }
                        var row = c.rows[c.pos];
                        cursors[fc.Cursor.Name.Value] = (c.sel, c.rows, c.pos + 1);
                        for (int i = 0; i < fc.IntoVariables.Count; i++) { var v = Var(fc.IntoVariables[i].Name); v.V = Conv.To(row[i], v.T); }
                        fetchStatus = 0;
                        return Flow.Normal;
                    }
                case CloseCursorStatement cc: { var c = Cursor(cc.Cursor); cursors[cc.Cursor.Name.Value] = (c.sel, null, 0); return Flow.Normal; }
                case DeallocateCursorStatement dc: cursors.Remove(dc.Cursor.Name.Value); return Flow.Normal;
                case DeclareTableVariableStatement dt:
                    {
                        var name = dt.Body.VariableName.Value;
                        var ti = new TableInfo { Name = "tv_" + name.TrimStart('@') };
                        Exec("DROP TABLE IF EXISTS temp.\"" + ti.Name + "\"; CREATE TEMP TABLE \"" + ti.Name + "\" (" + Columns(dt.Body.Definition, ti) + ")");
                        tableVars[name] = ti;
                        return Flow.Normal;
                    }
                case CreateTableStatement ct: CreateTable(ct); return Flow.Normal;
                case AlterTableAddTableElementStatement at:
                    {
                        var name = at.SchemaObjectName.BaseIdentifier.Value;
                        var have = Table(name) ?? throw new SqlError(4902, $"Cannot find the object \"{name}\" because it does not exist or you do not have permissions.");
                        var add = new TableInfo { Name = name };
                        Columns(at.Definition, add);
                        foreach (var c in add.Cols.Where(c => !have.Cols.Any(h => h.Name.Equals(c.Name, StringComparison.OrdinalIgnoreCase))))
                        {
                            Exec("ALTER TABLE " + Q(name) + " ADD COLUMN " + Q(c.Name) + " " + Affinity(c.T));
                            lock (cat) have.Cols.Add(c);
                        }
                        return Flow.Normal;
                    }
                case CreateViewStatement cv: CreateView(cv.SchemaObjectName.BaseIdentifier.Value, cv.SelectStatement, cv.Columns); return Flow.Normal;
                case DropViewStatement dv:
                    foreach (var o in dv.Objects)
                    {
                        var n = o.BaseIdentifier.Value;
                        bool exists;
                        using (var c = db.CreateCommand()) { c.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'view' AND name = @n COLLATE NOCASE"; c.Parameters.AddWithValue("@n", n); exists = (long)c.ExecuteScalar() > 0; }
                        if (!exists && !dv.IsIfExists) throw new SqlError(3701, $"Cannot drop the view '{n}', because it does not exist or you do not have permission.");
                        Exec("DROP VIEW IF EXISTS \"" + n + "\"");
                        lock (cat) cat.Tables.Remove(n);
                    }
                    return Flow.Normal;
                case ProcedureStatementBody _: case FunctionStatementBody _:
                    {
                        var name = s is ProcedureStatementBody pb ? pb.ProcedureReference.Name.BaseIdentifier.Value : ((FunctionStatementBody)s).Name.BaseIdentifier.Value;
                        string text = string.Concat(s.ScriptTokenStream.Skip(s.FirstTokenIndex).Take(s.LastTokenIndex - s.FirstTokenIndex + 1).Select(t => t.Text));
                        lock (cat)
                        {
                            if (s is CreateProcedureStatement && cat.Procs.ContainsKey(name) && cat.Procs[name] != text)
                                throw new SqlError(2714, $"There is already an object named '{name}' in the database.");
                            cat.Procs[name] = text;
                        }
                        using (var c = db.CreateCommand())
                        {
                            c.CommandText = "CREATE TABLE IF NOT EXISTS _procs (name TEXT PRIMARY KEY COLLATE NOCASE, text TEXT); INSERT OR REPLACE INTO _procs VALUES (@n, @t)";
                            c.Parameters.AddWithValue("@n", name); c.Parameters.AddWithValue("@t", text);
                            c.ExecuteNonQuery();
                        }
                        return Flow.Normal;
                    }
            }
            throw Unsupported(s);
        }

        static SqlError Unsupported(TSqlFragment f) => new SqlError(40000, $"The stand-in server does not support this T-SQL ({f.GetType().Name.Replace("Statement", "")}, line {f.StartLine}).");

        (SelectStatement sel, List<object[]> rows, int pos) Cursor(CursorId id)
        {
            if (!cursors.TryGetValue(id.Name.Value, out var c)) throw new SqlError(16916, $"A cursor with the name '{id.Name.Value}' does not exist.");
            return c;
        }

        void Done(long n) { rowCount = n; Results.Add(new Result { Count = n, HasCount = !noCount }); }

        // ---- variables ----

        public static string ParamName(string name) => "@v_" + new string(name.TrimStart('@').ToUpperInvariant().Select(ch => char.IsLetterOrDigit(ch) ? ch : '_').ToArray()) + "_" + name.Length;

        Var Var(string name)
        {
            if (!vars.TryGetValue(name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
            return v;
        }
        public ST VarType(string name) => Var(name).T;

        public string Global(string name, Translator tr)
        {
            switch (name.ToUpperInvariant())
            {
                case "@@FETCH_STATUS": return fetchStatus.ToString();
                case "@@ROWCOUNT": return rowCount.ToString();
                case "@@TRANCOUNT": return tranCount.ToString();
                case "@@SPID": return spid.ToString();
                case "@@ERROR": return "0";
                case "@@VERSION": return "'Microsoft SQL Server (stand-in)'";
                default: return "NULL";
            }
        }

        void Assign(string name, ScalarExpression e, AssignmentKind kind)
        {
            var v = Var(name);
            var tr = new Translator(this);
            var x = tr.E(e, null);
            if (kind != AssignmentKind.Equals) x = tr.Arith(kind, (ParamName(name), v.T), x);
            tr.Vars.Add(name);
            v.V = Conv.To(Fetch("SELECT " + x.sql, tr)[0][0], v.T, null, x.t?.K ?? K.Null, x.t != null && x.t.K == K.Decimal ? x.t.Scale : -1);
        }

        (object v, ST t) Eval(ScalarExpression e)
        {
            var tr = new Translator(this);
            var x = tr.E(e, null);
            return (Fetch("SELECT " + x.sql, tr)[0][0], x.t);
        }

        bool Test(BooleanExpression b)
        {
            var tr = new Translator(this);
            return (long)Fetch("SELECT CASE WHEN " + tr.B(b, null) + " THEN 1 ELSE 0 END", tr)[0][0] == 1;
        }

        // ---- running SQLite ----

        SqliteCommand Command(string sql, Translator tr)
        {
            var c = db.CreateCommand();
            c.CommandText = sql;
            foreach (var n in tr.Vars) c.Parameters.AddWithValue(ParamName(n), Var(n).V ?? DBNull.Value);
            return c;
        }

        List<object[]> Fetch(string sql, Translator tr)
        {
            var rows = new List<object[]>();
            using (var c = Command(sql, tr))
            using (var r = c.ExecuteReader())
                while (r.Read())
                {
                    var row = new object[r.FieldCount];
                    for (int i = 0; i < row.Length; i++) { var v = r.GetValue(i); row[i] = v is DBNull ? null : v; }
                    rows.Add(row);
                }
            return rows;
        }

        int NonQuery(string sql, Translator tr) { using (var c = Command(sql, tr)) return c.ExecuteNonQuery(); }

        void Select(SelectStatement sel)
        {
            if (sel.Into != null) throw Unsupported(sel.Into);
            var tr = new Translator(this);
            string with = tr.With(sel.WithCtesAndXmlNamespaces, null);
            var (sql, cols) = tr.Query(sel.QueryExpression, null);
            var rows = Fetch(with + sql, tr);
            rowCount = rows.Count;
            if (tr.Assignments != null)
            {
                if (rows.Count > 0)
                    foreach (var (name, i) in tr.Assignments) { var v = Var(name); v.V = Conv.To(rows[rows.Count - 1][i], v.T, null, cols[i].T.K, cols[i].T.K == K.Decimal ? cols[i].T.Scale : -1); }
                return;
            }
            var outCols = new List<Col>();
            for (int i = 0; i < cols.Count; i++)
            {
                var t = cols[i].T;
                if (t == null || t.K == K.Null)
                {
                    t = ST.Null;
                    foreach (var row in rows) t = ST.Max(t, Conv.TypeOf(row[i]));
                    if (t.K == K.Null) t = ST.Int;
                }
                outCols.Add(new Col(cols[i].Name, t));
                foreach (var row in rows) row[i] = Conv.Out(row[i], t);
            }
            Results.Add(new Result { Cols = outCols, Rows = rows, Count = rows.Count, HasCount = !noCount });
        }

        // ---- data changes ----

        (string sql, TableInfo ti, Src src) Target(TableReference t, Translator tr, Scope sc)
        {
            if (t is VariableTableReference v)
            {
                var tv = TableVar(v.Variable.Name);
                var s = new Src(v.Variable.Name, tv.Cols); sc?.Srcs.Add(s);
                return ("temp.\"" + tv.Name + "\"", tv, s);
            }
            if (!(t is NamedTableReference n)) throw Unsupported(t);
            var name = n.SchemaObject.BaseIdentifier.Value;
            var ti = Table(name) ?? throw new SqlError(208, $"Invalid object name '{name}'.");
            var src = new Src(name, ti.Cols); sc?.Srcs.Add(src);
            return (SqlTableName(name), ti, src);
        }

        Col Column(TableInfo ti, string name) =>
            ti.Cols.FirstOrDefault(c => c.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            ?? throw new SqlError(207, $"Invalid column name '{name}'.");

        long Insert(InsertStatement ins)
        {
            var spec = ins.InsertSpecification;
            if (spec.OutputClause != null || spec.OutputIntoClause != null) throw Unsupported(spec.OutputClause);
            var tr = new Translator(this);
            string with = tr.With(ins.WithCtesAndXmlNamespaces, null);
            var (table, ti, _) = Target(spec.Target, tr, null);
            var cols = spec.Columns.Count > 0 ? spec.Columns.Select(c => Column(ti, c.MultiPartIdentifier.Identifiers.Last().Value)).ToList() : ti.Cols;
            string head = "INSERT INTO " + table + " (" + string.Join(", ", cols.Select(c => "\"" + c.Name + "\"")) + ") ";
            string body;
            switch (spec.InsertSource)
            {
                case ValuesInsertSource vs when vs.IsDefaultValues: head = "INSERT INTO " + table + " "; body = "DEFAULT VALUES"; break;
                case ValuesInsertSource vs:
                    body = "VALUES " + string.Join(", ", vs.RowValues.Select(r =>
                    {
                        if (r.ColumnValues.Count != cols.Count) throw new SqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause.");
                        return "(" + string.Join(", ", r.ColumnValues.Select((v, i) => v is DefaultLiteral ? "NULL" : Translator.Coerce(tr.E(v, null), cols[i].T))) + ")";
                    }));
                    break;
                case SelectInsertSource ss:
                    {
                        var (q, qc) = tr.Query(ss.Select, null);
                        if (qc.Count != cols.Count) throw new SqlError(121, "The select list for the INSERT statement contains fewer or more items than the insert list.");
                        body = "SELECT " + string.Join(", ", qc.Select((c, i) => Translator.Coerce(("\"c" + i + "\"", c.T), cols[i].T))) + " FROM (" + q + ")";
                        break;
                    }
                default: throw Unsupported(spec.InsertSource);
            }
            return NonQuery(with + head + body, tr);
        }

        string Sets(IList<SetClause> sets, TableInfo ti, Translator tr, Scope sc, Func<string, string> wrap) =>
            string.Join(", ", sets.Select(s =>
            {
                if (!(s is AssignmentSetClause a) || a.Column == null || a.Variable != null) throw Unsupported(s);
                var col = Column(ti, a.Column.MultiPartIdentifier.Identifiers.Last().Value);
                var x = tr.E(a.NewValue, sc);
                if (a.AssignmentKind != AssignmentKind.Equals) x = tr.Arith(a.AssignmentKind, tr.E(a.Column, sc), x);
                return "\"" + col.Name + "\" = " + wrap(Translator.Coerce(x, col.T));
            }));

        long Update(UpdateStatement up)
        {
            var u = up.UpdateSpecification;
            if (u.TopRowFilter != null || u.OutputClause != null) throw Unsupported(up);
            var tr = new Translator(this);
            string with = tr.With(up.WithCtesAndXmlNamespaces, null);
            var sc = new Scope(null);
            if (u.FromClause == null)
            {
                var (table, ti, _) = Target(u.Target, tr, sc);
                string sets = Sets(u.SetClauses, ti, tr, sc, x => x);
                return NonQuery(with + "UPDATE " + table + " SET " + sets + (u.WhereClause != null ? " WHERE " + tr.B(u.WhereClause.SearchCondition, sc) : ""), tr);
            }
            var (from, src, info) = FromFor(u.Target, u.FromClause, u.WhereClause, tr, sc);
            string inner = " FROM " + from + " AND " + Q(src.Alias) + "._rowid_ = \"_t\"._rowid_";
            string setSql = Sets(u.SetClauses, info.ti, tr, sc, x => "(SELECT " + x + inner + ")");
            return NonQuery(with + "UPDATE " + info.table + " AS \"_t\" SET " + setSql + " WHERE _rowid_ IN (SELECT " + Q(src.Alias) + "._rowid_ FROM " + from + ")", tr);
        }

        long Delete(DeleteStatement del)
        {
            var d = del.DeleteSpecification;
            if (d.TopRowFilter != null || d.OutputClause != null) throw Unsupported(del);
            var tr = new Translator(this);
            string with = tr.With(del.WithCtesAndXmlNamespaces, null);
            var sc = new Scope(null);
            if (d.FromClause == null)
            {
                var (table, _, _) = Target(d.Target, tr, sc);
                return NonQuery(with + "DELETE FROM " + table + (d.WhereClause != null ? " WHERE " + tr.B(d.WhereClause.SearchCondition, sc) : ""), tr);
            }
            var (from, src, info) = FromFor(d.Target, d.FromClause, d.WhereClause, tr, sc);
            return NonQuery(with + "DELETE FROM " + info.table + " WHERE _rowid_ IN (SELECT " + Q(src.Alias) + "._rowid_ FROM " + from + ")", tr);
        }

        static string Q(string s) => "\"" + s.Replace("\"", "\"\"") + "\"";

        // FROM ... WHERE ... of an UPDATE or DELETE with a FROM clause, and the source in it that is the target.
        (string from, Src src, (string table, TableInfo ti) info) FromFor(TableReference target, FromClause fc, WhereClause wc, Translator tr, Scope sc)
        {
            string from = string.Join(", ", fc.TableReferences.Select(t => tr.Table(t, sc)));
            if (!(target is NamedTableReference n)) throw Unsupported(target);
            var named = FindTable(fc, n.SchemaObject.BaseIdentifier.Value);
            var src = sc.Srcs.First(s => s.Alias.Equals(named.Alias?.Value ?? named.SchemaObject.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase));
            var info = Target(named, tr, null);
            return (from + " WHERE " + (wc != null ? tr.B(wc.SearchCondition, sc) : "1=1"), src, (info.sql, info.ti));
        }

        static NamedTableReference FindTable(FromClause fc, string name)
        {
            var all = new List<NamedTableReference>();
            void Walk(TableReference t)
            {
                if (t is NamedTableReference n) all.Add(n);
                else if (t is JoinTableReference j) { Walk(j.FirstTableReference); Walk(j.SecondTableReference); }
                else if (t is JoinParenthesisTableReference p) Walk(p.Join);
            }
            foreach (var t in fc.TableReferences) Walk(t);
            return all.FirstOrDefault(n => n.Alias != null && n.Alias.Value.Equals(name, StringComparison.OrdinalIgnoreCase))
                ?? all.FirstOrDefault(n => n.SchemaObject.BaseIdentifier.Value.Equals(name, StringComparison.OrdinalIgnoreCase))
                ?? throw new SqlError(208, $"Invalid object name '{name}'.");
        }

        void ExecProc(ExecuteStatement ex)
        {
            var spec = ex.ExecuteSpecification;
            int status;
            if (spec.ExecutableEntity is ExecutableStringList sl)
                status = Execute(string.Concat(sl.Strings.Select(s => (string)Conv.To(Eval(s).v, ST.Str))), null);
            else if (spec.ExecutableEntity is ExecutableProcedureReference pr && pr.ProcedureReference?.ProcedureReference != null)
            {
                var args = pr.Parameters.Select(p =>
                {
                    if (p.IsOutput && !(p.ParameterValue is VariableReference)) throw Unsupported(p);
                    var (v, t) = Eval(p.ParameterValue);
                    return (p.Variable?.Name, t ?? Conv.TypeOf(v), v);
                }).ToList();
                var outs = new object[args.Count];
                var name = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value;
                status = name.StartsWith("sp_OA", StringComparison.OrdinalIgnoreCase) ? automation.Call(name, args, outs) : CallProcedure(name, args, outs);
                for (int i = 0; i < args.Count; i++)
                    if (pr.Parameters[i].IsOutput) { var v = Var(((VariableReference)pr.Parameters[i].ParameterValue).Name); v.V = Conv.To(outs[i], v.T); }
            }
            else throw Unsupported(ex);
            if (spec.Variable != null) { var v = Var(spec.Variable.Name); v.V = Conv.To((long)status, v.T); }
        }

        // ---- transactions ----

        byte[] Descriptor => BitConverter.GetBytes(tranId);

        public void Begin(string name)
        {
            if (tranCount++ > 0) return;
            Exec("BEGIN IMMEDIATE");
            tranId = (long)spid << 32 | (uint)Environment.TickCount;
            Env.Add(Tuple.Create(8, Descriptor, new byte[0]));
        }

        public void Commit()
        {
            if (tranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            if (--tranCount > 0) return;
            Exec("COMMIT");
            Env.Add(Tuple.Create(9, new byte[0], Descriptor));
        }

        public void Rollback()
        {
            if (tranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            tranCount = 0;
            Exec("ROLLBACK");
            Env.Add(Tuple.Create(10, new byte[0], Descriptor));
        }

        // ---- catalog ----

        public TableInfo Table(string name)
        {
            lock (cat) if (cat.Tables.TryGetValue(name, out var t)) return t;
            var cols = new List<Col>();
            using (var c = db.CreateCommand())
            {
                c.CommandText = "SELECT name FROM pragma_table_xinfo(@n) WHERE hidden <> 1";
                c.Parameters.AddWithValue("@n", name);
                using (var r = c.ExecuteReader()) while (r.Read()) cols.Add(new Col(r.GetString(0), null));
            }
            return cols.Count == 0 || name.StartsWith("sqlite_", StringComparison.OrdinalIgnoreCase) ? null : new TableInfo { Name = name, Cols = cols };
        }

        public TableInfo TableVar(string name) =>
            tableVars.TryGetValue(name, out var t) ? t : throw new SqlError(1087, $"Must declare the table variable \"{name}\".", 15);

        public string SqlTableName(string name) => Q(name);

        public bool ObjectExists(string name)
        {
            name = name.Split('.').Last().Trim('[', ']');
            lock (cat) if (cat.Procs.ContainsKey(name)) return true;
            return Table(name) != null;
        }

        public static long ObjectId(string name)
        {
            uint h = 2166136261;
            foreach (char ch in name.Split('.').Last().Trim('[', ']').ToUpperInvariant()) h = (h ^ ch) * 16777619;
            return h & 0x7FFFFFFF;
        }

        public long ObjectProperty(long id, string prop)
        {
            using (var c = db.CreateCommand())
            {
                c.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view')";
                using (var r = c.ExecuteReader())
                    while (r.Read())
                        if (ObjectId(r.GetString(0)) == id)
                            return prop.Equals("IsUserTable", StringComparison.OrdinalIgnoreCase) && r.GetString(1) == "table" || prop.Equals("IsView", StringComparison.OrdinalIgnoreCase) && r.GetString(1) == "view" ? 1 : 0;
            }
            lock (cat) return prop.Equals("IsProcedure", StringComparison.OrdinalIgnoreCase) && cat.Procs.Keys.Any(k => ObjectId(k) == id) ? 1 : 0;
        }

        string Columns(TableDefinition def, TableInfo ti)
        {
            var parts = new List<string>(); var key = new List<string>();
            foreach (var c in def.ColumnDefinitions)
            {
                if (c.ComputedColumnExpression != null)
                {
                    // A computed column: SQLite's generated column on the columns of its own row, named bare.
                    var row = new Scope(null); row.Srcs.Add(new Src(ti.Name, def.ColumnDefinitions.Where(d => d.DataType != null).Select(d => new Col(d.ColumnIdentifier.Value, Translator.TypeOf(d.DataType))).ToList()));
                    var x = new Translator(this).E(c.ComputedColumnExpression, row);
                    ti.Cols.Add(new Col(c.ColumnIdentifier.Value, x.t));
                    parts.Add(Q(c.ColumnIdentifier.Value) + " AS (" + x.sql.Replace(Q(ti.Name) + ".", "") + ")");
                    continue;
                }
                var t = Translator.TypeOf(c.DataType);
                ti.Cols.Add(new Col(c.ColumnIdentifier.Value, t));
                bool notNull = c.Constraints.OfType<NullableConstraintDefinition>().Any(n => !n.Nullable);
                if (c.Constraints.OfType<UniqueConstraintDefinition>().Any(u => u.IsPrimaryKey)) { key.Add(c.ColumnIdentifier.Value); notNull = true; }
                string def0 = c.DefaultConstraint != null ? " DEFAULT (" + new Translator(this).E(c.DefaultConstraint.Expression, null).sql + ")" : "";
                parts.Add(Q(c.ColumnIdentifier.Value) + " " + Affinity(t) + (notNull ? " NOT NULL" : "") + def0);
            }
            foreach (var u in def.TableConstraints.OfType<UniqueConstraintDefinition>())
            {
                var names = u.Columns.Select(x => x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                if (u.IsPrimaryKey) { key.AddRange(names); if (u.ConstraintIdentifier != null) ti.Key = u.ConstraintIdentifier.Value; }
                else parts.Add("UNIQUE (" + string.Join(", ", names.Select(Q)) + ")");
            }
            if (key.Count > 0)
            {
                parts.Add("PRIMARY KEY (" + string.Join(", ", key.Select(Q)) + ")");
                ti.Key = ti.Key ?? "PK_" + ti.Name;
                foreach (var k in key) parts[ti.Cols.FindIndex(x => x.Name.Equals(k, StringComparison.OrdinalIgnoreCase))] += " NOT NULL";
            }
            return string.Join(", ", parts.Select(p => p.Replace(" NOT NULL NOT NULL", " NOT NULL")));
        }

        static string Affinity(ST t) => t.K switch
        {
            K.Str => "TEXT COLLATE TSQL", K.Guid => "TEXT COLLATE TSQL", K.DateTime => "TEXT", K.Bin => "BLOB", K.Float => "REAL",
            K.Decimal => "NUMERIC", K.Money => "NUMERIC", _ => "INT"
        };

        void CreateTable(CreateTableStatement ct)
        {
            var name = ct.SchemaObjectName.BaseIdentifier.Value;
            var ti = new TableInfo { Name = name };
            string cols = Columns(ct.Definition, ti);
            var have = Table(name);
            if (have == null) Exec("CREATE TABLE " + Q(name) + " (" + cols + ")");
            else
            {
                // A table declared again (in another schema file) keeps its columns and gains the new ones.
                var merged = have.Cols.Select(h => ti.Cols.FirstOrDefault(c => c.Name.Equals(h.Name, StringComparison.OrdinalIgnoreCase)) ?? h).ToList();
                foreach (var c in ti.Cols.Where(c => !have.Cols.Any(h => h.Name.Equals(c.Name, StringComparison.OrdinalIgnoreCase))))
                {
                    Exec("ALTER TABLE " + Q(name) + " ADD COLUMN " + Q(c.Name) + " " + Affinity(c.T));
                    merged.Add(c);
                }
                ti.Cols = merged; ti.Key = ti.Key ?? have.Key;
            }
            lock (cat) cat.Tables[name] = ti;
        }

        void CreateView(string name, SelectStatement sel, IList<Identifier> names)
        {
            var tr = new Translator(this);
            string with = tr.With(sel.WithCtesAndXmlNamespaces, null);
            var (sql, cols) = tr.Query(sel.QueryExpression, null);
            if (names.Count > 0) cols = cols.Select((c, i) => new Col(names[i].Value, c.T)).ToList();
            if (tr.Vars.Count > 0) throw new SqlError(4121, "Views may not use variables.");
            lock (cat) if (cat.Tables.ContainsKey(name)) throw new SqlError(2714, $"There is already an object named '{name}' in the database.");
            Exec("DROP VIEW IF EXISTS " + Q(name));
            Exec("CREATE VIEW " + Q(name) + " (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ") AS " + with + sql);
            lock (cat) cat.Tables[name] = new TableInfo { Name = name, Cols = cols.Select(c => new Col(c.Name, c.T?.K == K.Null ? null : c.T)).ToList() };
        }

        public void LoadProcedures()
        {
            Exec("CREATE TABLE IF NOT EXISTS _procs (name TEXT PRIMARY KEY COLLATE NOCASE, text TEXT)");
            using (var c = db.CreateCommand())
            {
                c.CommandText = "SELECT name, text FROM _procs";
                using (var r = c.ExecuteReader())
                    while (r.Read()) lock (cat) if (!cat.Procs.ContainsKey(r.GetString(0))) cat.Procs[r.GetString(0)] = r.GetString(1);
            }
        }

        // ---- errors ----

        public SqlError Map(SqliteException e)
        {
            string m = e.Message;
            int h = m.IndexOf('#');
            if (h >= 0 && m.IndexOf('#', h + 1) > h)
            {
                int h2 = m.IndexOf('#', h + 1);
                if (int.TryParse(m.Substring(h + 1, h2 - h - 1), out var n)) return new SqlError(n, m.Substring(h2 + 1).TrimEnd('\'', '.', ' ') + ".");
            }
            var g = System.Text.RegularExpressions.Regex.Match(m, @"(UNIQUE|NOT NULL) constraint failed: (\w+)\.(\w+)");
            if (g.Success && g.Groups[1].Value == "UNIQUE")
            {
                var ti = Table(g.Groups[2].Value);
                return new SqlError(2627, $"Violation of PRIMARY KEY constraint '{ti?.Key ?? "PK_" + g.Groups[2].Value}'. Cannot insert duplicate key in object 'dbo.{g.Groups[2].Value}'.", 14);
            }
            if (g.Success)
                return new SqlError(515, $"Cannot insert the value NULL into column '{g.Groups[3].Value}', table 'dbo.{g.Groups[2].Value}'; column does not allow nulls. INSERT fails.");
            g = System.Text.RegularExpressions.Regex.Match(m, @"no such (table|column|function): ([\w.""]+)");
            if (g.Success)
                return g.Groups[1].Value == "table" ? new SqlError(208, $"Invalid object name '{g.Groups[2].Value}'.")
                    : g.Groups[1].Value == "column" ? new SqlError(207, $"Invalid column name '{g.Groups[2].Value.Split('.').Last().Trim('"')}'.")
                    : new SqlError(195, $"'{g.Groups[2].Value}' is not a recognized built-in function name.");
            if (e.SqliteErrorCode == 5 || e.SqliteErrorCode == 6) return new SqlError(1222, "Lock request time out period exceeded.");
            return new SqlError(40000, m);
        }
    }
}
