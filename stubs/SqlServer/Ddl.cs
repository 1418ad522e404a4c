// SQL Server stand-in: CREATE/ALTER/DROP of tables, indexes, views and triggers, and sp_rename, carried out on SQLite.
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStub;

/// <summary>
/// Runs SQL Server CREATE, ALTER and DROP statements and sp_rename on SQLite. Identities, T-SQL
/// defaults and constraint names are kept in the __tsql_identity, __tsql_defaults and
/// __tsql_objects tables. Where it does less than SQL Server is noted at the line concerned.
/// </summary>
static class Ddl
{
    static string Q(string s) => Translator.Q(s);
    static string Lit(string s) => Translator.Lit(s);

    public sealed class ColDef
    {
        public string Name, Default;
        public SqlType Type;
        public bool NotNull, Pk;
        public (long seed, long incr)? Identity;
    }

    /// <summary>The SQLite column declaration: type, NOT NULL (not for identities, filled after the insert), case-insensitive text.</summary>
    static string Decl(ColDef c)
    {
        string s = Q(c.Name) + " " + c.Type.ToDecl();
        if (c.NotNull && c.Identity == null) s += " NOT NULL";
        // SQLite's NOCASE folds only ASCII letters, so non-ASCII text compares case-sensitively
        // here, unlike SQL Server's default case-insensitive collations.
        if (c.Type.IsString || c.Type.Kind == SqlKind.Guid) s += " COLLATE NOCASE";
        if (c.Default != null && LiteralDefault(c.Default) is { } lit) s += " DEFAULT " + lit;
        return s;
    }

    static string LiteralDefault(string tsql)
    {
        string t = tsql.Trim();
        while (t.StartsWith('(') && t.EndsWith(')')) t = t[1..^1].Trim();
        if (t.StartsWith("N'")) t = t[1..];
        if (t.StartsWith('\'') && t.EndsWith('\'') && t.Length >= 2) return t;
        return double.TryParse(t, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out _) ? t : null;
    }

    static ColDef Column(ColumnDefinition cd, List<string> pk, List<List<string>> uniques)
    {
        if (cd.DataType == null) throw new SqlError(40000, "This SQL Server stand-in does not serve computed columns.");
        var c = new ColDef { Name = cd.ColumnIdentifier.Value, Type = Translator.TypeOf(cd.DataType) };
        if (cd.IdentityOptions != null)
            c.Identity = (cd.IdentityOptions.IdentitySeed == null ? 1 : Convert.ToInt64(((Literal)Unwrap(cd.IdentityOptions.IdentitySeed)).Value), cd.IdentityOptions.IdentityIncrement == null ? 1 : Convert.ToInt64(((Literal)Unwrap(cd.IdentityOptions.IdentityIncrement)).Value));
        if (cd.DefaultConstraint != null) c.Default = Session.SourceText(cd.DefaultConstraint.Expression);
        // Column-level CHECK and FOREIGN KEY constraints fall through this loop and are neither
        // kept nor enforced, while SQL Server enforces them.
        foreach (var k in cd.Constraints)
        {
            if (k is NullableConstraintDefinition n) c.NotNull = !n.Nullable;
            else if (k is UniqueConstraintDefinition u) { if (u.IsPrimaryKey) { c.Pk = c.NotNull = true; pk?.Add(c.Name); } else uniques?.Add(new List<string> { c.Name }); }
            else if (k is DefaultConstraintDefinition d) c.Default = Session.SourceText(d.Expression);
        }
        return c;
    }

    static ScalarExpression Unwrap(ScalarExpression e) => e is UnaryExpression { UnaryExpressionType: UnaryExpressionType.Negative } u ? new IntegerLiteral { Value = "-" + ((Literal)u.Expression).Value } : e;

