// Stand-in for Microsoft SQL Server: translates parsed T-SQL (ScriptDom) into SQLite SQL.
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

/// <summary>Column facts of one table as SQLite and the catalog hold them.</summary>
public sealed class TableInfo
{
    public string Name, Schema, Sql; public List<ColumnInfo> Cols = new(); public string IdentityCol; public SqlType IdentityType;
    public ColumnInfo Col(string n) => Cols.FirstOrDefault(c => c.Name.Equals(n, StringComparison.OrdinalIgnoreCase));
}
public sealed class ColumnInfo
{
    public string Name, Decl, Default; public SqlType Type; public bool NotNull, Identity; public int Pk;
}

/// <summary>One translation: SQL text plus the values of the variables it reads.</summary>
public sealed class Gen
{
    readonly Interp I; readonly Frame F;
    public readonly Dictionary<string, object> P = new();
    public bool DbList;
    public List<(string Var, AssignmentKind Kind)> Assign = new();
    public List<SqlType> Hints;
    int n, specDepth;

    public Gen(Interp i, Frame f) { I = i; F = f; }

    public static string Q(string id) => "\"" + id.Replace("\"", "\"\"") + "\"";
    public static string Lit(string s) => s == null ? "NULL" : "'" + s.Replace("'", "''") + "'";
    public string Param(object v) { var k = "$p" + n++; P[k] = v; return k; }

    static TsqlError NotSupported(TSqlFragment f, string what) =>
        new(40000, $"The SQL Server stand-in does not support {what} (line {f?.StartLine}).");

    // ---------------- names ----------------

    static readonly HashSet<string> SysViews = new(StringComparer.OrdinalIgnoreCase)
    { "sys.objects", "sys.tables", "sys.procedures", "sys.views", "sys.all_objects", "sys.columns", "sys.parameters", "sys.sql_modules", "sys.schemas",
      "sys.types", "sys.databases", "is.tables", "is.columns", "is.routines", "is.parameters", "sysobjects", "syscolumns", "sysdatabases" };

