// SQL Server stand-in: INSERT, UPDATE, DELETE and SELECT INTO, with identity columns, defaults and OUTPUT INSERTED.
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStub;

/// <summary>
/// Carries out SQL Server INSERT, UPDATE, DELETE and SELECT INTO on SQLite, filling identities and
/// T-SQL defaults and reading back OUTPUT rows for INSERT. Where it does less than SQL Server is
/// noted at the line concerned.
/// </summary>
static class Dml
{
    static string Q(string s) => Translator.Q(s);

    // The empty binary literal (0x) is stored as it is: a function's empty blob result would become NULL in SQLite.
    static string Store(ColInfo c, string sql) => sql == "X''" && c.Type.IsBinary ? sql : "t_store(" + Translator.Lit(c.Type.ToDecl()) + ", " + sql + ")";

    /// <summary>A column's default (kept as T-SQL text) translated to SQLite.</summary>
    static string Default(Translator tr, ColInfo c)
    {
        if (c.Default == null) return "NULL";
        var e = new TSql160Parser(true).ParseExpression(new StringReader(c.Default), out var errors);
        if (errors.Count > 0) throw new SqlError(102, "Incorrect syntax in the default of column '" + c.Name + "'.");
        return Store(c, tr.Expr(e, new Scope()).Sql);
    }

    public static object Compound(AssignmentKind k, object cur, object v)
    {
        if (cur == null || v == null) return null;
        if (k == AssignmentKind.AddEquals && (cur is string || v is string)) return Functions.Text(cur) + Functions.Text(v);
        var a = Functions.Number(cur); var b = Functions.Number(v);
        if (a is long x && b is long y)
            return k switch { AssignmentKind.AddEquals => x + y, AssignmentKind.SubtractEquals => x - y, AssignmentKind.MultiplyEquals => x * y, AssignmentKind.DivideEquals => x / y, AssignmentKind.ModEquals => x % y, AssignmentKind.BitwiseAndEquals => x & y, AssignmentKind.BitwiseOrEquals => x | y, _ => x ^ y };
        double p = Convert.ToDouble(a), q = Convert.ToDouble(b);
        return k switch { AssignmentKind.AddEquals => p + q, AssignmentKind.SubtractEquals => p - q, AssignmentKind.MultiplyEquals => p * q, AssignmentKind.DivideEquals => p / q, _ => p % q };
    }

    static string CompoundSql(AssignmentKind k, string col, string v) => k switch
    {
        AssignmentKind.Equals => v, AssignmentKind.AddEquals => "t_add(" + col + ", " + v + ")", AssignmentKind.SubtractEquals => "(" + col + " - " + v + ")",
        AssignmentKind.MultiplyEquals => "(" + col + " * " + v + ")", AssignmentKind.DivideEquals => "(" + col + " / " + v + ")", AssignmentKind.ModEquals => "(" + col + " % " + v + ")",
        AssignmentKind.BitwiseAndEquals => "(" + col + " & " + v + ")", AssignmentKind.BitwiseOrEquals => "(" + col + " | " + v + ")", _ => "t_bitxor(" + col + ", " + v + ")",
    };

    static (string sql, TableInfo t, string alias) Target(Translator tr, TableReference target)
    {
        if (target is not NamedTableReference nt) throw Translator.NotServed(target);
        var (sql, t) = tr.Table(nt.SchemaObject);
        if (t.Schema == "temp" && Catalog.SystemViews.ContainsKey(t.Name)) throw new SqlError(259, "Ad hoc updates to system catalogs are not allowed.");
        return (sql, t, nt.Alias?.Value ?? t.Name);
    }

