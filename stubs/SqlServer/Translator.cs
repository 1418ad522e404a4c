// SQL Server stand-in: translates T-SQL expressions and queries (parsed by ScriptDom) into SQLite SQL, keeping track of SQL Server types.
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStub;

/// <summary>A column of a result or of a FROM source.</summary>
sealed class OutCol
{
    public string Name, Sql, BaseTable, BaseColumn;
    public SqlType Type = SqlType.Unknown;
    public bool Nullable = true, Identity, Key, Hidden, Updatable;
}

/// <summary>A table, view, derived table or trigger row that a FROM clause brings in.</summary>
sealed class Source
{
    public string Alias, Sql;
    public TableInfo Table;
    public List<OutCol> Cols;
    public string RowPrefix; // "NEW" inside a trigger: columns are NEW."c"
    public string RowTable;  // the trigger's table: an identity is read back from the row, being set after the insert
    public bool Nodes;       // xml.nodes() AS x(c): a json_each over the nodes' XML, c being its "value" column
    public bool Matches(string q) => string.Equals(Alias, q, StringComparison.OrdinalIgnoreCase) || (Table != null && string.Equals(Table.Name, q, StringComparison.OrdinalIgnoreCase));
    public OutCol Col(string name) => Cols.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) && c.Name != "");
    public string Ref(OutCol c) => Nodes ? Translator.Q(Alias) + ".value" : RowPrefix != null && c.Identity
        ? "(SELECT " + Translator.Q(c.Name) + " FROM " + Translator.Q(RowTable) + " WHERE rowid = " + RowPrefix + ".rowid)"
        : (RowPrefix ?? Translator.Q(Alias)) + "." + Translator.Q(c.Name);
}

sealed class Scope
{
    public Scope Parent;
    public List<Source> Sources = new();
    public List<OutCol> Aliases; // select-list names, for ORDER BY
}

readonly record struct X(string Sql, SqlType T);

sealed class Translator
{
    readonly Session S;
    public readonly HashSet<string> Touched = new(StringComparer.OrdinalIgnoreCase);
    public bool Browse;
    int _n;

    public Translator(Session s) { S = s; }

    public static string Q(string id) => "\"" + id.Replace("\"", "\"\"") + "\"";
    public static string Lit(string s) => s == null ? "NULL" : "'" + s.Replace("'", "''") + "'";
    public static SqlError NotServed(TSqlFragment f) => new(40000, "This SQL Server stand-in does not serve " + f.GetType().Name.Replace("Statement", " statements").Replace("Expression", " expressions") + ".", 16);

    static string Text(TSqlFragment f) => f == null ? "" : string.Concat(Enumerable.Range(f.FirstTokenIndex, f.LastTokenIndex - f.FirstTokenIndex + 1).Select(i => f.ScriptTokenStream[i].Text));

    // ---- tables ----

    public static string FullName(SchemaObjectName n) => string.Join(".", n.Identifiers.Select(i => i.Value));

    public (string Sql, TableInfo Info) Table(SchemaObjectName n)
    {
        string db = n.DatabaseIdentifier?.Value, schema = n.SchemaIdentifier?.Value, name = n.BaseIdentifier.Value;
        string sys = null;
        if (string.Equals(schema, "sys", StringComparison.OrdinalIgnoreCase)) sys = "sys_" + name;
        else if (string.Equals(schema, "INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)) sys = "information_schema_" + name;
        else if (name.StartsWith("sys", StringComparison.OrdinalIgnoreCase) && Catalog.SystemViews.ContainsKey(name)) sys = name;
        if (sys != null)
        {
            if (!Catalog.SystemViews.TryGetValue(sys, out var v)) throw new SqlError(208, "Invalid object name '" + FullName(n) + "'.");
            Touched.Add(sys);
            S.EnsureSystemView(sys);
            return ("temp." + Q(sys.ToLowerInvariant()), v.Info);
        }
        string sch = name.StartsWith('#') ? "temp" : db != null && !db.Equals(S.Database, StringComparison.OrdinalIgnoreCase) && !db.Equals("tempdb", StringComparison.OrdinalIgnoreCase) ? S.Attach(db) : "main";
        var t = S.Catalog.Get(name, sch);
        if (t == null) throw new SqlError(208, "Invalid object name '" + FullName(n) + "'.");
        return (sch == "main" ? Q(t.Name) : Q(sch) + "." + Q(t.Name), t);
    }

    public static List<OutCol> ColsOf(TableInfo t) => t.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type, Nullable = c.Nullable, Identity = c.Identity, BaseTable = t.IsView ? null : t.Name, BaseColumn = c.Name, Key = t.UniqueKey?.Contains(c.Name, StringComparer.OrdinalIgnoreCase) == true, Updatable = !c.Identity }).ToList();