    public static void CreateTable(Session s, string name, List<ColDef> cols, List<string> pk, List<List<string>> uniques)
    {
        bool temp = name.StartsWith('#');
        if (s.Catalog.Get(name, temp ? "temp" : "main") != null) throw new SqlError(2714, "There is already an object named '" + name + "' in the database.");
        var parts = cols.Select(Decl).ToList();
        if (pk != null && pk.Count > 0) parts.Add("PRIMARY KEY (" + string.Join(", ", pk.Select(Q)) + ")");
        // A SQLite UNIQUE constraint lets any number of NULLs in, while a SQL Server unique
        // constraint or unique index allows only one NULL per key.
        if (uniques != null) foreach (var u in uniques) parts.Add("UNIQUE (" + string.Join(", ", u.Select(Q)) + ")");
        s.Run("CREATE " + (temp ? "TEMP " : "") + "TABLE " + Q(name) + " (" + string.Join(", ", parts) + ")");
        foreach (var c in cols)
        {
            if (c.Identity is var (seed, incr)) Identity(s, name, c.Name, seed, incr, false);
            if (c.Default != null) s.Run("INSERT OR REPLACE INTO __tsql_defaults (tbl, col, expr) VALUES (" + Lit(name) + ", " + Lit(c.Name) + ", " + Lit(c.Default) + ")");
        }
        if (!temp) s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, crdate) VALUES (" + Lit(name) + ", 'U', getdate())");
        s.Catalog.Invalidate();
    }

    /// <summary>An identity column: a counter in __tsql_identity and triggers that number the rows inserted without a value.</summary>
    static void Identity(Session s, string table, string col, long seed, long incr, bool numberExisting)
    {
        string t = Lit(table), tq = (table.StartsWith('#') ? "temp." : "") + Q(table);
        s.Run("INSERT OR REPLACE INTO __tsql_identity (tbl, col, seed, incr, cur) VALUES (" + t + ", " + Lit(col) + ", " + seed + ", " + incr + ", NULL)");
        if (numberExisting)
        {
            s.Run("UPDATE " + tq + " SET " + Q(col) + " = " + seed + " + " + incr + " * ((SELECT count(*) FROM " + tq + " AS __x WHERE __x.rowid < " + tq + ".rowid))");
            s.Run("UPDATE __tsql_identity SET cur = (SELECT max(" + Q(col) + ") FROM " + tq + ") WHERE tbl = " + t);
        }
        IdentityTriggers(s, table, col);
    }

    static void IdentityTriggers(Session s, string table, string col)
    {
        string t = Lit(table), tq = Q(table), temp = table.StartsWith('#') ? "TEMP " : "";
        s.Run("DROP TRIGGER IF EXISTS " + Q("__tsql_id_" + table) + "; DROP TRIGGER IF EXISTS " + Q("__tsql_idx_" + table));
        s.Run("CREATE " + temp + "TRIGGER " + Q("__tsql_id_" + table) + " AFTER INSERT ON " + tq + " FOR EACH ROW WHEN NEW." + Q(col) + " IS NULL BEGIN "
            + "UPDATE __tsql_identity SET cur = CASE WHEN cur IS NULL THEN seed ELSE cur + incr END WHERE tbl = " + t + "; "
            + "UPDATE " + tq + " SET " + Q(col) + " = (SELECT cur FROM __tsql_identity WHERE tbl = " + t + ") WHERE rowid = NEW.rowid; END");
        s.Run("CREATE " + temp + "TRIGGER " + Q("__tsql_idx_" + table) + " AFTER INSERT ON " + tq + " FOR EACH ROW WHEN NEW." + Q(col) + " IS NOT NULL BEGIN "
            + "UPDATE __tsql_identity SET cur = CASE WHEN cur IS NULL OR (incr > 0 AND NEW." + Q(col) + " > cur) OR (incr < 0 AND NEW." + Q(col) + " < cur) THEN NEW." + Q(col) + " ELSE cur END WHERE tbl = " + t + "; END");
    }

    static string IndexName(string table, string index) => table + "." + index;

    public static void Exec(Session s, TSqlStatement st, Output o)
    {
        var tr = new Translator(s);
        switch (st)
        {
            case CreateTableStatement ct:
                {
                    if (ct.Definition == null) throw Translator.NotServed(ct);
                    var pk = new List<string>(); var uniques = new List<List<string>>();
                    string pkName = ct.Definition.ColumnDefinitions.SelectMany(c => c.Constraints).OfType<UniqueConstraintDefinition>().FirstOrDefault(u => u.IsPrimaryKey)?.ConstraintIdentifier?.Value;
                    var cols = ct.Definition.ColumnDefinitions.Select(cd => Column(cd, pk, uniques)).ToList();
                    var indexes = new List<(string name, bool unique, List<string> cols)>();
                    // Table-level FOREIGN KEY and CHECK constraints are dropped here without
                    // trace, while SQL Server enforces them.
                    foreach (var k in ct.Definition.TableConstraints)
                    {
                        if (k is UniqueConstraintDefinition u)
                        {
                            var names = u.Columns.Select(c => c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                            if (u.IsPrimaryKey) { pk.Clear(); pk.AddRange(names); pkName = u.ConstraintIdentifier?.Value; foreach (var c in cols.Where(c => names.Contains(c.Name, StringComparer.OrdinalIgnoreCase))) c.NotNull = true; }
                            else if (u.ConstraintIdentifier != null) indexes.Add((u.ConstraintIdentifier.Value, true, names));
                            else uniques.Add(names);
                        }
                        else if (k is DefaultConstraintDefinition d && d.Column != null && cols.FirstOrDefault(c => c.Name.Equals(d.Column.Value, StringComparison.OrdinalIgnoreCase)) is { } dc)
                            dc.Default = Session.SourceText(d.Expression);
                    }
                    foreach (var ix in ct.Definition.Indexes) indexes.Add((ix.Name.Value, ix.Unique, ix.Columns.Select(c => c.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList()));
                    string name = ct.SchemaObjectName.BaseIdentifier.Value;
                    CreateTable(s, name, cols, pk, uniques);
                    if (pkName != null) s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, parent, crdate) VALUES (" + Lit(pkName) + ", 'PK', " + Lit(name) + ", getdate())");
                    foreach (var (ixName, unique, ixCols) in indexes)
                        s.Run("CREATE " + (unique ? "UNIQUE " : "") + "INDEX " + Q(IndexName(name, ixName)) + " ON " + Q(name) + " (" + string.Join(", ", ixCols.Select(Q)) + ")");
                    break;
                }
            case AlterTableAddTableElementStatement add:
                {
                    var (tsql, t) = tr.Table(add.SchemaObjectName);
                    foreach (var cd in add.Definition.ColumnDefinitions)
                    {
                        var c = Column(cd, null, null);
                        if (t.Col(c.Name) != null) throw new SqlError(2705, "Column names in each table must be unique. Column name '" + c.Name + "' in table '" + t.Name + "' is specified more than once.");
                        var decl = c;
                        if (c.NotNull && (c.Default == null || LiteralDefault(c.Default) == null)) decl = new ColDef { Name = c.Name, Type = c.Type, Default = c.Default, Identity = c.Identity };
                        s.Run("ALTER TABLE " + tsql + " ADD COLUMN " + Decl(decl));
                        if (c.Default != null)
                        {
                            s.Run("INSERT OR REPLACE INTO __tsql_defaults (tbl, col, expr) VALUES (" + Lit(t.Name) + ", " + Lit(c.Name) + ", " + Lit(c.Default) + ")");
                            if (c.NotNull && LiteralDefault(c.Default) == null)
                            {
                                s.Catalog.Invalidate();
                                var e = new TSql160Parser(true).ParseExpression(new StringReader(c.Default), out _);
                                s.Run("UPDATE " + tsql + " SET " + Q(c.Name) + " = t_store(" + Lit(c.Type.ToDecl()) + ", " + new Translator(s).Expr(e, new Scope()).Sql + ")");
                            }
                        }
                        if (c.Identity is var (seed, incr)) Identity(s, t.Name, c.Name, seed, incr, true);
                        s.Catalog.Invalidate();
                    }
                    // Added FOREIGN KEY and CHECK constraints are only recorded by name in
                    // __tsql_objects and are never enforced, unlike in SQL Server.
                    foreach (var k in add.Definition.TableConstraints)
                    {
                        if (k is UniqueConstraintDefinition u)
                        {
                            var names = u.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers.Last().Value));
                            // An added PRIMARY KEY becomes only a unique index, and its columns
                            // are neither checked nor made NOT NULL, while SQL Server refuses a
                            // primary key on a nullable column.
                            string ixName = u.ConstraintIdentifier?.Value ?? (u.IsPrimaryKey ? "PK_" : "UQ_") + t.Name;
                            s.Run("CREATE UNIQUE INDEX " + Q(IndexName(t.Name, ixName)) + " ON " + tsql + " (" + string.Join(", ", names) + ")");
                            s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, parent, crdate) VALUES (" + Lit(ixName) + ", " + (u.IsPrimaryKey ? "'PK'" : "'UQ'") + ", " + Lit(t.Name) + ", getdate())");
                        }
                        else if (k is DefaultConstraintDefinition d && d.Column != null)
                            s.Run("INSERT OR REPLACE INTO __tsql_defaults (tbl, col, expr, name) VALUES (" + Lit(t.Name) + ", " + Lit(d.Column.Value) + ", " + Lit(Session.SourceText(d.Expression)) + ", " + Lit(d.ConstraintIdentifier?.Value) + ")");
                        else if (k.ConstraintIdentifier != null)
                            s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, parent, crdate) VALUES (" + Lit(k.ConstraintIdentifier.Value) + ", " + (k is ForeignKeyConstraintDefinition ? "'F'" : "'C'") + ", " + Lit(t.Name) + ", getdate())");
                    }
                    s.Catalog.Invalidate();
                    break;
                }
            case AlterTableDropTableElementStatement drop:
                {
                    var (tsql, t) = tr.Table(drop.SchemaObjectName);
                    foreach (var el in drop.AlterTableDropTableElements)
                    {
                        string n = el.Name.Value;
                        if (el.TableElementType == TableElementType.Column)
                        {
                            if (t.Col(n) == null) { if (el.IsIfExists) continue; throw new SqlError(4924, "ALTER TABLE DROP COLUMN failed because column '" + n + "' does not exist in table '" + t.Name + "'."); }
                            s.Run("ALTER TABLE " + tsql + " DROP COLUMN " + Q(n));
                            // A default on the dropped column is removed silently, while SQL
                            // Server refuses to drop a column that a default constraint depends
                            // on.
                            s.Run("DELETE FROM __tsql_defaults WHERE tbl = " + Lit(t.Name) + " AND col = " + Lit(n));
                            if (t.Col(n).Identity) s.Run("DELETE FROM __tsql_identity WHERE tbl = " + Lit(t.Name) + "; DROP TRIGGER IF EXISTS " + Q("__tsql_id_" + t.Name) + "; DROP TRIGGER IF EXISTS " + Q("__tsql_idx_" + t.Name));
                        }
                        else
                        {
                            s.Run("DROP INDEX IF EXISTS " + Q(IndexName(t.Name, n)));
                            s.Run("DELETE FROM __tsql_defaults WHERE tbl = " + Lit(t.Name) + " AND name = " + Lit(n));
                            s.Run("DELETE FROM __tsql_objects WHERE name = " + Lit(n) + " AND parent = " + Lit(t.Name));
                        }
                        s.Catalog.Invalidate();
                    }
                    break;
                }
            case AlterTableAlterColumnStatement alt:
                {
                    var (_, t) = tr.Table(alt.SchemaObjectName);
                    var col = t.Col(alt.ColumnIdentifier.Value) ?? throw new SqlError(4924, "ALTER TABLE ALTER COLUMN failed because column '" + alt.ColumnIdentifier.Value + "' does not exist in table '" + t.Name + "'.");
                    if (alt.DataType == null) break;
                    Rebuild(s, t, col.Name, Translator.TypeOf(alt.DataType), alt.AlterTableAlterColumnOption == AlterTableAlterColumnOption.NotNull);
                    break;
                }
            // Enabling or disabling triggers and constraints, and ALTER TABLE SET, are accepted
            // and ignored, so a disabled trigger still fires here, unlike in SQL Server.
            case AlterTableTriggerModificationStatement: case AlterTableConstraintModificationStatement: case AlterTableSetStatement: break;
            case DropTableStatement dt:
                foreach (var obj in dt.Objects)
                {
                    TableInfo t;
                    string tsql;
                    try { (tsql, t) = tr.Table(obj); }
                    catch (SqlError) when (dt.IsIfExists) { continue; }
                    catch (SqlError) { throw new SqlError(3701, "Cannot drop the table '" + Translator.FullName(obj) + "', because it does not exist or you do not have permission."); }
                    s.Run("DROP TABLE " + tsql);
                    foreach (var meta in new[] { "__tsql_identity", "__tsql_defaults" }) s.Run("DELETE FROM " + meta + " WHERE tbl = " + Lit(t.Name));
                    s.Run("DELETE FROM __tsql_objects WHERE name = " + Lit(t.Name) + " OR parent = " + Lit(t.Name));
                    s.Catalog.Invalidate();
                }
                break;
            case TruncateTableStatement tt:
                {
                    var (tsql, t) = tr.Table(tt.TableName);
                    s.Run("DELETE FROM " + tsql + "; UPDATE __tsql_identity SET cur = NULL WHERE tbl = " + Lit(t.Name));
                    break;
                }
            case CreateIndexStatement ci:
                {
                    var (tsql, t) = tr.Table(ci.OnName);
                    string n = IndexName(t.Name, ci.Name.Value);
                    if (s.Value("SELECT count(*) FROM sqlite_master WHERE type = 'index' AND name = " + Lit(n) + " COLLATE NOCASE") is long c && c > 0)
                        throw new SqlError(1913, "The operation failed because an index or statistics with name '" + ci.Name.Value + "' already exists on table '" + t.Name + "'.");
                    // INCLUDE columns and any filter predicate are not carried over, so a filtered
                    // unique index here checks every row of the table, unlike in SQL Server.
                    s.Run("CREATE " + (ci.Unique ? "UNIQUE " : "") + "INDEX " + Q(n) + " ON " + tsql + " (" + string.Join(", ", ci.Columns.Select(x => Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value) + (x.SortOrder == SortOrder.Descending ? " DESC" : ""))) + ")");
                    break;
                }
            case DropIndexStatement di:
                foreach (var clause in di.DropIndexClauses)
                {
                    string table, index;
                    if (clause is DropIndexClause dc) { table = dc.Object.BaseIdentifier.Value; index = dc.Index.Value; }
                    else if (clause is BackwardsCompatibleDropIndexClause bc) { table = bc.Index.BaseIdentifier.Value; index = bc.Index.ChildIdentifier.Value; }
                    else throw Translator.NotServed(clause);
                    string n = IndexName(tr.Table(new SchemaObjectName { Identifiers = { new Identifier { Value = table } } }).Info.Name, index);
                    if (s.Value("SELECT count(*) FROM sqlite_master WHERE type = 'index' AND name = " + Lit(n) + " COLLATE NOCASE") is long c && c == 0)
                    {
                        if (di.IsIfExists) continue;
                        throw new SqlError(3701, "Cannot drop the index '" + table + "." + index + "', because it does not exist or you do not have permission.");
                    }
                    s.Run("DROP INDEX " + Q(n));
                }
                break;
            case CreateViewStatement cv:
                {
                    string sql = tr.Query(cv.SelectStatement.QueryExpression, null, out var cols);
                    string name = cv.SchemaObjectName.BaseIdentifier.Value;
                    if (s.Catalog.Get(name) != null) throw new SqlError(2714, "There is already an object named '" + name + "' in the database.");
                    s.Run("CREATE VIEW " + Q(name) + (cv.Columns.Count > 0 ? " (" + string.Join(", ", cv.Columns.Select(c => Q(c.Value))) + ")" : "") + " AS " + sql);
                    s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, crdate) VALUES (" + Lit(name) + ", 'V', getdate())");
                    break;
                }
            case DropViewStatement dv:
                foreach (var obj in dv.Objects)
                {
                    if (s.Catalog.Get(obj.BaseIdentifier.Value) is not { IsView: true }) { if (dv.IsIfExists) continue; throw new SqlError(3701, "Cannot drop the view '" + obj.BaseIdentifier.Value + "', because it does not exist or you do not have permission."); }
                    s.Run("DROP VIEW " + Q(obj.BaseIdentifier.Value) + "; DELETE FROM __tsql_objects WHERE name = " + Lit(obj.BaseIdentifier.Value));
                }
                break;
            default: throw Translator.NotServed(st);
        }
        s.Catalog.Invalidate();
        o?.Done(0, null);
    }

    /// <summary>ALTER COLUMN: SQLite can't change a column, so the table is made anew with the data, its indexes and triggers.</summary>
    static void Rebuild(Session s, TableInfo t, string colName, SqlType type, bool notNull)
    {
        var extra = s.Query("SELECT sql FROM sqlite_master WHERE tbl_name = " + Lit(t.Name) + " AND type IN ('index','trigger') AND sql IS NOT NULL", out _).Select(r => (string)r[0]).ToList();
        var cols = t.Cols.Select(c => new ColDef
        {
            Name = c.Name, Type = c.Name.Equals(colName, StringComparison.OrdinalIgnoreCase) ? type : c.Type,
            NotNull = c.Name.Equals(colName, StringComparison.OrdinalIgnoreCase) ? notNull : !c.Nullable && !c.Identity, Identity = c.Identity ? (1, 1) : null,
        }).ToList();
        var parts = cols.Select(Decl).ToList();
        if (t.Cols.Any(c => c.Pk)) parts.Add("PRIMARY KEY (" + string.Join(", ", t.Cols.Where(c => c.Pk).Select(c => Q(c.Name))) + ")");
        string tmp = Q("__tsql_new_" + t.Name), names = string.Join(", ", t.Cols.Select(c => Q(c.Name)));
        s.Run("CREATE TABLE " + tmp + " (" + string.Join(", ", parts) + ")");
        s.Run("INSERT INTO " + tmp + " (" + names + ") SELECT " + string.Join(", ", cols.Select(c => c.Name.Equals(colName, StringComparison.OrdinalIgnoreCase) ? "t_store(" + Lit(type.ToDecl()) + ", " + Q(c.Name) + ")" : Q(c.Name))) + " FROM " + Q(t.Name));
        s.Run("DROP TABLE " + Q(t.Name));
        s.Run("ALTER TABLE " + tmp + " RENAME TO " + Q(t.Name));
        foreach (var sql in extra) s.Run(sql);
        s.Catalog.Invalidate();
    }

    public static void Rename(Session s, string from, string to, string kind)
    {
        var parts = from.Split('.').Select(p => p.Trim('[', ']')).ToArray();
        if (string.Equals(kind, "COLUMN", StringComparison.OrdinalIgnoreCase) || parts.Length >= 2 && s.Catalog.Get(parts[^2]) is { } tc && tc.Col(parts[^1]) != null && kind == null)
        {
            string table = parts[^2], col = parts[^1];
            var t = s.Catalog.Get(table) ?? throw new SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (COLUMN) is wrong.");
            s.Run("ALTER TABLE " + Q(t.Name) + " RENAME COLUMN " + Q(col) + " TO " + Q(to));
            s.Run("UPDATE __tsql_defaults SET col = " + Lit(to) + " WHERE tbl = " + Lit(t.Name) + " AND col = " + Lit(col) + "; UPDATE __tsql_identity SET col = " + Lit(to) + " WHERE tbl = " + Lit(t.Name) + " AND col = " + Lit(col));
            if (t.IdentityCol?.Name.Equals(col, StringComparison.OrdinalIgnoreCase) == true) IdentityTriggers(s, t.Name, to);
        }
        else if (string.Equals(kind, "INDEX", StringComparison.OrdinalIgnoreCase))
        {
            string table = parts[^2], ix = parts[^1];
            string sql = (string)s.Value("SELECT sql FROM sqlite_master WHERE type = 'index' AND name = " + Lit(IndexName(table, ix))) ?? throw new SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (INDEX) is wrong.");
            s.Run("DROP INDEX " + Q(IndexName(table, ix)));
            s.Run(sql.Replace(Q(IndexName(table, ix)), Q(IndexName(table, to))));
        }
        else
        {
            var t = s.Catalog.Get(parts[^1]) ?? throw new SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (OBJECT) is wrong.");
            s.Run("ALTER TABLE " + Q(t.Name) + " RENAME TO " + Q(to));
            foreach (var meta in new[] { "__tsql_identity", "__tsql_defaults" }) s.Run("UPDATE " + meta + " SET tbl = " + Lit(to) + " WHERE tbl = " + Lit(t.Name));
            s.Run("UPDATE __tsql_objects SET name = " + Lit(to) + " WHERE name = " + Lit(t.Name) + "; UPDATE __tsql_objects SET parent = " + Lit(to) + " WHERE parent = " + Lit(t.Name));
            if (t.IdentityCol is { } ic) { s.Run("DROP TRIGGER IF EXISTS " + Q("__tsql_id_" + t.Name) + "; DROP TRIGGER IF EXISTS " + Q("__tsql_idx_" + t.Name)); IdentityTriggers(s, to, ic.Name); }
        }
        s.Catalog.Invalidate();
    }

    /// <summary>CREATE TRIGGER ... FOR INSERT/UPDATE/DELETE: a SQLite row trigger per action, its statements reading inserted/deleted as NEW/OLD.</summary>
    public static void CreateTrigger(Session s, CreateTriggerStatement ct, string text)
    {
        string name = ct.Name.BaseIdentifier.Value;
        var tr = new Translator(s);
        var (tsql, t) = tr.Table(ct.TriggerObject.Name);
        if (ct.TriggerType == TriggerType.InsteadOf) throw new SqlError(40000, "This SQL Server stand-in does not serve INSTEAD OF triggers.");
        var body = ct.StatementList.Statements.Count == 1 && ct.StatementList.Statements[0] is BeginEndBlockStatement be ? be.StatementList.Statements : ct.StatementList.Statements;
        foreach (var action in ct.TriggerActions)
        {
            string ev = action.TriggerActionType switch { TriggerActionType.Insert => "INSERT", TriggerActionType.Update => "UPDATE", TriggerActionType.Delete => "DELETE", _ => throw Translator.NotServed(ct) };
            s.TriggerRows = new(StringComparer.OrdinalIgnoreCase);
            if (ev != "DELETE") s.TriggerRows["inserted"] = (t.Name, "NEW");
            if (ev != "INSERT") s.TriggerRows["deleted"] = (t.Name, "OLD");
            try
            {
                var stmts = new List<string>();
                foreach (var st in body)
                {
                    if (st is SetOnOffStatement or PredicateSetStatement) continue;
                    stmts.Add(TriggerStatement(s, st));
                }
                // Each T-SQL trigger becomes a SQLite row trigger, so its statements run once per
                // affected row and inserted/deleted hold just that row. SQL Server fires an AFTER
                // trigger once per statement, with all affected rows.
                s.Run("CREATE TRIGGER " + Q(ev == "INSERT" && ct.TriggerActions.Count == 1 ? name : name + "__" + ev.ToLowerInvariant()) + " AFTER " + ev + " ON " + tsql + " FOR EACH ROW BEGIN " + string.Join("; ", stmts) + "; END");
            }
            finally { s.TriggerRows = null; }
        }
        // SQLite runs the triggers made last first: the identity triggers are made anew so that the row is numbered before this one reads it.
        if (t.IdentityCol is { } ic) IdentityTriggers(s, t.Name, ic.Name);
        s.Run("INSERT OR REPLACE INTO __tsql_objects (name, type, parent, crdate, definition) VALUES (" + Lit(name) + ", 'TR', " + Lit(t.Name) + ", getdate(), " + Lit(text) + ")");
    }

    static string TriggerStatement(Session s, TSqlStatement st)
    {
        var tr = new Translator(s);
        switch (st)
        {
            case InsertStatement ins when ins.InsertSpecification.InsertSource is SelectInsertSource ss && ins.InsertSpecification.Target is NamedTableReference nt:
                {
                    var (tsql, t) = tr.Table(nt.SchemaObject);
                    var cols = ins.InsertSpecification.Columns.Count > 0 ? ins.InsertSpecification.Columns.Select(c => t.Col(c.MultiPartIdentifier.Identifiers.Last().Value) ?? throw new SqlError(207, "Invalid column name '" + c.MultiPartIdentifier.Identifiers.Last().Value + "'.")).ToList() : t.Cols.Where(c => !c.Identity).ToList();
                    string q = tr.Query(ss.Select, null, out _, cols.Select(c => c.Type).ToArray());
                    return "INSERT INTO " + tsql + " (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ") " + q;
                }
            default: throw new SqlError(40000, "This SQL Server stand-in serves only INSERT ... SELECT in triggers.");
        }
    }
}