    public static void Insert(Session s, InsertStatement ins, Output o)
    {
        var spec = ins.InsertSpecification;
        var tr = new Translator(s);
        var (tsql, t, _) = Target(tr, spec.Target);
        var cols = spec.Columns.Count > 0
            ? spec.Columns.Select(c => t.Col(c.MultiPartIdentifier.Identifiers.Last().Value) ?? throw new SqlError(207, "Invalid column name '" + c.MultiPartIdentifier.Identifiers.Last().Value + "'.")).ToList()
            : t.Cols.Where(c => !c.Identity).ToList();
        var idc = t.IdentityCol;
        if (idc != null && cols.Contains(idc) && !s.IdentityInsert(t.Name))
            throw new SqlError(544, "Cannot insert explicit value for identity column in table '" + t.Name + "' when IDENTITY_INSERT is set to OFF.");
        var defaults = t.Cols.Where(c => !cols.Contains(c) && c.Default != null).ToList();
        var names = cols.Concat(defaults).Select(c => Q(c.Name)).ToList();
        string body;
        switch (spec.InsertSource)
        {
            case ValuesInsertSource vs when vs.IsDefaultValues:
                body = names.Count == 0 ? "DEFAULT VALUES" : "VALUES (" + string.Join(", ", defaults.Select(d => Default(tr, d))) + ")";
                break;
            case ValuesInsertSource vs:
                {
                    var rows = new List<string>();
                    foreach (var row in vs.RowValues)
                    {
                        if (row.ColumnValues.Count != cols.Count)
                            throw new SqlError(row.ColumnValues.Count > cols.Count ? 110 : 109, "There are " + (row.ColumnValues.Count > cols.Count ? "fewer" : "more") + " columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.", 15);
                        var vals = row.ColumnValues.Select((v, i) => v is DefaultLiteral ? Default(tr, cols[i]) : Store(cols[i], tr.Expr(v, new Scope()).Sql)).Concat(defaults.Select(d => Default(tr, d)));
                        rows.Add("(" + string.Join(", ", vals) + ")");
                    }
                    body = "VALUES " + string.Join(", ", rows);
                    break;
                }
            case SelectInsertSource ss:
                {
                    body = tr.Query(ss.Select, null, out var qcols, cols.Select(c => c.Type).ToArray());
                    if (qcols.Count != cols.Count) throw new SqlError(120, "The select list for the INSERT statement contains " + (qcols.Count < cols.Count ? "fewer" : "more") + " items than the insert list. The number of SELECT values must match the number of INSERT columns.", 15);
                    if (defaults.Count > 0) body = "SELECT __s.*, " + string.Join(", ", defaults.Select(d => Default(tr, d))) + " FROM (" + body + ") AS __s";
                    break;
                }
            // INSERT ... EXEC and other sources are refused, while SQL Server accepts them.
            default: throw Translator.NotServed(spec.InsertSource);
        }
        s.Touch(tr);
        long before = spec.OutputClause != null ? Convert.ToInt64(s.Value("SELECT coalesce(max(rowid), 0) FROM " + tsql)) : 0;
        int n = s.Run("INSERT INTO " + tsql + (names.Count > 0 ? " (" + string.Join(", ", names) + ") " : " ") + body);
        if (idc != null && n > 0) s.LastIdentity = Convert.ToInt64(s.Value("SELECT " + Q(idc.Name) + " FROM " + tsql + " WHERE rowid = last_insert_rowid()"));
        s.RowCount = n;
        // Only a plain OUTPUT clause on INSERT gives rows. OUTPUT ... INTO is ignored, as are
        // OUTPUT clauses on UPDATE and DELETE, which SQL Server carries out.
        if (spec.OutputClause != null) Output(s, tr, spec.OutputClause, t, tsql, "INSERTED", "rowid > " + before, o);
        o?.Done(TokenWriter.CmdInsert, s.NoCount ? null : n);
    }

    /// <summary>OUTPUT INSERTED.x: the rows just written, read back after the statement.</summary>
    static void Output(Session s, Translator tr, OutputClause oc, TableInfo t, string tsql, string alias, string where, Output o)
    {
        var sc = new Scope();
        sc.Sources.Add(new Source { Alias = alias, Table = t, Cols = Translator.ColsOf(t) });
        var cols = tr.Elements(oc.SelectColumns, sc);
        string sql = "SELECT " + string.Join(", ", cols.Select((c, i) => c.Sql + " AS " + Q("__c" + i))) + " FROM " + tsql + " AS " + Q(alias) + " WHERE " + where + " ORDER BY " + Q(alias) + ".rowid";
        var rs = new ResultSet { Rows = s.Query(sql, out _) };
        foreach (var c in cols) { c.Key = false; rs.Columns.Add(c); }
        o?.Result(rs, false);
    }