    public string From(TableReference r, Scope sc)
    {
        switch (r)
        {
            case NamedTableReference nt:
                {
                    if (S.TriggerRows != null && nt.SchemaObject.SchemaIdentifier == null && S.TriggerRows.TryGetValue(nt.SchemaObject.BaseIdentifier.Value, out var row))
                    {
                        var rt = S.Catalog.Get(row.table);
                        sc.Sources.Add(new Source { Alias = nt.Alias?.Value ?? nt.SchemaObject.BaseIdentifier.Value, Cols = ColsOf(rt), RowPrefix = row.prefix, RowTable = rt.Name });
                        return null;
                    }
                    var (sql, info) = Table(nt.SchemaObject);
                    string alias = nt.Alias?.Value ?? info.Name;
                    sc.Sources.Add(new Source { Alias = alias, Sql = sql, Table = info, Cols = ColsOf(info) });
                    return sql + " AS " + Q(alias);
                }
            case QueryDerivedTable dt:
                {
                    string sql = Query(dt.QueryExpression, sc.Parent, out var cols);
                    string alias = dt.Alias?.Value ?? "__d" + (++_n);
                    var mine = cols.Select(c => new OutCol { Name = c.Name, Type = c.Type }).ToList();
                    if (dt.Columns.Count > 0) for (int i = 0; i < mine.Count && i < dt.Columns.Count; i++) mine[i].Name = dt.Columns[i].Value;
                    sc.Sources.Add(new Source { Alias = alias, Cols = mine });
                    return "(" + sql + ") AS " + Q(alias);
                }
            case QualifiedJoin qj:
                {
                    string a = From(qj.FirstTableReference, sc), b = From(qj.SecondTableReference, sc);
                    string kind = qj.QualifiedJoinType switch { QualifiedJoinType.Inner => " JOIN ", QualifiedJoinType.LeftOuter => " LEFT JOIN ", QualifiedJoinType.RightOuter => " RIGHT JOIN ", _ => " FULL JOIN " };
                    return a + kind + b + " ON " + Bool(qj.SearchCondition, sc);
                }
            case UnqualifiedJoin uj when uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin:
                return From(uj.FirstTableReference, sc) + " CROSS JOIN " + From(uj.SecondTableReference, sc);
            case UnqualifiedJoin uj when uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossApply && uj.SecondTableReference is SchemaObjectFunctionTableReference
                { SchemaObject.BaseIdentifier.Value: "nodes", Parameters.Count: 1, Parameters: [StringLiteral path], Alias: not null, Columns.Count: 1 } fn:
                {
                    // CROSS APPLY t.xmlcol.nodes('xpath') AS x(c): one row for each node, its XML in x.c.
                    string first = From(uj.FirstTableReference, sc);
                    var ids = fn.SchemaObject.Identifiers.Take(fn.SchemaObject.Identifiers.Count - 1).ToList();
                    var col = new ColumnReferenceExpression { MultiPartIdentifier = new MultiPartIdentifier() };
                    foreach (var id in ids) col.MultiPartIdentifier.Identifiers.Add(id);
                    var xml = Column(col, sc);
                    sc.Sources.Add(new Source { Alias = fn.Alias.Value, Nodes = true, Cols = new List<OutCol> { new() { Name = fn.Columns[0].Value, Type = new SqlType(SqlKind.Xml) } } });
                    return first + " JOIN json_each(t_xml_nodes(" + xml.Sql + ", " + Lit(path.Value) + ")) AS " + Q(fn.Alias.Value);
                }
            case JoinParenthesisTableReference jp:
                return "(" + From(jp.Join, sc) + ")";
            default: throw NotServed(r);
        }
    }

    // ---- queries ----

    public string Query(QueryExpression q, Scope outer, out List<OutCol> cols, SqlType[] store = null, bool top = false)
    {
        switch (q)
        {
            case QuerySpecification qs: return Spec(qs, outer, out cols, store, top);
            case QueryParenthesisExpression qp:
                {
                    string inner = Query(qp.QueryExpression, outer, out cols, store, top);
                    string s = "SELECT * FROM (" + inner + ")";
                    return qp.OrderByClause != null ? s + OrderBy(qp.OrderByClause, new Scope { Parent = outer, Aliases = cols }, cols, true) : s;
                }
            case BinaryQueryExpression bq:
                {
                    string a = Branch(bq.FirstQueryExpression, outer, out cols, store);
                    string b = Branch(bq.SecondQueryExpression, outer, out var cols2, store);
                    for (int i = 0; i < cols.Count && i < cols2.Count; i++) if (cols[i].Type.Kind == SqlKind.Unknown) cols[i].Type = cols2[i].Type;
                    string op = bq.BinaryQueryExpressionType switch { BinaryQueryExpressionType.Union => bq.All ? " UNION ALL " : " UNION ", BinaryQueryExpressionType.Except => " EXCEPT ", _ => " INTERSECT " };
                    string s = a + op + b;
                    if (bq.OrderByClause != null) s += OrderBy(bq.OrderByClause, new Scope { Parent = outer, Aliases = cols }, cols, true);
                    return s;
                }
            default: throw NotServed(q);
        }
    }

    string Branch(QueryExpression q, Scope outer, out List<OutCol> cols, SqlType[] store)
    {
        string s = Query(q, outer, out cols, store);
        return q is QuerySpecification { OrderByClause: null, TopRowFilter: null } ? s : "SELECT * FROM (" + s + ")";
    }

