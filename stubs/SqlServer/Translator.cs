// Stand-in for Microsoft SQL Server: turns T-SQL expressions and queries (parsed by ScriptDom) into
// SQLite SQL, tracking SQL Server's types so that results, comparisons and conversions behave as there.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServer
{
    sealed class Src
    {
        public string Alias; public List<Col> Cols; public List<string> SqlNames;
        public Src(string alias, List<Col> cols, List<string> sqlNames = null) { Alias = alias; Cols = cols; SqlNames = sqlNames ?? cols.Select(c => c.Name).ToList(); }
    }

    sealed class Scope
    {
        public readonly List<Src> Srcs = new List<Src>(); public readonly Scope Parent;
        public List<Col> Output; // select list, for ORDER BY
        public Scope(Scope parent) { Parent = parent; }
    }

    sealed class Translator
    {
        readonly Engine eng;
        public readonly HashSet<string> Vars = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, Src> ctes = new Dictionary<string, Src>(StringComparer.OrdinalIgnoreCase);
        public Translator(Engine e) { eng = e; }

        static string Q(string id) => "\"" + id.Replace("\"", "\"\"") + "\"";
        static string Lit(string s) => "'" + s.Replace("'", "''") + "'";
        static SqlError Unsupported(TSqlFragment f) => new SqlError(40000, $"The stand-in server does not support this construct ({f.GetType().Name}) near line {f.StartLine}.");

        public static ST TypeOf(DataTypeReference dt, bool cast = false)
        {
            if (dt is SqlDataTypeReference s)
            {
                int P(int i, int def) => s.Parameters.Count > i ? (s.Parameters[i] is MaxLiteral ? -1 : int.Parse(s.Parameters[i].Value)) : def;
                switch (s.SqlDataTypeOption)
                {
                    case SqlDataTypeOption.Int: return ST.Int;
                    case SqlDataTypeOption.BigInt: return ST.BigInt;
                    case SqlDataTypeOption.SmallInt: return new ST(K.SmallInt);
                    case SqlDataTypeOption.TinyInt: return new ST(K.TinyInt);
                    case SqlDataTypeOption.Bit: return ST.Bit;
                    case SqlDataTypeOption.Decimal: case SqlDataTypeOption.Numeric: return new ST(K.Decimal, 0, P(0, 18), P(1, 0));
                    case SqlDataTypeOption.Money: case SqlDataTypeOption.SmallMoney: return new ST(K.Money, 0, 19, 4);
                    case SqlDataTypeOption.Float: case SqlDataTypeOption.Real: return ST.Float;
                    case SqlDataTypeOption.Date: return new ST(K.DateTime, 1);
                    case SqlDataTypeOption.DateTime: case SqlDataTypeOption.SmallDateTime: case SqlDataTypeOption.DateTime2:
                    case SqlDataTypeOption.Time: case SqlDataTypeOption.DateTimeOffset: return ST.Date;
                    case SqlDataTypeOption.Char: case SqlDataTypeOption.NChar: return new ST(K.Str, P(0, cast ? 30 : 1), 0, 0, true);
                    case SqlDataTypeOption.VarChar: case SqlDataTypeOption.NVarChar: return new ST(K.Str, P(0, cast ? 30 : 1));
                    case SqlDataTypeOption.Text: case SqlDataTypeOption.NText: return new ST(K.Str, -1);
                    case SqlDataTypeOption.Binary: case SqlDataTypeOption.VarBinary: case SqlDataTypeOption.Image: return ST.Bin;
                    case SqlDataTypeOption.UniqueIdentifier: return new ST(K.Guid);
                }
            }
            if (dt is UserDataTypeReference u && u.Name.BaseIdentifier.Value.Equals("sysname", StringComparison.OrdinalIgnoreCase)) return new ST(K.Str, 128);
            throw new SqlError(2715, $"Column, parameter, or variable: Cannot find data type {dt.Name?.BaseIdentifier?.Value}.");
        }

        // ---- queries ----

        public (string sql, List<Col> cols) Query(QueryExpression qe, Scope outer, bool wrapLimited = false)
        {
            switch (qe)
            {
                case QuerySpecification qs:
                    {
                        var r = Spec(qs, outer);
                        if (wrapLimited && (qs.TopRowFilter != null || qs.OrderByClause != null)) r.sql = "SELECT * FROM (" + r.sql + ")";
                        return r;
                    }
                case BinaryQueryExpression b:
                    {
                        var l = Query(b.FirstQueryExpression, outer, true);
                        var r = Query(b.SecondQueryExpression, outer, true);
                        string op = b.BinaryQueryExpressionType == BinaryQueryExpressionType.Union ? (b.All ? " UNION ALL " : " UNION ")
                            : b.BinaryQueryExpressionType == BinaryQueryExpressionType.Except ? " EXCEPT " : " INTERSECT ";
                        var cols = l.cols.Select((c, i) => new Col(c.Name, i < r.cols.Count ? ST.Max(c.T, r.cols[i].T) : c.T)).ToList();
                        var sc = new Scope(outer) { Output = cols };
                        return (l.sql + op + r.sql + OrderBy(b.OrderByClause, sc), cols);
                    }
                case QueryParenthesisExpression p:
                    {
                        var r = Query(p.QueryExpression, outer);
                        return ("SELECT * FROM (" + r.sql + ")" + OrderBy(p.OrderByClause, new Scope(outer) { Output = r.cols }), r.cols);
                    }
            }
            throw Unsupported(qe);
        }

        public List<(string var, int col)> Assignments;

        (string sql, List<Col> cols) Spec(QuerySpecification qs, Scope outer)
        {
            var sc = new Scope(outer);
            string from = qs.FromClause == null ? "" : " FROM " + string.Join(", ", qs.FromClause.TableReferences.Select(t => Table(t, sc)));
            var parts = new List<string>(); var cols = new List<Col>();
            foreach (var el in qs.SelectElements)
            {
                switch (el)
                {
                    case SelectScalarExpression se:
                        {
                            var (s, t) = E(se.Expression, sc);
                            string name = se.ColumnName?.Value ?? (se.Expression is ColumnReferenceExpression cr && cr.MultiPartIdentifier != null ? cr.MultiPartIdentifier.Identifiers.Last().Value : "");
                            parts.Add(s + " AS " + Q("c" + cols.Count)); cols.Add(new Col(name, t ?? ST.Null));
                            break;
                        }
                    case SelectStarExpression star:
                        {
                            string q = star.Qualifier?.Identifiers.Last().Value;
                            var srcs = sc.Srcs.Where(x => q == null || x.Alias.Equals(q, StringComparison.OrdinalIgnoreCase)).ToList();
                            if (srcs.Count == 0) throw new SqlError(4104, $"The multi-part identifier \"{q}\" could not be bound.");
                            foreach (var src in srcs)
                                for (int i = 0; i < src.Cols.Count; i++)
                                {
                                    parts.Add(Q(src.Alias) + "." + Q(src.SqlNames[i]) + " AS " + Q("c" + cols.Count));
                                    cols.Add(new Col(src.Cols[i].Name, src.Cols[i].T));
                                }
                            break;
                        }
                    case SelectSetVariable sv:
                        {
                            var (s, t) = E(sv.Expression, sc);
                            if (sv.AssignmentKind != AssignmentKind.Equals) s = Arith(sv.AssignmentKind, (Var(sv.Variable.Name), eng.VarType(sv.Variable.Name)), (s, t)).sql;
                            (Assignments ??= new List<(string, int)>()).Add((sv.Variable.Name, cols.Count));
                            parts.Add(s + " AS " + Q("c" + cols.Count)); cols.Add(new Col("", t ?? ST.Null));
                            break;
                        }
                    default: throw Unsupported(el);
                }
            }
            sc.Output = cols;
            var sb = new StringBuilder("SELECT ");
            if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
            sb.Append(string.Join(", ", parts)).Append(from);
            if (qs.WhereClause?.SearchCondition != null) sb.Append(" WHERE ").Append(B(qs.WhereClause.SearchCondition, sc));
            if (qs.GroupByClause != null)
                sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g =>
                    g is ExpressionGroupingSpecification eg ? E(eg.Expression, sc).sql : throw Unsupported(g))));
            if (qs.HavingClause != null) sb.Append(" HAVING ").Append(B(qs.HavingClause.SearchCondition, sc));
            sb.Append(OrderBy(qs.OrderByClause, sc));
            if (qs.TopRowFilter != null)
            {
                if (qs.TopRowFilter.Percent) throw Unsupported(qs.TopRowFilter);
                sb.Append(" LIMIT ").Append(E(qs.TopRowFilter.Expression, sc).sql);
            }
            return (sb.ToString(), cols);
        }

        string OrderBy(OrderByClause ob, Scope sc)
        {
            if (ob == null) return "";
            return " ORDER BY " + string.Join(", ", ob.OrderByElements.Select(o =>
            {
                string s; ST t;
                int idx = -1;
                if (o.Expression is ColumnReferenceExpression cr && cr.MultiPartIdentifier?.Count == 1 && sc.Output != null)
                    idx = sc.Output.FindIndex(c => c.Name.Equals(cr.MultiPartIdentifier[0].Value, StringComparison.OrdinalIgnoreCase));
                if (idx >= 0) { s = Q("c" + idx); t = sc.Output[idx].T; }
                else if (o.Expression is IntegerLiteral il) { s = il.Value; t = null; }
                else (s, t) = E(o.Expression, sc);
                if (t != null && t.K == K.Str) s += " COLLATE TSQL";
                return s + (o.SortOrder == SortOrder.Descending ? " DESC" : "");
            }));
        }

        // The catalog views and tables of SQL Server that the program reads.
        static readonly Dictionary<string, (string sql, string[] cols)> SystemViews = new Dictionary<string, (string, string[])>(StringComparer.OrdinalIgnoreCase)
        {
            ["VIEWS"] = ("SELECT name AS c0, 'dbo' AS c1, 'V' AS c2 FROM sqlite_master WHERE type = 'view'", new[] { "TABLE_NAME", "TABLE_SCHEMA", "TABLE_TYPE" }),
            ["TABLES"] = ("SELECT name AS c0, 'dbo' AS c1, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS c2 FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' AND name <> '_procs'", new[] { "TABLE_NAME", "TABLE_SCHEMA", "TABLE_TYPE" }),
            ["SYSOBJECTS"] = ("SELECT tsql_object_id(name) AS c0, name AS c1, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS c2 FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' AND name <> '_procs'", new[] { "id", "name", "xtype" }),
            ["SPT_VALUES"] = ("WITH RECURSIVE n(i) AS (SELECT 0 UNION ALL SELECT i + 1 FROM n WHERE i < 2047) SELECT i AS c0, 'P' AS c1, NULL AS c2 FROM n", new[] { "number", "type", "name" }),
        };

        public Src TableSource(SchemaObjectName n, string alias)
        {
            string name = n.BaseIdentifier.Value;
            if (SystemViews.TryGetValue(name, out var sv) && (n.SchemaIdentifier != null || name.Equals("sysobjects", StringComparison.OrdinalIgnoreCase)))
                return new Src(alias ?? name, sv.cols.Select(c => new Col(c, c == "id" || c == "number" ? ST.Int : new ST(K.Str, 128))).ToList(), sv.cols.Select((c, i) => "c" + i).ToList());
            if (n.SchemaIdentifier == null && ctes.TryGetValue(name, out var cte)) return new Src(alias ?? name, cte.Cols, cte.SqlNames) { };
            var ti = eng.Table(name);
            if (ti == null) throw new SqlError(208, $"Invalid object name '{string.Join(".", n.Identifiers.Select(i => i.Value))}'.");
            return new Src(alias ?? name, ti.Cols);
        }

        public string Table(TableReference t, Scope sc)
        {
            switch (t)
            {
                case NamedTableReference n:
                    {
                        var src = TableSource(n.SchemaObject, n.Alias?.Value);
                        sc.Srcs.Add(src);
                        string name = n.SchemaObject.BaseIdentifier.Value;
                        if (src.SqlNames.Count > 0 && src.SqlNames[0] == "c0" && SystemViews.TryGetValue(name, out var sv))
                            return "(" + sv.sql + ") AS " + Q(src.Alias);
                        return (ctes.ContainsKey(name) ? Q(name) : eng.SqlTableName(name)) + " AS " + Q(src.Alias);
                    }
                case VariableTableReference v:
                    {
                        var ti = eng.TableVar(v.Variable.Name);
                        var src = new Src(v.Alias?.Value ?? v.Variable.Name, ti.Cols); sc.Srcs.Add(src);
                        return "temp." + Q(ti.Name) + " AS " + Q(src.Alias);
                    }
                case QualifiedJoin j:
                    {
                        string l = Table(j.FirstTableReference, sc), r = Table(j.SecondTableReference, sc);
                        string kind = j.QualifiedJoinType == QualifiedJoinType.Inner ? " JOIN " : j.QualifiedJoinType == QualifiedJoinType.LeftOuter ? " LEFT JOIN "
                            : j.QualifiedJoinType == QualifiedJoinType.RightOuter ? " RIGHT JOIN " : " FULL JOIN ";
                        return l + kind + r + " ON " + B(j.SearchCondition, sc);
                    }
                case UnqualifiedJoin u when u.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin:
                    return Table(u.FirstTableReference, sc) + " CROSS JOIN " + Table(u.SecondTableReference, sc);
                case JoinParenthesisTableReference p: return "(" + Table(p.Join, sc) + ")";
                case QueryDerivedTable d:
                    {
                        var (s, cols) = Query(d.QueryExpression, sc.Parent);
                        if (d.Columns.Count > 0) cols = cols.Select((c, i) => new Col(i < d.Columns.Count ? d.Columns[i].Value : c.Name, c.T)).ToList();
                        sc.Srcs.Add(new Src(d.Alias.Value, cols, cols.Select((c, i) => "c" + i).ToList()));
                        return "(" + s + ") AS " + Q(d.Alias.Value);
                    }
            }
            throw Unsupported(t);
        }

        public string With(WithCtesAndXmlNamespaces w, Scope outer)
        {
            if (w == null) return "";
            var parts = new List<string>();
            foreach (var c in w.CommonTableExpressions)
            {
                var (s, cols) = Query(c.QueryExpression, outer);
                if (c.Columns.Count > 0) cols = cols.Select((x, i) => new Col(i < c.Columns.Count ? c.Columns[i].Value : x.Name, x.T)).ToList();
                ctes[c.ExpressionName.Value] = new Src(c.ExpressionName.Value, cols, cols.Select((x, i) => "c" + i).ToList());
                parts.Add(Q(c.ExpressionName.Value) + " AS (" + s + ")");
            }
            return "WITH " + string.Join(", ", parts) + " ";
        }

        // ---- scalar expressions ----

        string Var(string name) { Vars.Add(name); eng.VarType(name); return Engine.ParamName(name); }

        public (string sql, ST t) E(ScalarExpression e, Scope sc)
        {
            switch (e)
            {
                case IntegerLiteral i: return (i.Value, long.Parse(i.Value) > int.MaxValue ? new ST(K.Decimal, 0, i.Value.Length, 0) : ST.Int);
                case NumericLiteral n:
                    {
                        int dot = n.Value.IndexOf('.');
                        return (n.Value, new ST(K.Decimal, 0, Math.Max(1, n.Value.Length - 1), dot < 0 ? 0 : n.Value.Length - dot - 1));
                    }
                case RealLiteral r: return (r.Value, ST.Float);
                case MoneyLiteral m: return (m.Value.TrimStart('$'), new ST(K.Money, 0, 19, 4));
                case StringLiteral s: return (Lit(s.Value), new ST(K.Str, s.Value.Length));
                case NullLiteral _: return ("NULL", ST.Null);
                case BinaryLiteral bl: return ("X'" + bl.Value.Substring(2) + "'", ST.Bin);
                case VariableReference v: return (Var(v.Name), eng.VarType(v.Name));
                case GlobalVariableExpression g: return (eng.Global(g.Name, this), g.Name.Equals("@@VERSION", StringComparison.OrdinalIgnoreCase) ? ST.Str : ST.Int);
                case ParenthesisExpression p: { var x = E(p.Expression, sc); return ("(" + x.sql + ")", x.t); }
                case ColumnReferenceExpression c: return Column(c, sc);
                case UnaryExpression u:
                    {
                        var x = E(u.Expression, sc);
                        return ((u.UnaryExpressionType == UnaryExpressionType.Negative ? "-" : u.UnaryExpressionType == UnaryExpressionType.BitwiseNot ? "~" : "+") + "(" + x.sql + ")", x.t);
                    }
                case BinaryExpression b: return Arith(b.BinaryExpressionType, E(b.FirstExpression, sc), E(b.SecondExpression, sc));
                case CastCall cc: return Cast(E(cc.Parameter, sc), TypeOf(cc.DataType, true), null);
                case ConvertCall cv: return Cast(E(cv.Parameter, sc), TypeOf(cv.DataType, true), cv.Style == null ? null : E(cv.Style, sc).sql);
                case TryCastCall tc: return Cast(E(tc.Parameter, sc), TypeOf(tc.DataType, true), null);
                case ScalarSubquery sq: { var (s, cols) = Query(sq.QueryExpression, sc); return ("(" + s + ")", cols.Count > 0 ? cols[0].T : ST.Null); }
                case SearchedCaseExpression c:
                    {
                        ST t = null; var sb = new StringBuilder("CASE");
                        var parts = c.WhenClauses.Select(w => (B(w.WhenExpression, sc), E(w.ThenExpression, sc))).ToList();
                        var el = c.ElseExpression == null ? ("NULL", ST.Null) : E(c.ElseExpression, sc);
                        foreach (var p in parts) t = ST.Max(t, p.Item2.t);
                        t = ST.Max(t, el.Item2);
                        foreach (var p in parts) sb.Append(" WHEN ").Append(p.Item1).Append(" THEN ").Append(Coerce(p.Item2, t));
                        return (sb.Append(" ELSE ").Append(Coerce(el, t)).Append(" END").ToString(), t);
                    }
                case SimpleCaseExpression c:
                    {
                        var input = E(c.InputExpression, sc); ST t = null; var sb = new StringBuilder("CASE");
                        var parts = c.WhenClauses.Select(w => (Compare(input, "=", E(w.WhenExpression, sc)), E(w.ThenExpression, sc))).ToList();
                        var el = c.ElseExpression == null ? ("NULL", ST.Null) : E(c.ElseExpression, sc);
                        foreach (var p in parts) t = ST.Max(t, p.Item2.t);
                        t = ST.Max(t, el.Item2);
                        foreach (var p in parts) sb.Append(" WHEN ").Append(p.Item1).Append(" THEN ").Append(Coerce(p.Item2, t));
                        return (sb.Append(" ELSE ").Append(Coerce(el, t)).Append(" END").ToString(), t);
                    }
                case IIfCall ii:
                    {
                        var a = E(ii.ThenExpression, sc); var b = E(ii.ElseExpression, sc); var t = ST.Max(a.t, b.t);
                        return ("CASE WHEN " + B(ii.Predicate, sc) + " THEN " + Coerce(a, t) + " ELSE " + Coerce(b, t) + " END", t);
                    }
                case CoalesceExpression co:
                    {
                        var xs = co.Expressions.Select(x => E(x, sc)).ToList(); ST t = null;
                        foreach (var x in xs) t = ST.Max(t, x.t);
                        return ("COALESCE(" + string.Join(", ", xs.Select(x => Coerce(x, t))) + ")", t);
                    }
                case NullIfExpression ni: { var a = E(ni.FirstExpression, sc); return ("NULLIF(" + a.sql + ", " + Coerce(E(ni.SecondExpression, sc), a.t) + ")", a.t); }
                case LeftFunctionCall lf: return ("substr(" + Str(E(lf.Parameters[0], sc)) + ", 1, " + E(lf.Parameters[1], sc).sql + ")", new ST(K.Str, 8000));
                case RightFunctionCall rf: return ("tsql_right(" + Str(E(rf.Parameters[0], sc)) + ", " + E(rf.Parameters[1], sc).sql + ")", new ST(K.Str, 8000));
                case ParameterlessCall pc when pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp: return ("tsql_now()", ST.Date);
                case FunctionCall f: return Function(f, sc);
            }
            throw Unsupported(e);
        }

        (string, ST) Column(ColumnReferenceExpression c, Scope sc)
        {
            if (c.ColumnType == ColumnType.Wildcard) return ("*", ST.Null);
            var ids = c.MultiPartIdentifier.Identifiers;
            string col = ids.Last().Value, qual = ids.Count > 1 ? ids[ids.Count - 2].Value : null;
            for (var s = sc; s != null; s = s.Parent)
            {
                (Src src, int i) hit = (null, -1);
                foreach (var src in s.Srcs)
                {
                    if (qual != null && !src.Alias.Equals(qual, StringComparison.OrdinalIgnoreCase)) continue;
                    int i = src.Cols.FindIndex(x => x.Name.Equals(col, StringComparison.OrdinalIgnoreCase));
                    if (i < 0) continue;
                    if (hit.src != null) throw new SqlError(209, $"Ambiguous column name '{col}'.");
                    hit = (src, i);
                }
                if (hit.src != null) return (Q(hit.src.Alias) + "." + Q(hit.src.SqlNames[hit.i]), hit.src.Cols[hit.i].T);
            }
            if (qual != null && !Bound(sc, qual)) throw new SqlError(4104, $"The multi-part identifier \"{string.Join(".", ids.Select(i => i.Value))}\" could not be bound.");
            throw new SqlError(207, $"Invalid column name '{col}'.");
        }

        static bool Bound(Scope sc, string alias) { for (var s = sc; s != null; s = s.Parent) if (s.Srcs.Any(x => x.Alias.Equals(alias, StringComparison.OrdinalIgnoreCase))) return true; return false; }

        public (string sql, ST t) Arith(object op, (string sql, ST t) a, (string sql, ST t) b)
        {
            string o = op.ToString();
            bool sa = a.t?.K == K.Str, sb = b.t?.K == K.Str;
            bool na = a.t == null || a.t.K == K.Null, nb = b.t == null || b.t.K == K.Null;
            if (o == "Add" || o == "AddEquals")
            {
                if ((sa || na) && (sb || nb) && !(na && nb)) return ("(" + a.sql + " || " + b.sql + ")", new ST(K.Str, a.t?.Len < 0 || b.t?.Len < 0 ? -1 : (a.t?.Len ?? 0) + (b.t?.Len ?? 0)));
                if (na && nb) return ("tsql_add(" + a.sql + ", " + b.sql + ")", null);
                if (a.t.K == K.DateTime) return ("tsql_dateadd('day', " + b.sql + ", " + a.sql + ")", ST.Date);
                if (b.t.K == K.DateTime) return ("tsql_dateadd('day', " + a.sql + ", " + b.sql + ")", ST.Date);
            }
            if ((o == "Subtract" || o == "SubtractEquals") && a.t?.K == K.DateTime && b.t?.K != K.DateTime)
                return ("tsql_dateadd('day', -(" + b.sql + "), " + a.sql + ")", ST.Date);
            var t = ST.Max(a.t, b.t);
            if (t != null && t.K == K.Str) t = ST.Float;
            if (t != null && t.K == K.Decimal && (o.StartsWith("Multiply") || o.StartsWith("Divide")))
                t = new ST(K.Decimal, 0, 38, Math.Min(38, Math.Max(6, (a.t?.Scale ?? 0) + (b.t?.Scale ?? 0))));
            string x = Coerce(a, t), y = Coerce(b, t);
            switch (o.Replace("Equals", ""))
            {
                case "Add": return ("(" + x + " + " + y + ")", t);
                case "Subtract": return ("(" + x + " - " + y + ")", t);
                case "Multiply": return ("(" + x + " * " + y + ")", t);
                case "Divide": return (t != null && !t.Integer ? "(CAST(" + x + " AS REAL) / " + y + ")" : "(" + x + " / " + y + ")", t);
                case "Modulo": return ("(" + x + " % " + y + ")", t);
                case "BitwiseAnd": return ("(" + x + " & " + y + ")", t);
                case "BitwiseOr": return ("(" + x + " | " + y + ")", t);
                case "BitwiseXor": return ("((" + x + " | " + y + ") - (" + x + " & " + y + "))", t);
            }
            throw new SqlError(40000, "Operator " + o + " is not supported by the stand-in server.");
        }

        // A value of type x.t as type t (implicit conversion).
        public static string Coerce((string sql, ST t) x, ST t)
        {
            if (t == null || x.t == null || x.t.K == K.Null || t.K == K.Null || x.t.K == t.K) return x.sql;
            if (t.Numeric && x.t.Numeric && !(t.K == K.Bit)) return x.sql;
            return Convert(x, t, "NULL");
        }

        static string Convert((string sql, ST t) x, ST t, string style) =>
            $"tsql_convert({x.sql}, '{t.Code}', {t.Len}, {t.Scale}, {style}, '{(x.t ?? ST.Null).Code}', {(x.t != null && (x.t.K == K.Decimal || x.t.K == K.Money) ? x.t.Scale : -1)})";

        static string Str((string sql, ST t) x) => x.t == null || x.t.K == K.Str || x.t.K == K.Null ? x.sql : Convert(x, new ST(K.Str, -1), "NULL");

        (string, ST) Cast((string sql, ST t) x, ST t, string style) => (Convert(x, t, style ?? "NULL"), t);

        string Compare((string sql, ST t) a, string op, (string sql, ST t) b)
        {
            ST at = a.t ?? ST.Null, bt = b.t ?? ST.Null;
            string x = a.sql, y = b.sql;
            if (at.K == K.Str && bt.K != K.Str && bt.K != K.Null) x = Coerce(a, bt);
            else if (bt.K == K.Str && at.K != K.Str && at.K != K.Null) y = Coerce(b, at);
            else if (at.K == K.Guid || bt.K == K.Guid || at.K == K.DateTime || bt.K == K.DateTime) { if (at.K != bt.K) { if (at.K > bt.K) y = Coerce(b, at); else x = Coerce(a, bt); } }
            bool text = (at.K == K.Str || at.K == K.Null) && (bt.K == K.Str || bt.K == K.Null) || at.K == K.Guid && bt.K == K.Guid;
            return x + " " + op + " " + y + (text ? " COLLATE TSQL" : "");
        }

        public string B(BooleanExpression e, Scope sc)
        {
            switch (e)
            {
                case BooleanComparisonExpression c:
                    {
                        string op = c.ComparisonType switch
                        {
                            BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<",
                            BooleanComparisonType.GreaterThanOrEqualTo => ">=", BooleanComparisonType.LessThanOrEqualTo => "<=",
                            BooleanComparisonType.NotLessThan => ">=", BooleanComparisonType.NotGreaterThan => "<=", _ => "<>"
                        };
                        return Compare(E(c.FirstExpression, sc), op, E(c.SecondExpression, sc));
                    }
                case BooleanBinaryExpression b:
                    return "(" + B(b.FirstExpression, sc) + (b.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + B(b.SecondExpression, sc) + ")";
                case BooleanNotExpression n: return "NOT (" + B(n.Expression, sc) + ")";
                case BooleanParenthesisExpression p: return "(" + B(p.Expression, sc) + ")";
                case BooleanIsNullExpression i: return E(i.Expression, sc).sql + (i.IsNot ? " IS NOT NULL" : " IS NULL");
                case LikePredicate l:
                    {
                        string s = Str(E(l.FirstExpression, sc)) + " LIKE " + Str(E(l.SecondExpression, sc)) + (l.EscapeExpression != null ? " ESCAPE " + E(l.EscapeExpression, sc).sql : "");
                        return l.NotDefined ? "NOT (" + s + ")" : s;
                    }
                case BooleanTernaryExpression t:
                    {
                        var a = E(t.FirstExpression, sc);
                        string s = "(" + Compare(a, ">=", E(t.SecondExpression, sc)) + " AND " + Compare(a, "<=", E(t.ThirdExpression, sc)) + ")";
                        return t.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? "NOT " + s : s;
                    }
                case InPredicate i:
                    {
                        var a = E(i.Expression, sc);
                        string s;
                        if (i.Subquery != null)
                        {
                            var (q, cols) = Query(i.Subquery.QueryExpression, sc);
                            var ct = cols.Count > 0 ? cols[0].T : null;
                            s = Coerce(a, ct?.K == K.Null ? null : ct) + (a.t?.K == K.Str ? " COLLATE TSQL" : "") + " IN (" + q + ")";
                        }
                        else s = "(" + string.Join(" OR ", i.Values.Select(v => Compare(a, "=", E(v, sc)))) + ")";
                        return i.NotDefined ? "NOT (" + s + ")" : s;
                    }
                case ExistsPredicate x: return "EXISTS (" + Query(x.Subquery.QueryExpression, sc).sql + ")";
            }
            throw Unsupported(e);
        }

        // ---- functions ----

        static readonly string[] DateParts = { "year", "yy", "yyyy", "quarter", "qq", "q", "month", "mm", "m", "dayofyear", "dy", "y", "day", "dd", "d", "week", "wk", "ww", "weekday", "dw", "hour", "hh", "minute", "mi", "n", "second", "ss", "s", "millisecond", "ms" };

        (string, ST) Function(FunctionCall f, Scope sc)
        {
            string name = f.FunctionName.Value.ToUpperInvariant();
            var udf = eng.Function(f.FunctionName.Value);
            if (udf != null)
                return ("tsql_udf(" + string.Join(", ", new[] { Lit(f.FunctionName.Value) }.Concat(f.Parameters.Select(p => E(p, sc).sql))) + ")",
                    TypeOf(((ScalarFunctionReturnType)udf.ReturnType).DataType));
            if (f.CallTarget != null)
                throw new SqlError(4121, $"Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo.{f.FunctionName.Value}\", or the name is ambiguous.");
            var ps = f.Parameters;
            (string sql, ST t) P(int i) => E(ps[i], sc);
            string Part(int i)
            {
                string p = (ps[i] is ColumnReferenceExpression c ? c.MultiPartIdentifier.Identifiers.Last().Value : (ps[i] as IdentifierLiteral)?.Value)?.ToLowerInvariant();
                if (p == null || !DateParts.Contains(p)) throw new SqlError(155, $"'{p}' is not a recognized {name.ToLowerInvariant()} option.");
                return Lit(p);
            }
            string Date(int i) => Coerce(P(i), ST.Date);
            string distinct = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
            if (f.OverClause != null)
            {
                var ov = f.OverClause;
                string w = (ov.Partitions.Count > 0 ? "PARTITION BY " + string.Join(", ", ov.Partitions.Select(x => E(x, sc).sql)) : "") + OrderBy(ov.OrderByClause, sc);
                string fn = name == "ROW_NUMBER" || name == "RANK" || name == "DENSE_RANK" ? name.ToLowerInvariant() + "()" : Function(new FunctionCall { FunctionName = f.FunctionName, UniqueRowFilter = f.UniqueRowFilter }.WithParams(ps), sc).Item1;
                return (fn + " OVER (" + w.Trim() + ")", name.EndsWith("RANK") || name == "ROW_NUMBER" ? ST.BigInt : null);
            }
            switch (name)
            {
                case "ISNULL": { var a = P(0); var b = P(1); var t = a.t?.K == K.Null ? b.t : a.t; return ("IFNULL(" + a.sql + ", " + Coerce(b, t) + ")", t); }
                case "RTRIM": case "LTRIM": { var a = P(0); return (name.ToLowerInvariant() + "(" + Str(a) + ", ' ')", new ST(K.Str, a.t?.K == K.Str ? a.t.Len : 30)); }
                case "UPPER": case "LOWER": { var a = P(0); return ("tsql_" + name.ToLowerInvariant() + "(" + Str(a) + ")", new ST(K.Str, a.t?.K == K.Str ? a.t.Len : 30)); }
                case "LEN": return ("length(rtrim(" + Str(P(0)) + ", ' '))", ST.Int);
                case "DATALENGTH": return ("length(" + P(0).sql + ")", ST.Int);
                case "SUBSTRING": return ("substr(" + Str(P(0)) + ", " + P(1).sql + ", " + P(2).sql + ")", new ST(K.Str, P(0).t?.Len ?? 8000));
                case "REPLACE": return ("replace(" + Str(P(0)) + ", " + Str(P(1)) + ", " + Str(P(2)) + ")", new ST(K.Str, 8000));
                case "CHARINDEX": return ("tsql_charindex(" + Str(P(0)) + ", " + Str(P(1)) + (ps.Count > 2 ? ", " + P(2).sql : ", 1") + ")", ST.Int);
                case "REPLICATE": return ("tsql_replicate(" + Str(P(0)) + ", " + P(1).sql + ")", new ST(K.Str, 8000));
                case "SPACE": return ("tsql_replicate(' ', " + P(0).sql + ")", new ST(K.Str, 8000));
                case "STR": return ("tsql_str(" + P(0).sql + ", " + (ps.Count > 1 ? P(1).sql : "10") + ", " + (ps.Count > 2 ? P(2).sql : "0") + ")", new ST(K.Str, 8000));
                case "REVERSE": return ("tsql_reverse(" + Str(P(0)) + ")", new ST(K.Str, 8000));
                case "CHAR": case "NCHAR": return ("char(" + P(0).sql + ")", new ST(K.Str, 1));
                case "ASCII": case "UNICODE": return ("unicode(" + Str(P(0)) + ")", ST.Int);
                case "ROUND": { var a = P(0); return ("tsql_round(" + a.sql + ", " + P(1).sql + ", " + (ps.Count > 2 ? P(2).sql : "0") + ")", a.t); }
                case "ABS": { var a = P(0); return ("abs(" + a.sql + ")", a.t); }
                case "FLOOR": case "CEILING": case "SIGN": { var a = P(0); return ("tsql_math('" + name + "', " + a.sql + ", 0)", a.t); }
                case "POWER": { var a = P(0); return ("tsql_math('POWER', " + a.sql + ", " + P(1).sql + ")", a.t); }
                case "SQRT": case "EXP": case "LOG": case "LOG10": return ("tsql_math('" + name + "', " + P(0).sql + ", 0)", ST.Float);
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": return ("tsql_now()", ST.Date);
                case "YEAR": case "MONTH": case "DAY": return ("tsql_datepart('" + name.ToLowerInvariant() + "', " + Date(0) + ")", ST.Int);
                case "DATEPART": return ("tsql_datepart(" + Part(0) + ", " + Date(1) + ")", ST.Int);
                case "DATENAME": return ("tsql_datename(" + Part(0) + ", " + Date(1) + ")", new ST(K.Str, 30));
                case "DATEADD": return ("tsql_dateadd(" + Part(0) + ", " + P(1).sql + ", " + Date(2) + ")", ST.Date);
                case "DATEDIFF": return ("tsql_datediff(" + Part(0) + ", " + Date(1) + ", " + Date(2) + ")", ST.Int);
                case "ISNUMERIC": return ("tsql_isnumeric(" + P(0).sql + ")", ST.Int);
                case "ISDATE": return ("tsql_isdate(" + P(0).sql + ")", ST.Int);
                case "NEWID": return ("tsql_newid()", new ST(K.Guid));
                case "DB_NAME": return (Lit(eng.Database), new ST(K.Str, 128));
                case "HOST_NAME": case "SUSER_SNAME": case "USER_NAME": case "APP_NAME": return (Lit(name == "HOST_NAME" ? Environment.MachineName : "dbo"), new ST(K.Str, 128));
                case "OBJECT_ID": return ("tsql_object_id(" + Str(P(0)) + ")", ST.Int);
                case "OBJECTPROPERTY": return ("tsql_objectproperty(" + P(0).sql + ", " + Str(P(1)) + ")", ST.Int);
                case "COUNT": return (ps.Count == 1 && ps[0] is ColumnReferenceExpression w && w.ColumnType == ColumnType.Wildcard ? "count(*)" : "count(" + distinct + P(0).sql + ")", ST.Int);
                case "COUNT_BIG": return ("count(" + distinct + P(0).sql + ")", ST.BigInt);
                case "SUM": case "AVG":
                    {
                        var a = P(0); var t = a.t;
                        if (t != null && t.K == K.Decimal) t = new ST(K.Decimal, 0, 38, t.Scale);
                        else if (t != null && t.K < K.Int && t.Integer) t = ST.Int;
                        else if (t != null && !t.Numeric) t = ST.Float;
                        string s = name.ToLowerInvariant() + "(" + distinct + a.sql + ")";
                        return (name == "AVG" && t != null && t.Integer ? "CAST(" + s + " AS INTEGER)" : s, t);
                    }
                case "MAX": case "MIN": { var a = P(0); return (name.ToLowerInvariant() + "(" + distinct + a.sql + ")", a.t); }
            }
            throw new SqlError(195, $"'{f.FunctionName.Value}' is not a recognized built-in function name.");
        }
    }

    static class FunctionCallExt
    {
        public static FunctionCall WithParams(this FunctionCall f, IList<ScalarExpression> ps) { foreach (var p in ps) f.Parameters.Add(p); return f; }
    }
}