    public static void Update(Session s, UpdateStatement u, Output o)
    {
        var spec = u.UpdateSpecification;
        var tr = new Translator(s);
        // A TOP limit on UPDATE is not applied, so every matching row changes, unlike in SQL
        // Server.
        var nt = spec.Target as NamedTableReference ?? throw Translator.NotServed(spec.Target);
        var sc = new Scope();
        string from = spec.FromClause == null ? null : string.Join(", ", spec.FromClause.TableReferences.Select(r => tr.From(r, sc)).Where(x => x != null));
        string targetName = nt.SchemaObject.BaseIdentifier.Value;
        var inFrom = nt.SchemaObject.SchemaIdentifier == null ? sc.Sources.FirstOrDefault(x => x.Matches(targetName) && x.Table != null) : null;
        string tsql; TableInfo t; string alias;
        if (inFrom != null) { tsql = inFrom.Sql; t = inFrom.Table; alias = inFrom.Alias; }
        else
        {
            (tsql, t, alias) = Target(tr, nt);
            sc.Sources.Insert(0, new Source { Alias = alias, Sql = tsql, Table = t, Cols = Translator.ColsOf(t) });
        }
        var sets = new List<(ColInfo col, string sql)>();
        foreach (var clause in spec.SetClauses)
        {
            if (clause is not AssignmentSetClause a || a.Column == null) throw Translator.NotServed(clause);
            string cn = a.Column.MultiPartIdentifier.Identifiers.Last().Value;
            var col = t.Col(cn) ?? throw new SqlError(207, "Invalid column name '" + cn + "'.");
            if (col.Identity) throw new SqlError(8102, "Cannot update identity column '" + col.Name + "'.");
            string v = a.NewValue is DefaultLiteral ? Default(tr, col) : Store(col, CompoundSql(a.AssignmentKind, Q(alias) + "." + Q(col.Name), tr.Expr(a.NewValue, sc).Sql));
            sets.Add((col, v));
        }
        string where = spec.WhereClause == null ? null : tr.Bool(spec.WhereClause.SearchCondition, sc);
        if (spec.WhereClause?.Cursor != null) throw Translator.NotServed(spec.WhereClause);
        string sql;
        if (inFrom != null)
        {
            string inner = "SELECT " + Q(alias) + ".rowid AS __rid" + string.Concat(sets.Select((x, i) => ", " + x.sql + " AS __v" + i)) + " FROM " + from + (where == null ? "" : " WHERE " + where);
            sql = "UPDATE " + tsql + " AS __t SET " + string.Join(", ", sets.Select((x, i) => Q(x.col.Name) + " = __u.__v" + i)) + " FROM (" + inner + ") AS __u WHERE __t.rowid = __u.__rid";
        }
        else
            sql = "UPDATE " + tsql + " AS " + Q(alias) + " SET " + string.Join(", ", sets.Select(x => Q(x.col.Name) + " = " + x.sql)) + (from == null ? "" : " FROM " + from) + (where == null ? "" : " WHERE " + where);
        s.Touch(tr);
        int n = s.Run(sql);
        s.RowCount = n;
        o?.Done(TokenWriter.CmdUpdate, s.NoCount ? null : n);
    }

    public static void Delete(Session s, DeleteStatement d, Output o)
    {
        var spec = d.DeleteSpecification;
        var tr = new Translator(s);
        // As in Update, a TOP limit is not applied and every matching row is deleted.
        var nt = spec.Target as NamedTableReference ?? throw Translator.NotServed(spec.Target);
        var sc = new Scope();
        string sql;
        if (spec.FromClause != null)
        {
            string from = string.Join(", ", spec.FromClause.TableReferences.Select(r => tr.From(r, sc)).Where(x => x != null));
            var src = sc.Sources.FirstOrDefault(x => x.Matches(nt.SchemaObject.BaseIdentifier.Value) && x.Table != null) ?? throw Translator.NotServed(spec.FromClause);
            string where = spec.WhereClause == null ? "" : " WHERE " + tr.Bool(spec.WhereClause.SearchCondition, sc);
            sql = "DELETE FROM " + src.Sql + " WHERE rowid IN (SELECT " + Q(src.Alias) + ".rowid FROM " + from + where + ")";
        }
        else
        {
            var (tsql, t, alias) = Target(tr, nt);
            sc.Sources.Add(new Source { Alias = alias, Sql = tsql, Table = t, Cols = Translator.ColsOf(t) });
            sql = "DELETE FROM " + tsql + " AS " + Q(alias) + (spec.WhereClause == null ? "" : " WHERE " + tr.Bool(spec.WhereClause.SearchCondition, sc));
        }
        s.Touch(tr);
        int n = s.Run(sql);
        s.RowCount = n;
        o?.Done(TokenWriter.CmdDelete, s.NoCount ? null : n);
    }

    public static void SelectInto(Session s, SchemaObjectName into, string sql, List<OutCol> cols, Output o)
    {
        string name = into.BaseIdentifier.Value;
        // A nameless select column is named __c plus its index, while SQL Server refuses a SELECT
        // INTO whose columns lack names.
        var defs = cols.Select((c, i) => (c.Name == "" ? "__c" + i : c.Name, c.Type.Kind == SqlKind.Unknown ? SqlType.NVarChar : c.Type, c.Identity)).ToList();
        // Every new column is nullable, and a carried identity restarts at seed 1 with step 1. SQL
        // Server copies the source's nullability and its identity seed and increment.
        Ddl.CreateTable(s, name, defs.Select(x => new Ddl.ColDef { Name = x.Item1, Type = x.Item2, Identity = x.Identity ? (1L, 1L) : null }).ToList(), null, null);
        int n = s.Run("INSERT INTO " + (name.StartsWith('#') ? "temp." : "") + Q(name) + " SELECT * FROM (" + sql + ")");
        s.RowCount = n;
        o?.Done(TokenWriter.CmdSelect, s.NoCount ? null : n);
    }
}