    string Spec(QuerySpecification qs, Scope outer, out List<OutCol> cols, SqlType[] store, bool top)
    {
        var sc = new Scope { Parent = outer };
        var from = qs.FromClause?.TableReferences.Select(t => From(t, sc)).Where(t => t != null).ToList();
        cols = Elements(qs.SelectElements, sc);
        if (Browse && top && sc.Sources.Count == 1 && sc.Sources[0].Table is { UniqueKey: not null } bt && qs.GroupByClause == null && qs.UniqueRowFilter != UniqueRowFilter.Distinct)
        {
            var src = sc.Sources[0];
            foreach (var k in bt.UniqueKey)
                if (!cols.Any(c => string.Equals(c.BaseTable, bt.Name, StringComparison.OrdinalIgnoreCase) && string.Equals(c.BaseColumn, k, StringComparison.OrdinalIgnoreCase)))
                {
                    var kc = src.Col(k);
                    var h = Copy(kc, src.Ref(kc)); h.Hidden = true;
                    cols.Add(h);
                }
        }
        if (!Browse || !top) foreach (var c in cols) { c.Key = false; }
        var sb = new System.Text.StringBuilder("SELECT ");
        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
        for (int i = 0; i < cols.Count; i++)
        {
            if (i > 0) sb.Append(", ");
            string e = cols[i].Sql;
            if (store != null && i < store.Length && store[i] != null && store[i].Kind != SqlKind.Unknown) e = "t_store(" + Lit(store[i].ToDecl()) + ", " + e + ")";
            sb.Append(e).Append(" AS ").Append(Q(cols[i].Name == "" ? "__c" + i : cols[i].Name));
        }
        if (from != null && from.Count > 0) sb.Append(" FROM ").Append(string.Join(", ", from));
        if (qs.WhereClause != null) sb.Append(" WHERE ").Append(Bool(qs.WhereClause.SearchCondition, sc));
        if (qs.GroupByClause != null)
            sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g => g is ExpressionGroupingSpecification eg ? Expr(eg.Expression, sc).Sql : throw NotServed(g))));
        if (qs.HavingClause != null) sb.Append(" HAVING ").Append(Bool(qs.HavingClause.SearchCondition, sc));
        if (qs.OrderByClause != null) { sc.Aliases = cols; sb.Append(OrderBy(qs.OrderByClause, sc, cols, false)); }
        if (qs.TopRowFilter != null)
        {
            // TOP ... PERCENT is refused here, while SQL Server serves it and returns that share
            // of the rows, rounded up.
            if (qs.TopRowFilter.Percent) throw new SqlError(40000, "This SQL Server stand-in does not serve TOP ... PERCENT.");
            sb.Append(" LIMIT ").Append(Expr(qs.TopRowFilter.Expression, sc).Sql);
        }
        // An OFFSET ... FETCH clause is refused here, while SQL Server pages the ordered rows with
        // it.
        if (qs.OffsetClause != null) throw NotServed(qs.OffsetClause);
        return sb.ToString();
    }

    public List<OutCol> Elements(IList<SelectElement> elements, Scope sc)
    {
        var cols = new List<OutCol>();
        foreach (var el in elements)
        {
            switch (el)
            {
                case SelectStarExpression star:
                    {
                        string qual = star.Qualifier?.Identifiers.Last().Value;
                        var srcs = sc.Sources.Where(s => qual == null || s.Matches(qual)).ToList();
                        if (qual != null && srcs.Count == 0) throw new SqlError(4104, "The multi-part identifier \"" + string.Join(".", star.Qualifier.Identifiers.Select(i => i.Value)) + "\" could not be bound.");
                        foreach (var s in srcs) foreach (var c in s.Cols.Where(c => !c.Hidden)) cols.Add(Copy(c, s.Ref(c)));
                        break;
                    }
                case SelectScalarExpression se:
                    {
                        var x = Expr(se.Expression, sc);
                        var inner = se.Expression;
                        while (inner is ParenthesisExpression pe) inner = pe.Expression; // SELECT DISTINCT(hostname): the column keeps its name
                        OutCol oc = inner is ColumnReferenceExpression cr && Resolve(cr, sc) is (Source src, OutCol col) ? Copy(col, x.Sql) : new OutCol { Name = "", Sql = x.Sql, Type = x.T };
                        if (se.ColumnName != null) { oc.Name = se.ColumnName.Value; }
                        cols.Add(oc);
                        break;
                    }
                case SelectSetVariable sv:
                    {
                        var x = Expr(sv.Expression, sc);
                        cols.Add(new OutCol { Name = sv.Variable.Name, Sql = x.Sql, Type = x.T });
                        break;
                    }
                default: throw NotServed(el);
            }
        }
        return cols;
    }

    static OutCol Copy(OutCol c, string sql) => new() { Name = c.Name, Sql = sql, Type = c.Type, BaseTable = c.BaseTable, BaseColumn = c.BaseColumn, Nullable = c.Nullable, Identity = c.Identity, Key = c.Key, Updatable = c.Updatable };

    string OrderBy(OrderByClause ob, Scope sc, List<OutCol> cols, bool compound)
    {
        var parts = new List<string>();
        foreach (var el in ob.OrderByElements)
        {
            string e;
            SqlType t = SqlType.Unknown;
            if (el.Expression is IntegerLiteral il) e = il.Value;
            else if (compound && el.Expression is ColumnReferenceExpression cr)
            {
                string name = cr.MultiPartIdentifier.Identifiers.Last().Value;
                int i = cols.FindIndex(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
                if (i < 0) throw new SqlError(207, "Invalid column name '" + name + "'.");
                e = (i + 1).ToString(); t = cols[i].Type;
            }
            else { var x = Expr(el.Expression, sc); e = x.Sql; t = x.T; }
            if (t.IsString && !compound) e += " COLLATE NOCASE";
            parts.Add(e + (el.SortOrder == SortOrder.Descending ? " DESC" : ""));
        }
        return " ORDER BY " + string.Join(", ", parts);
    }

    // ---- column references ----

    (Source, OutCol)? Resolve(ColumnReferenceExpression c, Scope sc)
    {
        var ids = c.MultiPartIdentifier.Identifiers;
        string col = ids[^1].Value, qual = ids.Count >= 2 ? ids[^2].Value : null;
        for (var s = sc; s != null; s = s.Parent)
        {
            (Source, OutCol)? hit = null;
            foreach (var src in s.Sources)
            {
                if (qual != null && !src.Matches(qual)) continue;
                var oc = src.Col(col);
                if (oc == null) continue;
                if (qual != null) return (src, oc);
                // An unqualified name that two sources of one FROM hold is SQL Server's error 209.
                if (hit != null) throw new SqlError(209, "Ambiguous column name '" + col + "'.");
                hit = (src, oc);
            }
            if (hit != null) return hit;
        }
        return null;
    }

    X Column(ColumnReferenceExpression c, Scope sc)
    {
        if (c.ColumnType == ColumnType.Wildcard) return new X("*", SqlType.Int);
        var ids = c.MultiPartIdentifier.Identifiers;
        if (ids.Count == 1 && sc?.Aliases != null)
        {
            var a = sc.Aliases.FirstOrDefault(o => o.Name != "" && string.Equals(o.Name, ids[0].Value, StringComparison.OrdinalIgnoreCase));
            if (a != null) return new X(Q(a.Name), a.Type);
        }
        if (Resolve(c, sc) is (Source src, OutCol oc)) return new X(src.Ref(oc), oc.Type);
        if (ids.Count >= 2) throw new SqlError(4104, "The multi-part identifier \"" + string.Join(".", ids.Select(i => i.Value)) + "\" could not be bound.");
        throw new SqlError(207, "Invalid column name '" + ids[^1].Value + "'.");
    }

    // ---- expressions ----

    static int Rank(SqlType t) => t.Kind switch
    {
        SqlKind.DateTime or SqlKind.SmallDateTime or SqlKind.Date => 100, SqlKind.Float => 90, SqlKind.Real => 89, SqlKind.Decimal => 80, SqlKind.Money => 79, SqlKind.SmallMoney => 78,
        SqlKind.BigInt => 70, SqlKind.Int => 69, SqlKind.SmallInt => 68, SqlKind.TinyInt => 67, SqlKind.Bit => 66, SqlKind.Guid => 50,
        SqlKind.Xml => 41, SqlKind.NText => 40, SqlKind.Text => 39, SqlKind.Image => 38, SqlKind.NVarChar => 30, SqlKind.NChar => 29, SqlKind.VarChar => 28, SqlKind.Char => 27,
        SqlKind.VarBinary => 20, SqlKind.Binary => 19, _ => 0,
    };

    static SqlType Wider(SqlType a, SqlType b) => Rank(b) > Rank(a) ? b : a;

    static SqlType StrType(SqlType t) => t.IsString ? new SqlType(t.Kind is SqlKind.Text ? SqlKind.VarChar : t.Kind is SqlKind.NText or SqlKind.Xml ? SqlKind.NVarChar : t.Kind, t.Kind is SqlKind.Text or SqlKind.NText or SqlKind.Xml ? -1 : t.Length) : SqlType.VarChar;

    public X Expr(ScalarExpression e, Scope sc)
    {
        switch (e)
        {
            case ColumnReferenceExpression c: return Column(c, sc);
            // An integer literal beyond the int range is typed bigint here. SQL Server types such
            // a constant as decimal.
            case IntegerLiteral i: return new X(i.Value, long.TryParse(i.Value, out var l) && l is >= int.MinValue and <= int.MaxValue ? SqlType.Int : SqlType.BigInt);
            case NumericLiteral n:
                {
                    string v = n.Value;
                    int dot = v.IndexOf('.');
                    int scale = dot < 0 ? 0 : v.Length - dot - 1;
                    return new X(v.StartsWith('.') ? "0" + v : v.EndsWith('.') ? v + "0" : v, new SqlType(SqlKind.Decimal, 0, Math.Max(v.Count(char.IsDigit), 1), scale));
                }
            case RealLiteral r: return new X(r.Value, SqlType.Float);
            case MoneyLiteral m: return new X(m.Value.TrimStart('$'), SqlType.Money);
            case StringLiteral s: return new X(Lit(s.Value), new SqlType(s.IsNational ? SqlKind.NVarChar : SqlKind.VarChar, Math.Max(1, s.Value.Length)));
            case NullLiteral: return new X("NULL", SqlType.Unknown);
            case IdentifierLiteral il: return new X(Lit(il.Value), new SqlType(SqlKind.NVarChar, Math.Max(1, il.Value.Length)));
            case BinaryLiteral b: return new X("X'" + (b.Value.Length > 2 ? b.Value[2..] : "") + (b.Value.Length % 2 == 1 ? "0" : "") + "'", new SqlType(SqlKind.VarBinary, Math.Max(1, (b.Value.Length - 2) / 2)));
            case DefaultLiteral: throw new SqlError(40000, "DEFAULT is served only as an inserted value.");
            case VariableReference v: { var t = S.VarType(v.Name); return new X(Session.ParamName(v.Name), t); }
            case GlobalVariableExpression g: return Global(g.Name);
            case ParenthesisExpression p: { var x = Expr(p.Expression, sc); return new X("(" + x.Sql + ")", x.T); }
            case UnaryExpression u:
                {
                    var x = Expr(u.Expression, sc);
                    return u.UnaryExpressionType switch { UnaryExpressionType.Negative => new X("(-" + x.Sql + ")", x.T), UnaryExpressionType.Positive => x, _ => new X("(~" + x.Sql + ")", x.T) };
                }
            case BinaryExpression be: return Binary(be, sc);
            case FunctionCall f: return Function(f, sc);
            case LeftFunctionCall lf: { var a = Expr(lf.Parameters[0], sc); return new X("t_left(" + a.Sql + ", " + Expr(lf.Parameters[1], sc).Sql + ")", StrType(a.T)); }
            case RightFunctionCall rf: { var a = Expr(rf.Parameters[0], sc); return new X("t_right(" + a.Sql + ", " + Expr(rf.Parameters[1], sc).Sql + ")", StrType(a.T)); }
            case CastCall cc: return Convert(cc.DataType, cc.Parameter, null, sc);
            case ConvertCall cv: return Convert(cv.DataType, cv.Parameter, cv.Style, sc);
            case TryCastCall tc: return Convert(tc.DataType, tc.Parameter, null, sc, tryOnly: true);
            case TryConvertCall tv: return Convert(tv.DataType, tv.Parameter, tv.Style, sc, tryOnly: true);
            case CoalesceExpression ce:
                {
                    var xs = ce.Expressions.Select(x => Expr(x, sc)).ToList();
                    return new X("coalesce(" + string.Join(", ", xs.Select(x => x.Sql)) + ")", xs.Select(x => x.T).Aggregate(Wider));
                }
            case NullIfExpression ni: { var a = Expr(ni.FirstExpression, sc); return new X("nullif(" + a.Sql + ", " + Expr(ni.SecondExpression, sc).Sql + ")", a.T); }
            case IIfCall ii:
                {
                    var a = Expr(ii.ThenExpression, sc); var b = Expr(ii.ElseExpression, sc);
                    return new X("(CASE WHEN " + Bool(ii.Predicate, sc) + " THEN " + a.Sql + " ELSE " + b.Sql + " END)", Wider(a.T, b.T));
                }
            case SearchedCaseExpression sce:
                {
                    var sb = new System.Text.StringBuilder("(CASE");
                    SqlType t = SqlType.Unknown;
                    foreach (var w in sce.WhenClauses) { var x = Expr(w.ThenExpression, sc); t = Wider(t, x.T); sb.Append(" WHEN ").Append(Bool(w.WhenExpression, sc)).Append(" THEN ").Append(x.Sql); }
                    if (sce.ElseExpression != null) { var x = Expr(sce.ElseExpression, sc); t = Wider(t, x.T); sb.Append(" ELSE ").Append(x.Sql); }
                    return new X(sb.Append(" END)").ToString(), t);
                }
            case SimpleCaseExpression sie:
                {
                    var input = Expr(sie.InputExpression, sc);
                    var sb = new System.Text.StringBuilder("(CASE");
                    SqlType t = SqlType.Unknown;
                    foreach (var w in sie.WhenClauses)
                    {
                        var x = Expr(w.ThenExpression, sc); t = Wider(t, x.T);
                        sb.Append(" WHEN ").Append(Compare(input, "=", Expr(w.WhenExpression, sc))).Append(" THEN ").Append(x.Sql);
                    }
                    if (sie.ElseExpression != null) { var x = Expr(sie.ElseExpression, sc); t = Wider(t, x.T); sb.Append(" ELSE ").Append(x.Sql); }
                    return new X(sb.Append(" END)").ToString(), t);
                }
            case ScalarSubquery sq: return Subquery(sq.QueryExpression, sc);
            case ParameterlessCall pc:
                return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? new X("getdate()", SqlType.DateTime) : new X(Lit(pc.ParameterlessCallType == ParameterlessCallType.SystemUser ? S.Login : "dbo"), new SqlType(SqlKind.NVarChar, 128));
            default: throw NotServed(e);
        }
    }

    X Subquery(QueryExpression q, Scope sc)
    {
        if (q is QuerySpecification { ForClause: XmlForClause } qs)
        {
            // FOR XML PATH('') over one unnamed column: the rows' values joined, as the usual string-aggregation idiom.
            qs.ForClause = null;
            string inner = Query(qs, sc, out var cols);
            return new X("(SELECT group_concat(" + Q(cols[0].Name == "" ? "__c0" : cols[0].Name) + ", '') FROM (" + inner + "))", new SqlType(SqlKind.NVarChar, -1));
        }
        string sql = Query(q, sc, out var c);
        return new X("(" + sql + ")", c.Count > 0 ? c[0].Type : SqlType.Unknown);
    }

    X Global(string name)
    {
        switch (name.ToUpperInvariant())
        {
            // @@IDENTITY and SCOPE_IDENTITY() (see the SCOPE_IDENTITY case) read the same session
            // value here. In SQL Server they differ: @@IDENTITY also sees identities made by
            // triggers, and SCOPE_IDENTITY() sees only the current scope.
            case "@@IDENTITY": return new X(S.LastIdentity?.ToString() ?? "NULL", new SqlType(SqlKind.Decimal, 0, 38, 0));
            case "@@ROWCOUNT": return new X(S.RowCount.ToString(), SqlType.Int);
            case "@@ERROR": return new X(S.LastError.ToString(), SqlType.Int);
            case "@@TRANCOUNT": return new X(S.TranCount.ToString(), SqlType.Int);
            case "@@SPID": return new X(S.Spid.ToString(), SqlType.Int);
            // @@FETCH_STATUS is fixed at -1 here. SQL Server reports the outcome of the session's
            // last FETCH, 0 on success.
            case "@@FETCH_STATUS": return new X("-1", SqlType.Int);
            // @@DATEFIRST and @@LANGUAGE give fixed values here, whatever SET DATEFIRST or SET
            // LANGUAGE the session ran. SQL Server reflects those settings.
            case "@@DATEFIRST": return new X("7", SqlType.Int);
            case "@@VERSION": return new X(Lit(Server.Version), new SqlType(SqlKind.NVarChar, 300));
            case "@@SERVERNAME": return new X(Lit(S.ServerName), new SqlType(SqlKind.NVarChar, 128));
            case "@@LANGUAGE": return new X(Lit("us_english"), new SqlType(SqlKind.NVarChar, 128));
            default: throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");
        }
    }

    X Binary(BinaryExpression be, Scope sc)
    {
        var a = Expr(be.FirstExpression, sc);
        var b = Expr(be.SecondExpression, sc);
        switch (be.BinaryExpressionType)
        {
            case BinaryExpressionType.Add:
                if ((a.T.IsString || a.T.Kind == SqlKind.Unknown) && (b.T.IsString || b.T.Kind == SqlKind.Unknown) && (a.T.IsString || b.T.IsString))
                    return new X("(" + a.Sql + " || " + b.Sql + ")", StrType(Wider(a.T, b.T)));
                if (a.T.IsDate && !b.T.IsDate) return new X("t_dateadd('day', " + b.Sql + ", " + a.Sql + ")", a.T);
                if (b.T.IsDate && !a.T.IsDate) return new X("t_dateadd('day', " + a.Sql + ", " + b.Sql + ")", b.T);
                if (a.T.IsNumber && b.T.IsNumber) return new X("(" + a.Sql + " + " + b.Sql + ")", Wider(a.T, b.T));
                return new X("t_add(" + a.Sql + ", " + b.Sql + ")", a.T.Kind == SqlKind.Unknown ? b.T : a.T);
            case BinaryExpressionType.Subtract:
                if (a.T.IsDate && !b.T.IsDate) return new X("t_dateadd('day', -(" + b.Sql + "), " + a.Sql + ")", a.T);
                // Subtracting one date from another gives a float count of days here. In SQL
                // Server, datetime minus datetime gives a datetime.
                if (a.T.IsDate && b.T.IsDate) return new X("(julianday(" + a.Sql + ") - julianday(" + b.Sql + "))", SqlType.Float);
                return new X("(" + Num(a) + " - " + Num(b) + ")", Wider(a.T, b.T));
            case BinaryExpressionType.Multiply: return new X("(" + Num(a) + " * " + Num(b) + ")", Wider(a.T, b.T));
            case BinaryExpressionType.Divide:
                return new X("(" + Num(a) + " / t_nz(" + Num(b) + "))", Wider(a.T, b.T));
            case BinaryExpressionType.Modulo: return new X("(" + Num(a) + " % t_nz(" + Num(b) + "))", Wider(a.T, b.T));
            case BinaryExpressionType.BitwiseAnd: return new X("(" + a.Sql + " & " + b.Sql + ")", Wider(a.T, b.T));
            case BinaryExpressionType.BitwiseOr: return new X("(" + a.Sql + " | " + b.Sql + ")", Wider(a.T, b.T));
            case BinaryExpressionType.BitwiseXor: return new X("t_bitxor(" + a.Sql + ", " + b.Sql + ")", Wider(a.T, b.T));
            default: throw NotServed(be);
        }
    }

    static string Num(X x) => x.T.IsString ? "t_num(" + x.Sql + ")" : x.Sql;

    /// <summary>CAST and CONVERT; TRY_CAST and TRY_CONVERT (tryOnly) give NULL where the conversion fails.</summary>
    X Convert(DataTypeReference dt, ScalarExpression arg, ScalarExpression style, Scope sc, bool tryOnly = false)
    {
        var t = TypeOf(dt, forConvert: true);
        var x = Expr(arg, sc);
        string st = style == null ? "0" : Expr(style, sc).Sql;
        return new X((tryOnly ? "t_tryconvert(" : "t_convert(") + Lit(t.ToDecl()) + ", " + x.Sql + ", " + st + ", " + Lit(x.T.ToDecl()) + ")", t);
    }

    /// <summary>A T-SQL data type reference as a SqlType; CONVERT(VARCHAR, x) has length 30.</summary>
    public static SqlType TypeOf(DataTypeReference dt, bool forConvert = false)
    {
        string name = dt.Name.BaseIdentifier.Value;
        var ps = (dt as ParameterizedDataTypeReference)?.Parameters;
        int a = 0, b = 0;
        bool has = ps != null && ps.Count > 0;
        if (has) { a = ps[0] is MaxLiteral || ps[0].Value.Equals("MAX", StringComparison.OrdinalIgnoreCase) ? -1 : int.Parse(ps[0].Value); if (ps.Count > 1) b = int.Parse(ps[1].Value); }
        var t = SqlType.Parse(name);
        if (t.Kind == SqlKind.Unknown) throw new SqlError(2715, "Column, parameter, or variable: Cannot find data type " + name + ".");
        if (!has && forConvert && t.Kind is SqlKind.VarChar or SqlKind.NVarChar or SqlKind.Char or SqlKind.NChar or SqlKind.VarBinary or SqlKind.Binary) return new SqlType(t.Kind, 30);
        return SqlType.Make(t.Kind, name, a, b, has);
    }

    static string PartName(ScalarExpression e) => e switch
    {
        ColumnReferenceExpression c => c.MultiPartIdentifier.Identifiers.Last().Value,
        Literal s => s.Value,
        _ => throw new SqlError(155, "The datepart is not valid."),
    };

    X Function(FunctionCall f, Scope sc)
    {
        string name = f.FunctionName.Value.ToUpperInvariant();
        var ps = f.Parameters;
        X P(int i) => Expr(ps[i], sc);
        string Args(int from = 0) => string.Join(", ", ps.Skip(from).Select(p => Expr(p, sc).Sql));
        void N(int min, int max) { if (ps.Count < min || ps.Count > max) throw new SqlError(174, "The " + f.FunctionName.Value.ToLowerInvariant() + " function requires " + min + " argument(s)."); }
        var str = new SqlType(SqlKind.VarChar, 8000);
        if (f.FunctionName.Value == "value" && ps.Count == 2 && ps[0] is StringLiteral xpath && ps[1] is StringLiteral type && XmlTarget(f.CallTarget, sc) is var (xml, node))
        {
            // xml.value('xpath', 'type')
            var t = SqlType.Parse(type.Value);
            if (t.Kind == SqlKind.Unknown) throw new SqlError(2715, "Column, parameter, or variable: Cannot find data type " + type.Value + ".");
            return new X("t_xml_value(" + xml + ", " + Lit(xpath.Value) + ", " + Lit(t.ToDecl()) + ", " + (node ? 1 : 0) + ")", t);
        }
        if (f.CallTarget == null || f.CallTarget is MultiPartIdentifierCallTarget)
        {
            switch (name)
            {
                case "ISNULL": { N(2, 2); var a = P(0); var b = P(1); return new X("ifnull(" + a.Sql + ", " + b.Sql + ")", a.T.Kind == SqlKind.Unknown ? b.T : a.T); }
                // SYSDATETIME is typed datetime here. SQL Server returns datetime2(7) for it.
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": N(0, 0); return new X("getdate()", SqlType.DateTime);
                case "GETUTCDATE": case "SYSUTCDATETIME": N(0, 0); return new X("getutcdate()", SqlType.DateTime);
                // The result is always typed datetime here. SQL Server's DATEADD returns the type
                // of its date argument, so a date stays a date.
                case "DATEADD": N(3, 3); return new X("t_dateadd(" + Lit(PartName(ps[0])) + ", " + P(1).Sql + ", " + P(2).Sql + ")", SqlType.DateTime);
                case "DATEDIFF": N(3, 3); return new X("t_datediff(" + Lit(PartName(ps[0])) + ", " + P(1).Sql + ", " + P(2).Sql + ")", SqlType.Int);
                case "DATEPART": N(2, 2); return new X("t_datepart(" + Lit(PartName(ps[0])) + ", " + P(1).Sql + ")", SqlType.Int);
                case "DATENAME": N(2, 2); return new X("t_datename(" + Lit(PartName(ps[0])) + ", " + P(1).Sql + ")", new SqlType(SqlKind.NVarChar, 30));
                case "YEAR": case "MONTH": case "DAY": N(1, 1); return new X("t_datepart(" + Lit(name.ToLowerInvariant()) + ", " + P(0).Sql + ")", SqlType.Int);
                case "LEN": N(1, 1); return new X("t_len(" + P(0).Sql + ")", SqlType.Int);
                case "DATALENGTH": N(1, 1); return new X("t_datalength(" + P(0).Sql + ")", SqlType.Int);
                case "SUBSTRING": { N(3, 3); var a = P(0); return new X("t_substring(" + a.Sql + ", " + P(1).Sql + ", " + P(2).Sql + ")", a.T.IsBinary ? a.T : StrType(a.T)); }
                case "CHARINDEX": N(2, 3); return new X("t_charindex(" + P(0).Sql + ", " + P(1).Sql + ", " + (ps.Count > 2 ? P(2).Sql : "NULL") + ")", SqlType.Int);
                case "LTRIM": case "RTRIM": { N(1, 1); var a = P(0); return new X(name.ToLowerInvariant() + "(" + a.Sql + ", ' ')", StrType(a.T)); }
                case "TRIM": { N(1, 1); var a = P(0); return new X("trim(" + a.Sql + ", ' ')", StrType(a.T)); }
                case "UPPER": case "LOWER": { N(1, 1); var a = P(0); return new X(name.ToLowerInvariant() + "(" + a.Sql + ")", StrType(a.T)); }
                case "REPLACE": { N(3, 3); var a = P(0); return new X("replace(" + Args() + ")", StrType(a.T)); }
                case "REPLICATE": N(2, 2); return new X("t_replicate(" + Args() + ")", str);
                case "SPACE": N(1, 1); return new X("t_space(" + Args() + ")", str);
                case "REVERSE": { N(1, 1); var a = P(0); return new X("t_reverse(" + a.Sql + ")", StrType(a.T)); }
                case "STUFF": { N(4, 4); var a = P(0); return new X("t_stuff(" + Args() + ")", StrType(a.T)); }
                case "STR": N(1, 3); return new X("t_str(" + P(0).Sql + ", " + (ps.Count > 1 ? P(1).Sql : "10") + ", " + (ps.Count > 2 ? P(2).Sql : "0") + ")", new SqlType(SqlKind.VarChar, 30));
                case "CONCAT": return new X("(" + string.Join(" || ", ps.Select(p => "ifnull(" + Expr(p, sc).Sql + ", '')")) + ")", str);
                case "ABS": { N(1, 1); var a = P(0); return new X("abs(" + Num(a) + ")", a.T); }
                case "ROUND": { N(2, 3); var a = P(0); return new X("t_round(" + a.Sql + ", " + P(1).Sql + ", " + (ps.Count > 2 ? P(2).Sql : "0") + ")", a.T.IsString ? SqlType.Float : a.T); }
                case "FLOOR": case "CEILING": { N(1, 1); var a = P(0); return new X("t_" + name.ToLowerInvariant() + "(" + a.Sql + ")", a.T.IsString ? SqlType.Float : a.T); }
                case "POWER": { N(2, 2); var a = P(0); return new X("t_power(" + Args() + ")", a.T.IsInteger ? SqlType.Int : SqlType.Float); }
                case "SQRT": N(1, 1); return new X("t_sqrt(" + Args() + ")", SqlType.Float);
                case "SIGN": N(1, 1); return new X("t_sign(" + Args() + ")", SqlType.Int);
                case "CHAR": N(1, 1); return new X("t_char(" + Args() + ")", new SqlType(SqlKind.Char, 1));
                case "NCHAR": N(1, 1); return new X("char(" + Args() + ")", new SqlType(SqlKind.NChar, 1));
                case "ASCII": N(1, 1); return new X("t_ascii(" + Args() + ")", SqlType.Int);
                case "UNICODE": N(1, 1); return new X("unicode(" + Args() + ")", SqlType.Int);
                case "FORMAT": { N(2, 3); var v = P(0); return new X("t_format(" + v.Sql + ", " + P(1).Sql + ", " + (ps.Count > 2 ? P(2).Sql : "NULL") + ", " + (v.T.IsDate ? 1 : 0) + ")", new SqlType(SqlKind.NVarChar, 4000)); }
                case "HASHBYTES": { N(2, 2); var v = P(1); return new X("t_hashbytes(" + P(0).Sql + ", " + v.Sql + ", " + (v.T.IsUnicode ? 1 : 0) + ")", new SqlType(SqlKind.VarBinary, 8000)); }
                case "NEWID": N(0, 0); return new X("t_newid()", SqlType.Guid);
                case "ISNUMERIC": N(1, 1); return new X("t_isnumeric(" + Args() + ")", SqlType.Int);
                case "ISDATE": N(1, 1); return new X("t_isdate(" + Args() + ")", SqlType.Int);
                case "OBJECT_ID": N(1, 2); return new X("t_object_id(" + Args() + ")", SqlType.Int);
                // DB_NAME ignores any database id passed and gives the current name. SQL Server
                // gives the name of the database with that id.
                case "DB_NAME": N(0, 1); return new X("t_db_name()", new SqlType(SqlKind.NVarChar, 128));
                case "ASSEMBLYPROPERTY": N(2, 2); return new X("NULL", new SqlType(SqlKind.NVarChar, 128)); // no CLR assemblies are kept
                // DB_ID always gives 1, with or without a name. SQL Server gives the id of the
                // current or named database.
                case "DB_ID": N(0, 1); return new X("1", SqlType.Int);
                case "SERVERPROPERTY":
                    {
                        N(1, 1);
                        string prop = (ps[0] as StringLiteral)?.Value ?? throw new SqlError(40000, "This SQL Server stand-in serves SERVERPROPERTY with a literal name only.");
                        // Only ProductVersion gets a value here; every other property name gives
                        // NULL. SQL Server answers many more, such as Edition and ProductLevel.
                        return new X(prop.Equals("ProductVersion", StringComparison.OrdinalIgnoreCase) ? Lit(Server.ProductVersion) : "NULL", new SqlType(SqlKind.NVarChar, 128));
                    }
                // The optional second argument, a database id in SQL Server, is accepted by N but
                // not used in the lookup.
                case "OBJECT_NAME": N(1, 2); S.EnsureSystemView("sysobjects"); return new X("(SELECT name FROM temp.sysobjects WHERE id = " + P(0).Sql + ")", new SqlType(SqlKind.NVarChar, 128));
                case "COL_NAME": N(2, 2); S.EnsureSystemView("syscolumns"); return new X("(SELECT name FROM temp.syscolumns WHERE id = " + P(0).Sql + " AND colid = " + P(1).Sql + ")", new SqlType(SqlKind.NVarChar, 128));
                case "ROW_NUMBER": case "RANK": case "DENSE_RANK": N(0, 0); return new X(name.ToLowerInvariant() + "()" + Over(f.OverClause, sc), SqlType.BigInt);
                case "SCOPE_IDENTITY": N(0, 0); return new X(S.LastIdentity?.ToString() ?? "NULL", new SqlType(SqlKind.Decimal, 0, 38, 0));
                case "IDENT_CURRENT": N(1, 1); return new X("(SELECT cur FROM __tsql_identity WHERE tbl = " + P(0).Sql + ")", new SqlType(SqlKind.Decimal, 0, 38, 0));
                // These always give dbo, and USER_NAME ignores a user id argument. SQL Server
                // gives the current or given database user's name.
                case "USER_NAME": case "CURRENT_USER": return new X(Lit("dbo"), new SqlType(SqlKind.NVarChar, 128));
                case "SUSER_SNAME": case "SUSER_NAME": case "SYSTEM_USER": return new X(Lit(S.Login), new SqlType(SqlKind.NVarChar, 128));
                case "HOST_NAME": return new X(Lit(Environment.MachineName), new SqlType(SqlKind.NVarChar, 128));
                // APP_NAME is a fixed string here. SQL Server returns the application name that
                // the client set for the connection.
                case "APP_NAME": return new X(Lit(".Net SqlClient Data Provider"), new SqlType(SqlKind.NVarChar, 128));
                case "COUNT": case "COUNT_BIG":
                    {
                        string d = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
                        return new X("count(" + d + (ps.Count == 0 ? "*" : P(0).Sql) + ")" + Over(f.OverClause, sc), name == "COUNT" ? SqlType.Int : SqlType.BigInt);
                    }
                case "SUM": case "AVG": case "MIN": case "MAX":
                    {
                        N(1, 1);
                        string d = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
                        var a = P(0);
                        string arg = d + Num(a) + (a.T.IsString && name is "MIN" or "MAX" ? " COLLATE NOCASE" : "");
                        if (name == "AVG" && a.T.IsInteger) return new X("CAST(avg(" + arg + ") AS INTEGER)", a.T.Kind == SqlKind.BigInt ? SqlType.BigInt : SqlType.Int);
                        if (name == "SUM" && a.T.Kind is SqlKind.SmallInt or SqlKind.TinyInt or SqlKind.Bit) return new X("sum(" + arg + ")", SqlType.Int);
                        if (name is "MIN" or "MAX" && a.T.IsString) arg = d + a.Sql + " COLLATE NOCASE";
                        return new X(name.ToLowerInvariant() + "(" + arg + ")" + Over(f.OverClause, sc), name is "SUM" or "AVG" && a.T.Kind == SqlKind.Decimal ? new SqlType(SqlKind.Decimal, 0, 38, a.T.Scale) : a.T);
                    }
            }
            if (S.Routines.TryGetValue(f.FunctionName.Value, out var fn))
                return new X(Q(fn.Name) + "(" + Args() + ")", fn.Returns);
        }
        throw new SqlError(195, "'" + f.FunctionName.Value + "' is not a recognized built-in function name.");
    }

    /// <summary>What an xml method is called on: a column (or the column of a nodes() row) or an expression such as CAST(... AS xml).</summary>
    (string Sql, bool Node)? XmlTarget(CallTarget target, Scope sc)
    {
        switch (target)
        {
            case ExpressionCallTarget et: return (Expr(et.Expression, sc).Sql, false);
            case MultiPartIdentifierCallTarget mt:
                {
                    var col = new ColumnReferenceExpression { MultiPartIdentifier = mt.MultiPartIdentifier };
                    if (Resolve(col, sc) is not (Source src, OutCol oc)) return null;
                    return (src.Ref(oc), src.Nodes);
                }
            default: return null;
        }
    }

    string Over(OverClause oc, Scope sc)
    {
        if (oc == null) return "";
        var parts = new List<string>();
        if (oc.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", oc.Partitions.Select(p => Expr(p, sc).Sql)));
        if (oc.OrderByClause != null) parts.Add(OrderBy(oc.OrderByClause, sc, null, false).Trim());
        return " OVER (" + string.Join(" ", parts) + ")";
    }

    // ---- predicates ----

    /// <summary>A comparison with SQL Server's conversions: dates from strings, numbers from strings, case-insensitive text.</summary>
    public static string Compare(X a, string op, X b)
    {
        string l = a.Sql, r = b.Sql;
        if (a.T.IsDate && !b.T.IsDate && b.T.Kind != SqlKind.Unknown) r = "t_todt(" + r + ")";
        else if (b.T.IsDate && !a.T.IsDate && a.T.Kind != SqlKind.Unknown) l = "t_todt(" + l + ")";
        else if (a.T.Kind == SqlKind.Bit && b.T.IsString) r = "t_store('BIT', " + r + ")";
        else if (b.T.Kind == SqlKind.Bit && a.T.IsString) l = "t_store('BIT', " + l + ")";
        else if (a.T.IsNumber && b.T.IsString) r = "t_num(" + r + ")";
        else if (b.T.IsNumber && a.T.IsString) l = "t_num(" + l + ")";
        else if (a.T.IsString && b.T.IsString || a.T.IsString && b.T.Kind == SqlKind.Unknown || b.T.IsString && a.T.Kind == SqlKind.Unknown) l += " COLLATE NOCASE";
        else if (a.T.Kind == SqlKind.Guid || b.T.Kind == SqlKind.Guid) l += " COLLATE NOCASE";
        return l + " " + op + " " + r;
    }

    public string Bool(BooleanExpression b, Scope sc)
    {
        switch (b)
        {
            case BooleanComparisonExpression c:
                {
                    string op = c.ComparisonType switch
                    {
                        BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<",
                        BooleanComparisonType.GreaterThanOrEqualTo or BooleanComparisonType.NotLessThan => ">=",
                        BooleanComparisonType.LessThanOrEqualTo or BooleanComparisonType.NotGreaterThan => "<=", _ => "<>",
                    };
                    return Compare(Expr(c.FirstExpression, sc), op, Expr(c.SecondExpression, sc));
                }
            case BooleanBinaryExpression bb: return "(" + Bool(bb.FirstExpression, sc) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression, sc) + ")";
            case BooleanNotExpression n: return "NOT (" + Bool(n.Expression, sc) + ")";
            case BooleanParenthesisExpression p: return "(" + Bool(p.Expression, sc) + ")";
            case BooleanIsNullExpression isn: return Expr(isn.Expression, sc).Sql + (isn.IsNot ? " IS NOT NULL" : " IS NULL");
            case BooleanTernaryExpression t:
                {
                    var x = Expr(t.FirstExpression, sc); var lo = Expr(t.SecondExpression, sc); var hi = Expr(t.ThirdExpression, sc);
                    string s = "(" + Compare(x, ">=", lo) + " AND " + Compare(x, "<=", hi) + ")";
                    return t.TernaryExpressionType == BooleanTernaryExpressionType.Between ? s : "NOT " + s;
                }
            case LikePredicate lp:
                {
                    string s = Expr(lp.FirstExpression, sc).Sql + (lp.NotDefined ? " NOT LIKE " : " LIKE ") + Expr(lp.SecondExpression, sc).Sql;
                    return lp.EscapeExpression != null ? s + " ESCAPE " + Expr(lp.EscapeExpression, sc).Sql : s;
                }
            case InPredicate ip:
                {
                    var x = Expr(ip.Expression, sc);
                    string not = ip.NotDefined ? " NOT IN " : " IN ";
                    if (ip.Subquery != null) return x.Sql + (x.T.IsString ? " COLLATE NOCASE" : "") + not + "(" + Query(ip.Subquery.QueryExpression, sc, out _) + ")";
                    var vals = ip.Values.Select(v => Expr(v, sc)).ToList();
                    string l = x.Sql;
                    if (x.T.IsString && vals.All(v => v.T.IsString || v.T.Kind == SqlKind.Unknown)) l += " COLLATE NOCASE";
                    var items = vals.Select(v => x.T.IsDate && !v.T.IsDate ? "t_todt(" + v.Sql + ")" : x.T.IsNumber && v.T.IsString ? "t_num(" + v.Sql + ")" : v.Sql);
                    if (x.T.IsString && vals.Any(v => v.T.IsNumber)) l = "t_num(" + x.Sql + ")";
                    return l + not + "(" + string.Join(", ", items) + ")";
                }
            case ExistsPredicate ep: return "EXISTS (" + Query(ep.Subquery.QueryExpression, sc, out _) + ")";
            default: throw NotServed(b);
        }
    }
}