    /// <summary>SQLite text naming a table or view.</summary>
    public string Obj(SchemaObjectName o)
    {
        string b = o.BaseIdentifier.Value, s = o.SchemaIdentifier?.Value, db = o.DatabaseIdentifier?.Value;
        if (b.StartsWith("#")) return "temp." + Q(b);
        string key = s != null && s.Equals("sys", StringComparison.OrdinalIgnoreCase) ? "sys." + b
            : s != null && s.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) ? "is." + b : b;
        if (SysViews.Contains(key))
        {
            if (key.EndsWith("databases", StringComparison.OrdinalIgnoreCase)) DbList = true;
            return "temp." + Q("__" + key.Replace(".", "_").ToLowerInvariant());
        }
        if (db != null && !db.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase) && !db.Equals("tempdb", StringComparison.OrdinalIgnoreCase))
            return Q(I.S.AttachDb(db)) + "." + Q(b);
        return Q(b);
    }

    // ---------------- queries ----------------

    public string Query(QueryExpression q)
    {
        switch (q)
        {
            case QuerySpecification qs:
                return Spec(qs) + OrderBy(qs.OrderByClause) + Limit(qs.TopRowFilter, qs.OffsetClause);
            case BinaryQueryExpression b:
                {
                    string op = b.BinaryQueryExpressionType switch
                    {
                        BinaryQueryExpressionType.Union => b.All ? " UNION ALL " : " UNION ",
                        BinaryQueryExpressionType.Except => " EXCEPT ",
                        _ => " INTERSECT "
                    };
                    return Member(b.FirstQueryExpression) + op + Member(b.SecondQueryExpression) + OrderBy(b.OrderByClause) + Limit(null, b.OffsetClause);
                }
            case QueryParenthesisExpression p:
                return "SELECT * FROM (" + Query(p.QueryExpression) + ")" + OrderBy(p.OrderByClause) + Limit(null, p.OffsetClause);
        }
        throw NotSupported(q, q.GetType().Name);
    }

    string Member(QueryExpression q) =>
        q is QuerySpecification qs && qs.TopRowFilter == null && qs.OrderByClause == null && qs.OffsetClause == null ? Spec(qs) : "SELECT * FROM (" + Query(q) + ")";

    string Spec(QuerySpecification qs)
    {
        var sb = new StringBuilder("SELECT ");
        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
        var els = new List<string>();
        bool top = specDepth++ == 0 && Hints == null;
        var hints = new List<SqlType>(); bool star = false;
        int i = 0;
        foreach (var e in qs.SelectElements)
        {
            switch (e)
            {
                case SelectStarExpression st:
                    star = true;
                    els.Add(st.Qualifier == null ? "*" : Q(st.Qualifier.Identifiers[^1].Value) + ".*");
                    break;
                case SelectScalarExpression se:
                    {
                        string x = Expr(se.Expression);
                        hints.Add(Hint(se.Expression));
                        if (se.ColumnName != null) x += " AS " + Q(se.ColumnName.Value ?? se.ColumnName.Identifier?.Value ?? "");
                        else if (se.Expression is not ColumnReferenceExpression) x += " AS " + Q("__noname" + i);
                        els.Add(x);
                        break;
                    }
                case SelectSetVariable sv:
                    if (!top || els.Count > Assign.Count) throw new TsqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.");
                    Assign.Add((sv.Variable.Name, sv.AssignmentKind));
                    els.Add(Expr(sv.Expression));
                    break;
                default: throw NotSupported(e, e.GetType().Name);
            }
            i++;
        }
        if (top) Hints = star ? new List<SqlType>() : hints;
        sb.Append(string.Join(", ", els));
        if (qs.FromClause != null) sb.Append(" FROM ").Append(From(qs.FromClause));
        if (qs.WhereClause != null) sb.Append(" WHERE ").Append(Bool(qs.WhereClause.SearchCondition));
        if (qs.GroupByClause != null)
            sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g =>
                g is ExpressionGroupingSpecification eg ? Expr(eg.Expression) : throw NotSupported(g, "this GROUP BY form"))));
        if (qs.HavingClause != null) sb.Append(" HAVING ").Append(Bool(qs.HavingClause.SearchCondition));
        specDepth--;
        return sb.ToString();
    }

    public string OrderBy(OrderByClause o) => o == null ? "" :
        " ORDER BY " + string.Join(", ", o.OrderByElements.Select(e => Expr(e.Expression) + (e.SortOrder == SortOrder.Descending ? " DESC" : "")));

    string Limit(TopRowFilter t, OffsetClause off)
    {
        if (t != null)
        {
            if (t.Percent)
            {
                if (t.Expression is IntegerLiteral { Value: "100" }) return "";
                // Only TOP 100 PERCENT is accepted, and it adds no limit at all; any other
                // percentage is refused here, unlike SQL Server, which returns that share of the
                // rows.
                throw NotSupported(t, "TOP ... PERCENT");
            }
            return " LIMIT " + Expr(t.Expression);
        }
        if (off != null) return " LIMIT " + (off.FetchExpression != null ? Expr(off.FetchExpression) : "-1") + " OFFSET " + Expr(off.OffsetExpression);
        return "";
    }

    public string From(FromClause f) => string.Join(", ", f.TableReferences.Select(TRef));

    public string TRef(TableReference t)
    {
        switch (t)
        {
            case NamedTableReference nt:
                return Obj(nt.SchemaObject) + (nt.Alias != null ? " AS " + Q(nt.Alias.Value) : "");
            case QueryDerivedTable qd:
                if (qd.Columns.Count > 0)
                    return "(SELECT " + string.Join(", ", qd.Columns.Select((c, i) => Q("column" + (i + 1)) + " AS " + Q(c.Value))) + " FROM (" + Query(qd.QueryExpression) + ")) AS " + Q(qd.Alias.Value);
                return "(" + Query(qd.QueryExpression) + ")" + (qd.Alias != null ? " AS " + Q(qd.Alias.Value) : "");
            case QualifiedJoin qj:
                {
                    string j = qj.QualifiedJoinType switch
                    {
                        QualifiedJoinType.LeftOuter => " LEFT JOIN ", QualifiedJoinType.RightOuter => " RIGHT JOIN ",
                        QualifiedJoinType.FullOuter => " FULL JOIN ", _ => " JOIN "
                    };
                    return TRef(qj.FirstTableReference) + j + TRef(qj.SecondTableReference) + " ON " + Bool(qj.SearchCondition);
                }
            // Of the unqualified joins, only CROSS JOIN is translated; CROSS APPLY and OUTER APPLY
            // fall through to the not-supported error, unlike SQL Server, which runs them.
            case UnqualifiedJoin uj when uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin:
                return TRef(uj.FirstTableReference) + " CROSS JOIN " + TRef(uj.SecondTableReference);
            case JoinParenthesisTableReference jp:
                return "(" + TRef(jp.Join) + ")";
            case InlineDerivedTable idt:
                {
                    var rows = idt.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select(Expr)) + ")");
                    var cols = idt.Columns.Select((c, i) => Q("column" + (i + 1)) + " AS " + Q(c.Value));
                    return "(SELECT " + string.Join(", ", cols) + " FROM (VALUES " + string.Join(", ", rows) + ")) AS " + Q(idt.Alias.Value);
                }
        }
        throw NotSupported(t, t.GetType().Name);
    }

    // ---------------- expressions ----------------

    public string Expr(ScalarExpression e)
    {
        switch (e)
        {
            case null: return "NULL";
            case IntegerLiteral il: return il.Value;
            case NumericLiteral nl: return nl.Value;
            case RealLiteral rl: return rl.Value;
            case MoneyLiteral ml: return new string(ml.Value.Where(c => char.IsDigit(c) || c is '.' or '-').ToArray());
            case StringLiteral sl: return Lit(sl.Value);
            case BinaryLiteral bl: { var h = bl.Value.Substring(2); if (h.Length % 2 == 1) h = "0" + h; return "X'" + h + "'"; }
            case NullLiteral: return "NULL";
            case DefaultLiteral: return "DEFAULT";
            case Literal lt: return Lit(lt.Value);
            case VariableReference vr: return Param(F.Get(vr.Name, vr).Value);
            case GlobalVariableExpression gv: return Param(I.Global(gv.Name, F));
            case ColumnReferenceExpression cr: return Column(cr);
            case ParenthesisExpression pe: return "(" + Expr(pe.Expression) + ")";
            case UnaryExpression ue:
                return ue.UnaryExpressionType switch
                {
                    UnaryExpressionType.Negative => "-(" + Expr(ue.Expression) + ")",
                    UnaryExpressionType.BitwiseNot => "~(" + Expr(ue.Expression) + ")",
                    _ => "(" + Expr(ue.Expression) + ")"
                };
            case BinaryExpression be:
                {
                    string a = Expr(be.FirstExpression), b = Expr(be.SecondExpression);
                    return be.BinaryExpressionType switch
                    {
                        BinaryExpressionType.Add => "tsql_add(" + a + ", " + b + ")",
                        BinaryExpressionType.Subtract => "tsql_sub(" + a + ", " + b + ")",
                        BinaryExpressionType.Multiply => "(" + a + " * " + b + ")",
                        BinaryExpressionType.Divide => "tsql_div(" + a + ", " + b + ")",
                        BinaryExpressionType.Modulo => "tsql_mod(" + a + ", " + b + ")",
                        BinaryExpressionType.BitwiseAnd => "(" + a + " & " + b + ")",
                        BinaryExpressionType.BitwiseOr => "(" + a + " | " + b + ")",
                        BinaryExpressionType.BitwiseXor => "((" + a + " | " + b + ") - (" + a + " & " + b + "))",
                        _ => throw NotSupported(be, be.BinaryExpressionType.ToString())
                    };
                }
            case FunctionCall fc: return Func(fc);
            case LeftFunctionCall lf: return "tsql_left(" + string.Join(", ", lf.Parameters.Select(Expr)) + ")";
            case RightFunctionCall rf: return "tsql_right(" + string.Join(", ", rf.Parameters.Select(Expr)) + ")";
            case CastCall cc: return "tsql_convert(" + Lit(SqlType.FromRef(cc.DataType, true).ToString()) + ", " + Expr(cc.Parameter) + ")";
            case ConvertCall cv: return "tsql_convert(" + Lit(SqlType.FromRef(cv.DataType, true).ToString()) + ", " + Expr(cv.Parameter) + (cv.Style != null ? ", " + Expr(cv.Style) : "") + ")";
            case TryCastCall tc: return "tsql_convert(" + Lit(SqlType.FromRef(tc.DataType, true).ToString()) + ", " + Expr(tc.Parameter) + ")";
            case TryConvertCall tv: return "tsql_convert(" + Lit(SqlType.FromRef(tv.DataType, true).ToString()) + ", " + Expr(tv.Parameter) + (tv.Style != null ? ", " + Expr(tv.Style) : "") + ")";
            case CoalesceExpression ce: return ce.Expressions.Count == 1 ? Expr(ce.Expressions[0]) : "coalesce(" + string.Join(", ", ce.Expressions.Select(Expr)) + ")";
            case NullIfExpression ni: return "nullif(" + Expr(ni.FirstExpression) + ", " + Expr(ni.SecondExpression) + ")";
            case IIfCall ii: return "(CASE WHEN " + Bool(ii.Predicate) + " THEN " + Expr(ii.ThenExpression) + " ELSE " + Expr(ii.ElseExpression) + " END)";
            case SearchedCaseExpression sc:
                return "(CASE" + string.Concat(sc.WhenClauses.Select(w => " WHEN " + Bool(w.WhenExpression) + " THEN " + Expr(w.ThenExpression)))
                    + (sc.ElseExpression != null ? " ELSE " + Expr(sc.ElseExpression) : "") + " END)";
            case SimpleCaseExpression sc2:
                return "(CASE " + Expr(sc2.InputExpression) + string.Concat(sc2.WhenClauses.Select(w => " WHEN " + Expr(w.WhenExpression) + " THEN " + Expr(w.ThenExpression)))
                    + (sc2.ElseExpression != null ? " ELSE " + Expr(sc2.ElseExpression) : "") + " END)";
            case ScalarSubquery sq: return "(" + Query(sq.QueryExpression) + ")";
            case ParameterlessCall pc:
                return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "tsql_getdate()"
                    : pc.ParameterlessCallType == ParameterlessCallType.CurrentDate ? "date('now', 'localtime')" : Param(I.S.UserName);
        }
        throw NotSupported(e, e.GetType().Name);
    }

    string Column(ColumnReferenceExpression cr)
    {
        if (cr.ColumnType == ColumnType.Wildcard) return cr.MultiPartIdentifier == null ? "*" : Q(cr.MultiPartIdentifier.Identifiers[^1].Value) + ".*";
        if (cr.MultiPartIdentifier == null) throw NotSupported(cr, "$IDENTITY / $ROWGUID");
        var ids = cr.MultiPartIdentifier.Identifiers;
        if (ids.Count == 1) return Q(ids[0].Value);
        return Q(ids[^2].Value) + "." + Q(ids[^1].Value);
    }

    static string Word(ScalarExpression e) => e switch
    {
        ColumnReferenceExpression c when c.MultiPartIdentifier != null => c.MultiPartIdentifier.Identifiers[^1].Value,
        Literal s => s.Value,
        _ => null
    };

    string Args(FunctionCall fc, int skip = 0) => string.Join(", ", fc.Parameters.Skip(skip).Select(Expr));

    string Func(FunctionCall fc)
    {
        string name = fc.FunctionName.Value.ToUpperInvariant();
        var ps = fc.Parameters;
        // Any call with a call target, such as a schema-qualified dbo.f(x), is refused here,
        // unlike SQL Server, which runs user-defined scalar functions.
        if (fc.CallTarget != null) throw NotSupported(fc, "user-defined functions");
        string distinct = fc.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
        if (fc.OverClause != null)
        {
            var oc = fc.OverClause;
            string over = (oc.Partitions.Count > 0 ? "PARTITION BY " + string.Join(", ", oc.Partitions.Select(Expr)) : "") + OrderBy(oc.OrderByClause);
            return name.ToLowerInvariant() + "(" + Args(fc) + ") OVER (" + over.Trim() + ")";
        }
        string A(int i) => Expr(ps[i]);
        switch (name)
        {
            case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": return "tsql_getdate()";
            case "GETUTCDATE": case "SYSUTCDATETIME": return "tsql_getutcdate()";
            case "ISNULL": return "ifnull(" + A(0) + ", " + A(1) + ")";
            case "COUNT": case "COUNT_BIG": return "count(" + distinct + Args(fc) + ")";
            case "SUM": case "AVG": case "MIN": case "MAX": return name.ToLowerInvariant() + "(" + distinct + Args(fc) + ")";
            case "UPPER": case "LOWER": case "LTRIM": case "RTRIM": case "REPLACE": case "ABS": case "TRIM": case "NULLIF": case "COALESCE":
                return name.ToLowerInvariant() + "(" + Args(fc) + ")";
            // When the third argument is nonzero, this branch drops the whole fractional part and
            // never reads the length argument, whereas SQL Server truncates to the given number of
            // digits (ROUND(1.257, 2, 1) gives 1.250 there).
            case "ROUND": return (ps.Count > 2 ? "(CASE WHEN " + A(2) + " <> 0 THEN tsql_sub(" + A(0) + ", " + A(0) + " % 1) ELSE round(" + A(0) + ", " + A(1) + ") END)" : "round(" + A(0) + ", " + A(1) + ")");
            case "DATEADD": case "DATEDIFF": case "DATEPART": case "DATENAME":
                return "tsql_" + name.ToLowerInvariant() + "(" + Lit(Word(ps[0])) + (ps.Count > 1 ? ", " + Args(fc, 1) : "") + ")";
            case "YEAR": case "MONTH": case "DAY": return "tsql_datepart(" + Lit(name.ToLowerInvariant()) + ", " + A(0) + ")";
            case "SCOPE_IDENTITY": return Param(F.ScopeIdentity);
            case "IDENT_CURRENT": return "(SELECT seq FROM sqlite_sequence WHERE name = tsql_basename(" + A(0) + ") COLLATE NOCASE)";
            case "OBJECT_ID":
                return "coalesce((SELECT object_id FROM main.__tsql_objects WHERE name = tsql_basename(" + A(0) + ") COLLATE NOCASE"
                    + (ps.Count > 1 ? " AND type = rtrim(" + A(1) + ")" : "") + "), (SELECT -rowid FROM temp.sqlite_master WHERE type = 'table' AND name = tsql_basename(" + A(0) + ")))";
            case "OBJECT_NAME": return "(SELECT name FROM main.__tsql_objects WHERE object_id = " + A(0) + ")";
            case "COL_LENGTH":
                return "(SELECT tsql_typeinfo(CASE WHEN o.identity_col = c.name COLLATE NOCASE THEN o.identity_type ELSE c.type END, 'len') FROM main.__tsql_objects o JOIN pragma_table_info(o.name, 'main') c "
                    + "WHERE o.name = tsql_basename(" + A(0) + ") COLLATE NOCASE AND c.name = " + A(1) + " COLLATE NOCASE)";
            case "DB_ID":
                if (ps.Count == 0) return Param((long)I.S.Db.Id);
                return "(CASE lower(" + A(0) + ")" + string.Concat(I.S.Srv.All().Select(d => " WHEN " + Lit(d.Name.ToLowerInvariant()) + " THEN " + d.Id)) + " END)";
            case "DB_NAME":
                if (ps.Count == 0) return Param(I.S.DbName);
                return "(CASE " + A(0) + string.Concat(I.S.Srv.All().Select(d => " WHEN " + d.Id + " THEN " + Lit(d.Name))) + " END)";
            case "SERVERPROPERTY": case "DATABASEPROPERTYEX": case "OBJECTPROPERTY": case "COLUMNPROPERTY": case "HAS_DBACCESS":
                return "tsql_x(" + Lit(name) + (ps.Count > 0 ? ", " + Args(fc) : "") + ")";
            case "USER_NAME": case "SUSER_NAME": case "SUSER_SNAME": case "CURRENT_USER": case "SYSTEM_USER": case "USER": case "ORIGINAL_LOGIN":
                // Any arguments are ignored, and the user forms always give dbo, whereas SQL
                // Server's USER_NAME(id) looks up the user with that id and the current-user forms
                // give the actual database user.
                return Param(name.StartsWith("SUSER") || name is "SYSTEM_USER" or "ORIGINAL_LOGIN" ? I.S.UserName : "dbo");
            case "HOST_NAME": return Param(I.S.HostName);
            case "APP_NAME": return Param(I.S.AppName);
            case "ERROR_MESSAGE": return Param(F.CatchError?.Message);
            case "ERROR_NUMBER": return Param(F.CatchError == null ? null : (object)(long)F.CatchError.Number);
            case "ERROR_SEVERITY": return Param(F.CatchError == null ? null : (object)(long)F.CatchError.Class);
            case "ERROR_STATE": return Param(F.CatchError == null ? null : (object)(long)F.CatchError.State);
            // Inside a CATCH this always gives 0, whereas SQL Server reports the line where the
            // error was raised.
            case "ERROR_LINE": return Param(F.CatchError == null ? null : (object)0L);
            case "ERROR_PROCEDURE": return Param(F.CatchError == null ? null : F.ProcName);
            case "NEWID": return "tsql_newid()";
        }
        var low = name.ToLowerInvariant();
        if (Conv.Functions.ContainsKey(low)) return "tsql_" + low + "(" + Args(fc) + ")";
        return low + "(" + distinct + Args(fc) + ")";
    }

    // ---------------- predicates ----------------

    public string Bool(BooleanExpression b)
    {
        switch (b)
        {
            case BooleanComparisonExpression c:
                {
                    string op = c.ComparisonType switch
                    {
                        BooleanComparisonType.Equals => " = ", BooleanComparisonType.GreaterThan => " > ", BooleanComparisonType.LessThan => " < ",
                        BooleanComparisonType.GreaterThanOrEqualTo => " >= ", BooleanComparisonType.LessThanOrEqualTo => " <= ",
                        BooleanComparisonType.NotEqualToBrackets or BooleanComparisonType.NotEqualToExclamation => " <> ",
                        BooleanComparisonType.NotLessThan => " >= ", BooleanComparisonType.NotGreaterThan => " <= ",
                        BooleanComparisonType.IsDistinctFrom => " IS NOT ", BooleanComparisonType.IsNotDistinctFrom => " IS ",
                        _ => throw NotSupported(c, "outer join operators *= and =*")
                    };
                    return "(" + Expr(c.FirstExpression) + op + Expr(c.SecondExpression) + ")";
                }
            case BooleanBinaryExpression bb:
                return "(" + Bool(bb.FirstExpression) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression) + ")";
            case BooleanNotExpression bn: return "(NOT " + Bool(bn.Expression) + ")";
            case BooleanParenthesisExpression bp: return "(" + Bool(bp.Expression) + ")";
            case BooleanIsNullExpression isn: return "(" + Expr(isn.Expression) + (isn.IsNot ? " IS NOT NULL)" : " IS NULL)");
            case InPredicate ip:
                return "(" + Expr(ip.Expression) + (ip.NotDefined ? " NOT IN (" : " IN (")
                    + (ip.Subquery != null ? Query(ip.Subquery.QueryExpression) : string.Join(", ", ip.Values.Select(Expr))) + "))";
            case LikePredicate lp:
                {
                    bool cls = lp.SecondExpression is StringLiteral sl && sl.Value.Contains('[') || lp.SecondExpression is VariableReference;
                    if (cls)
                        return "(tsql_like(" + Expr(lp.FirstExpression) + ", " + Expr(lp.SecondExpression) + (lp.EscapeExpression != null ? ", " + Expr(lp.EscapeExpression) : "") + ")" + (lp.NotDefined ? " = 0)" : " = 1)");
                    return "(" + Expr(lp.FirstExpression) + (lp.NotDefined ? " NOT LIKE " : " LIKE ") + Expr(lp.SecondExpression)
                        + (lp.EscapeExpression != null ? " ESCAPE " + Expr(lp.EscapeExpression) : "") + ")";
                }
            case BooleanTernaryExpression bt:
                return "(" + Expr(bt.FirstExpression) + (bt.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT BETWEEN " : " BETWEEN ")
                    + Expr(bt.SecondExpression) + " AND " + Expr(bt.ThirdExpression) + ")";
            case ExistsPredicate ex: return "EXISTS (" + Query(ex.Subquery.QueryExpression) + ")";
        }
        throw NotSupported(b, b.GetType().Name);
    }

    // ---------------- static type of a select item ----------------

    public SqlType Hint(ScalarExpression e)
    {
        switch (e)
        {
            case VariableReference v: return F.TryGet(v.Name)?.Type;
            case CastCall c: return SqlType.FromRef(c.DataType, true);
            case ConvertCall c: return SqlType.FromRef(c.DataType, true);
            case ParenthesisExpression p: return Hint(p.Expression);
            case GlobalVariableExpression g:
                return g.Name.ToUpperInvariant() switch
                {
                    "@@IDENTITY" => SqlType.Numeric38, "@@VERSION" => SqlType.NVarCharMax, "@@SERVERNAME" or "@@SERVICENAME" or "@@LANGUAGE" => SqlType.SysName,
                    "@@DBTS" => new SqlType(TK.VarBinary, 8), _ => SqlType.Int
                };
            case IntegerLiteral: return SqlType.Int;
            case StringLiteral s: return new SqlType(s.IsNational ? TK.NVarChar : TK.VarChar, Math.Max(1, s.Value.Length));
            case ParameterlessCall pc when pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp: return SqlType.DateTime;
            case FunctionCall f:
                switch (f.FunctionName.Value.ToUpperInvariant())
                {
                    // DATEADD and SYSDATETIME are typed as datetime here, whereas SQL Server gives
                    // DATEADD the type of its date argument and gives SYSDATETIME datetime2.
                    case "GETDATE": case "GETUTCDATE": case "SYSDATETIME": case "DATEADD": return SqlType.DateTime;
                    case "COUNT": case "LEN": case "CHARINDEX": case "DATEDIFF": case "DATEPART": case "YEAR": case "MONTH": case "DAY": case "DB_ID": case "OBJECT_ID": case "ISNUMERIC": case "ISDATE": case "ERROR_NUMBER": case "PATINDEX":
                        return SqlType.Int;
                    case "COUNT_BIG": return SqlType.BigInt;
                    case "SCOPE_IDENTITY": case "IDENT_CURRENT": return SqlType.Numeric38;
                    case "NEWID": return SqlType.Guid;
                    case "DB_NAME": case "OBJECT_NAME": case "USER_NAME": case "SUSER_SNAME": case "HOST_NAME": case "APP_NAME": return SqlType.SysName;
                    case "ISNULL": return Hint(f.Parameters[0]);
                }
                break;
        }
        return null;
    }

    // ---------------- data changes ----------------

    /// <summary>A value written to a column, converted the way SQL Server converts on assignment.</summary>
    public static string Wrap(ColumnInfo c, string x)
    {
        if (c == null || c.Type == null || c.Identity) return x;
        if (c.Type.IsString && c.Type.Kind is not (TK.Char or TK.NChar)) return x;
        return "tsql_cv(" + Lit(c.Type.ToString()) + ", " + x + ")";
    }

    public (TableInfo, string) Target(TableReference t)
    {
        if (t is not NamedTableReference nt) throw NotSupported(t, "this target of INSERT/UPDATE/DELETE");
        var o = nt.SchemaObject;
        var ti = I.Table(o) ?? throw new TsqlError(208, $"Invalid object name '{o.BaseIdentifier.Value}'.");
        return (ti, Obj(o));
    }

    public string Insert(InsertSpecification s, out TableInfo ti)
    {
        (ti, var name) = Target(s.Target);
        var info = ti;
        var cols = s.Columns.Count > 0
            ? s.Columns.Select(c => info.Col(c.MultiPartIdentifier.Identifiers[^1].Value) ?? throw new TsqlError(207, $"Invalid column name '{c.MultiPartIdentifier.Identifiers[^1].Value}'.")).ToList()
            : ti.Cols.Where(c => !c.Identity).ToList();
        if (cols.Any(c => c.Identity) && !string.Equals(I.S.IdentityInsert, ti.Name, StringComparison.OrdinalIgnoreCase))
            throw new TsqlError(544, $"Cannot insert explicit value for identity column in table '{ti.Name}' when IDENTITY_INSERT is set to OFF.");
        string list = " (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ")";
        switch (s.InsertSource)
        {
            case ValuesInsertSource v when v.IsDefaultValues:
                return "INSERT INTO " + name + " DEFAULT VALUES";
            case ValuesInsertSource v:
                {
                    var rows = v.RowValues.Select(r =>
                    {
                        // A row with too many or too few values raises the same error 110 with the
                        // "fewer columns" text, whereas SQL Server uses 109 when the INSERT lists
                        // more columns than the VALUES row has values.
                        if (r.ColumnValues.Count != cols.Count) throw new TsqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.");
                        return "(" + string.Join(", ", r.ColumnValues.Select((x, i) => x is DefaultLiteral ? (cols[i].Default ?? "NULL") : Wrap(cols[i], Expr(x)))) + ")";
                    });
                    return "INSERT INTO " + name + list + " VALUES " + string.Join(", ", rows);
                }
            case SelectInsertSource si:
                {
                    string q = Query(si.Select);
                    if (!cols.Any(c => Wrap(c, "x") != "x")) return "INSERT INTO " + name + list + " " + q;
                    var src = string.Join(", ", cols.Select((c, i) => Q("c" + i)));
                    return "WITH \"__src\"(" + src + ") AS (" + q + ") INSERT INTO " + name + list + " SELECT " + string.Join(", ", cols.Select((c, i) => Wrap(c, Q("c" + i)))) + " FROM \"__src\"";
                }
        }
        throw NotSupported(s, "this INSERT source");
    }

    public List<ColumnInfo> InsertColumns(InsertSpecification s, TableInfo ti) =>
        s.Columns.Count > 0 ? s.Columns.Select(c => ti.Col(c.MultiPartIdentifier.Identifiers[^1].Value) ?? throw new TsqlError(207, $"Invalid column name '{c.MultiPartIdentifier.Identifiers[^1].Value}'.")).ToList()
            : ti.Cols.Where(c => !c.Identity).ToList();

    /// <summary>Finds the FROM entry that the UPDATE/DELETE target names (by alias or by table name).</summary>
    static NamedTableReference FindTarget(TableReference t, string name)
    {
        switch (t)
        {
            case NamedTableReference nt:
                if (nt.Alias != null ? nt.Alias.Value.Equals(name, StringComparison.OrdinalIgnoreCase) : nt.SchemaObject.BaseIdentifier.Value.Equals(name, StringComparison.OrdinalIgnoreCase)) return nt;
                return null;
            case JoinTableReference j: return FindTarget(j.FirstTableReference, name) ?? FindTarget(j.SecondTableReference, name);
            case JoinParenthesisTableReference jp: return FindTarget(jp.Join, name);
        }
        return null;
    }

    /// <summary>The FROM list without the target entry; join conditions that tied it go to WHERE.</summary>
    string FromWithout(FromClause f, NamedTableReference target, List<string> conds)
    {
        var parts = new List<string>();
        foreach (var t in f.TableReferences)
        {
            var r = Strip(t, target, conds);
            if (r != null) parts.Add(r);
        }
        return string.Join(", ", parts);
    }

    string Strip(TableReference t, NamedTableReference target, List<string> conds)
    {
        if (t == target) return null;
        if (t is QualifiedJoin qj && qj.QualifiedJoinType == QualifiedJoinType.Inner)
        {
            var a = Strip(qj.FirstTableReference, target, conds);
            var b = Strip(qj.SecondTableReference, target, conds);
            if (a == null || b == null) { conds.Add(Bool(qj.SearchCondition)); return a ?? b; }
            return a + " JOIN " + b + " ON " + Bool(qj.SearchCondition);
        }
        if (t is UnqualifiedJoin uj && uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin)
        {
            var a = Strip(uj.FirstTableReference, target, conds);
            var b = Strip(uj.SecondTableReference, target, conds);
            return a == null ? b : b == null ? a : a + " CROSS JOIN " + b;
        }
        if (FindTarget(t, target.Alias?.Value ?? target.SchemaObject.BaseIdentifier.Value) == target)
            throw NotSupported(t, "an outer join on the target of UPDATE");
        return TRef(t);
    }

    public string Update(UpdateSpecification s, out TableInfo ti)
    {
        string tname = s.Target is NamedTableReference tn ? tn.SchemaObject.BaseIdentifier.Value : null;
        NamedTableReference inFrom = s.FromClause == null || tname == null ? null : s.FromClause.TableReferences.Select(t => FindTarget(t, tname)).FirstOrDefault(x => x != null);
        string name; string alias = null;
        if (inFrom != null) { (ti, name) = Target(inFrom); alias = inFrom.Alias?.Value; }
        else (ti, name) = Target(s.Target);
        var info = ti;
        var sets = s.SetClauses.Select(sc =>
        {
            // A SET item that assigns a variable, such as @v = col or @v = col = x, is refused
            // here, unlike SQL Server, which accepts both forms in UPDATE.
            if (sc is not AssignmentSetClause a || a.Column == null) throw NotSupported(sc, "variable assignment in UPDATE");
            var cn = a.Column.MultiPartIdentifier.Identifiers[^1].Value;
            var col = info.Col(cn) ?? throw new TsqlError(207, $"Invalid column name '{cn}'.");
            if (col.Identity) throw new TsqlError(8102, $"Cannot update identity column '{col.Name}'.");
            string v = Expr(a.NewValue);
            // Only +=, -=, *= and /= read the old value; %=, &=, |= and ^= reach the last arm and
            // store the right-hand value alone, whereas SQL Server combines it with the column's
            // current value.
            v = a.AssignmentKind switch
            {
                AssignmentKind.AddEquals => "tsql_add(" + Q(col.Name) + ", " + v + ")", AssignmentKind.SubtractEquals => "tsql_sub(" + Q(col.Name) + ", " + v + ")",
                AssignmentKind.MultiplyEquals => Q(col.Name) + " * " + v, AssignmentKind.DivideEquals => Q(col.Name) + " / " + v, _ => v
            };
            return Q(col.Name) + " = " + Wrap(col, v);
        }).ToList();
        var sb = new StringBuilder("UPDATE " + name + (alias != null ? " AS " + Q(alias) : "") + " SET " + string.Join(", ", sets));
        var conds = new List<string>();
        if (s.FromClause != null)
        {
            string from = inFrom != null ? FromWithout(s.FromClause, inFrom, conds) : From(s.FromClause);
            if (from.Length > 0) sb.Append(" FROM ").Append(from);
        }
        if (s.WhereClause != null) conds.Add(Bool(s.WhereClause.SearchCondition));
        if (s.TopRowFilter != null)
            conds.Add("rowid IN (SELECT rowid FROM " + name + (s.WhereClause != null && s.FromClause == null ? " WHERE " + Bool(s.WhereClause.SearchCondition) : "") + " LIMIT " + Expr(s.TopRowFilter.Expression) + ")");
        if (conds.Count > 0) sb.Append(" WHERE ").Append(string.Join(" AND ", conds));
        return sb.ToString();
    }

    public string Delete(DeleteSpecification s, out TableInfo ti)
    {
        string tname = s.Target is NamedTableReference tn ? tn.SchemaObject.BaseIdentifier.Value : null;
        NamedTableReference inFrom = s.FromClause == null || tname == null ? null : s.FromClause.TableReferences.Select(t => FindTarget(t, tname)).FirstOrDefault(x => x != null);
        string name;
        if (inFrom != null) (ti, name) = Target(inFrom); else (ti, name) = Target(s.Target);
        string where = s.WhereClause != null ? " WHERE " + Bool(s.WhereClause.SearchCondition) : "";
        string limit = s.TopRowFilter != null ? " LIMIT " + Expr(s.TopRowFilter.Expression) : "";
        if (s.FromClause == null)
            return limit == "" ? "DELETE FROM " + name + where : "DELETE FROM " + name + " WHERE rowid IN (SELECT rowid FROM " + name + where + limit + ")";
        if (inFrom != null)
            return "DELETE FROM " + name + " WHERE rowid IN (SELECT " + Q(inFrom.Alias?.Value ?? inFrom.SchemaObject.BaseIdentifier.Value) + ".rowid FROM " + From(s.FromClause) + where + limit + ")";
        // On this path the TOP limit is never appended, so every row that matches is deleted,
        // whereas SQL Server stops after TOP n rows.
        return "DELETE FROM " + name + " WHERE EXISTS (SELECT 1 FROM " + From(s.FromClause) + where + ")";
    }
}
