// SQL Server stand-in: translates one T-SQL statement (tokens from Lexer.cs) into PostgreSQL.
// Identifiers are folded to lower case (SQL Server's names are case-insensitive); the spellings seen
// are kept in Names so that result columns come back as the T-SQL text wrote them.
using System.Text;

namespace SqlStandIn;

public class Translator
{
    public Func<string, List<string>> InsertColumns;   // pg table name -> columns without identity
    public Func<string, string> SchemaOf = db => Session.SchemaName(db);
    public Dictionary<string, string> Names = new();   // lower -> spelling seen in this statement
    public List<string> Vars = new();                   // variables referenced, in $n order
    public List<string> NewNames = new();               // names from DDL, to keep
    public bool TopLevel;                               // a statement whose result goes to the client
    List<Tok> t;

    static readonly HashSet<string> Hints = new(StringComparer.OrdinalIgnoreCase)
    { "NOLOCK", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK", "PAGLOCK", "READUNCOMMITTED", "READCOMMITTED", "SERIALIZABLE", "REPEATABLEREAD", "NOWAIT", "INDEX", "FORCESEEK" };
    static readonly HashSet<string> NotAlias = new(StringComparer.OrdinalIgnoreCase)
    { "ON", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "WITH", "SET", "AS", "OPTION", "FOR", "EXCEPT", "INTERSECT", "APPLY", "PIVOT", "WHEN", "THEN", "USING", "OUTPUT", "VALUES", "SELECT" };
    static readonly HashSet<string> PgReserved = new(StringComparer.OrdinalIgnoreCase)
    { "user", "offset", "limit", "window", "analyse", "analyze", "array", "asymmetric", "both", "do", "leading", "localtime", "placing", "returning", "symmetric", "trailing", "variadic", "verbose", "freeze", "ilike", "isnull", "notnull", "similar", "overlaps", "concurrently", "current_role", "session_user", "lateral", "only", "fetch", "collation" };

    public Translator(List<Tok> toks) { t = AliasEquals(toks); }

    /// <summary>SELECT alias = expr (T-SQL) -> SELECT expr AS alias.</summary>
    static List<Tok> AliasEquals(List<Tok> toks)
    {
        if (!toks.Any(x => x.IsOp("="))) return toks;
        var r = new List<Tok>(toks);
        for (int s = 0; s < r.Count; s++)
        {
            if (!r[s].Is("SELECT")) continue;
            int i = s + 1;
            if (i < r.Count && (r[i].Is("DISTINCT") || r[i].Is("ALL"))) i++;
            if (i < r.Count && r[i].Is("TOP")) { i++; if (i < r.Count && r[i].K == TK.LParen) { int d0 = 0; do { if (r[i].K == TK.LParen) d0++; else if (r[i].K == TK.RParen) d0--; i++; } while (d0 > 0 && i < r.Count); } else i++; }
            int itemStart = i, d = 0;
            for (int j = i; j <= r.Count; j++)
            {
                bool end = j == r.Count;
                if (!end)
                {
                    var k = r[j];
                    if (k.K == TK.LParen) { d++; continue; }
                    if (k.K == TK.RParen) { if (d == 0) end = true; else { d--; continue; } }
                    else if (d == 0 && k.K == TK.Word && (k.Is("FROM") || k.Is("INTO") || k.Is("WHERE") || k.Is("UNION") || k.Is("ORDER") || k.Is("GROUP") || k.Is("HAVING") || k.Is("EXCEPT") || k.Is("INTERSECT") || k.Is("OPTION") || k.Is("FOR"))) end = true;
                    else if (d == 0 && k.K == TK.Semi) end = true;
                }
                if (end || (d == 0 && r[j].K == TK.Comma))
                {
                    if (j - itemStart >= 3 && (r[itemStart].K == TK.Word || r[itemStart].K == TK.Quoted || (r[itemStart].K == TK.Str)) && r[itemStart + 1].IsOp("="))
                    {
                        var alias = r[itemStart]; if (alias.K == TK.Str) alias = new Tok(TK.Quoted, alias.T);
                        r.RemoveRange(itemStart, 2);
                        r.Insert(j - 2, new Tok(TK.Word, "AS"));
                        r.Insert(j - 1, alias);
                    }
                    if (end) break;
                    itemStart = j + 1;
                }
            }
        }
        return r;
    }

    // ------------------------------------------------------------ names
    public static string Q(string name)
    {
        var l = name.ToLowerInvariant();
        bool plain = l.Length > 0 && (char.IsLetter(l[0]) || l[0] == '_') && l.All(ch => (ch >= 'a' && ch <= 'z') || char.IsDigit(ch) || ch == '_' || ch > 127) && !PgReserved.Contains(l);
        return plain ? l : "\"" + l.Replace("\"", "\"\"") + "\"";
    }

    void Note(string name) { if (!string.IsNullOrEmpty(name)) Names[name.ToLowerInvariant()] = name; }

    bool IsIdent(int i) => i < t.Count && (t[i].K == TK.Word || t[i].K == TK.Quoted);

    /// <summary>Reads a dotted name at i (a.b, a..b, [a].[b]); returns the parts ("" for an empty part).</summary>
    List<string> ReadChain(ref int i, out bool anyQuoted)
    {
        var parts = new List<string> { t[i].T }; anyQuoted = t[i].K == TK.Quoted; i++;
        while (i < t.Count && t[i].K == TK.Dot)
        {
            if (i + 1 < t.Count && t[i + 1].K == TK.Dot) { parts.Add(""); i++; continue; }
            if (i + 1 < t.Count && (IsIdent(i + 1) || (t[i + 1].IsOp("*")))) { parts.Add(t[i + 1].T); anyQuoted |= t[i + 1].K == TK.Quoted; i += 2; continue; }
            break;
        }
        return parts;
    }

    /// <summary>Maps a T-SQL object/column name to PostgreSQL (database -> schema, dbo dropped, sys views).</summary>
    public string MapChain(List<string> parts, bool quotedFirst = false)
    {
        foreach (var x in parts) Note(x);
        string db = null;
        if (parts.Count >= 3 && (parts[1] == "" || parts[1].Equals("dbo", StringComparison.OrdinalIgnoreCase)) && !parts[0].Equals("dbo", StringComparison.OrdinalIgnoreCase))
        { db = parts[0]; parts = parts.Skip(2).ToList(); }
        parts = parts.Where((x, k) => !(x.Equals("dbo", StringComparison.OrdinalIgnoreCase) && k < parts.Count - 1) && x != "").ToList();
        if (parts.Count == 0) return "";
        var first = parts[0].ToLowerInvariant();
        if (parts.Count >= 2 && (first == "sys" || first == "information_schema"))
        {
            var v = (first == "sys" ? "sys_" : "is_") + parts[1].ToLowerInvariant();
            return "tsql." + v + string.Concat(parts.Skip(2).Select(x => "." + Q(x)));
        }
        if (parts.Count == 1 && !quotedFirst && first is "sysobjects" or "sysdatabases" or "syscolumns" or "sysprocesses" or "sysindexes")
            return "tsql." + first;
        if (db != null)
        {
            var dl = db.ToLowerInvariant();
            if (dl == "tempdb" && parts[0].StartsWith("#")) return string.Join(".", parts.Select(Q));
            if (dl == "master" && parts[0].ToLowerInvariant() is "sysdatabases" or "sysprocesses" or "sysobjects") return "tsql." + parts[0].ToLowerInvariant();
            if (dl == "master" && parts[0].ToLowerInvariant() == "sys" && parts.Count > 1) return "tsql.sys_" + parts[1].ToLowerInvariant();
            return Q(SchemaOf(db)) + "." + string.Join(".", parts.Select(x => x == "*" ? "*" : Q(x)));
        }
        return string.Join(".", parts.Select(x => x == "*" ? "*" : Q(x)));
    }

    // ------------------------------------------------------------ types
    public static string MapType(string tsql, bool column)
    {
        var s = tsql.Trim();
        string baseName = s, args = null;
        int k = s.IndexOf('(');
        if (k >= 0) { baseName = s.Substring(0, k).Trim(); args = s.Substring(k + 1).TrimEnd(')').Trim(); }
        baseName = baseName.Trim('[', ']').ToLowerInvariant();
        if (baseName.StartsWith("sys.")) baseName = baseName.Substring(4);
        string coll = column ? " COLLATE tsql.ci" : "";
        switch (baseName)
        {
            case "int": case "integer": return "integer";
            // Values outside 0 to 255 are accepted here, because tinyint becomes smallint; SQL
            // Server's tinyint rejects negative numbers and anything above 255.
            case "smallint": case "tinyint": return "smallint";
            case "bigint": return "bigint";
            case "bit": return "boolean";
            case "decimal": case "numeric": case "dec": return args == null ? "numeric(18,0)" : "numeric(" + args + ")";
            case "money": return "numeric(19,4)";
            case "smallmoney": return "numeric(10,4)";
            case "float": case "double precision": return "double precision";
            case "real": return "real";
            // Every datetime type, datetime2 included, gets three fractional digits in a column
            // here; SQL Server's datetime2 keeps seven digits by default, and its datetime rounds
            // to 1/300 of a second.
            case "datetime": case "smalldatetime": case "datetime2": return column ? "timestamp(3)" : "timestamp";
            case "datetimeoffset": return "timestamptz";
            case "date": return "date";
            case "time": return "time";
            case "char": case "nchar": case "character":
                return column ? "character(" + (args ?? "1") + ")" + coll : (args == null ? "text" : "character(" + args + ")");
            case "varchar": case "nvarchar": case "character varying": case "text": case "ntext": case "sysname": case "xml": case "sql_variant":
                // A string column becomes bpchar with no length, so the declared length is never
                // enforced in this stub; SQL Server refuses to insert a value longer than the
                // column's declared length.
                if (column) return "bpchar" + coll;
                return args == null || args.Equals("max", StringComparison.OrdinalIgnoreCase) ? "text" : "varchar(" + args + ")";
            // Here rowversion and timestamp are plain bytea columns that stay empty unless
            // written; SQL Server fills and updates a rowversion column itself on every insert and
            // update.
            case "varbinary": case "binary": case "image": case "rowversion": case "timestamp": return "bytea";
            case "uniqueidentifier": return "uuid";
            default: return s;
        }
    }

    // ------------------------------------------------------------ generic rewrite
    /// <summary>Rewrites tokens [a,b) into PostgreSQL text.</summary>
    public string Rw(int a, int b)
    {
        var o = new StringBuilder();
        string limit = null;
        bool onTrue = false;
        int i = a;
        while (i < b)
        {
            var k = t[i];
            switch (k.K)
            {
                case TK.Str:
                    if (i > a && t[i - 1].Is("AS")) { Note(k.T); o.Append(' ').Append("\"" + k.T.ToLowerInvariant().Replace("\"", "\"\"") + "\""); i++; break; } // AS 'alias'
                    o.Append(' ').Append("'").Append(k.T.Replace("'", "''")).Append("'");
                    i++; break;
                case TK.Num: o.Append(' ').Append(k.T); i++; break;
                case TK.Bin: o.Append(" '\\x").Append(k.T).Append("'::bytea"); i++; break;
                case TK.Var: o.Append(' ').Append(VarRef(k.T)); i++; break;
                case TK.Comma: o.Append(','); i++; break;
                case TK.Semi: i++; break;
                case TK.Dot: o.Append('.'); i++; break;
                case TK.Op:
                    {
                        string op = k.T switch { "!<" => ">=", "!>" => "<=", _ => k.T };
                        o.Append(' ').Append(op); i++; break;
                    }
                case TK.LParen:
                    {
                        int e = Match(i);
                        // table hint without WITH: t (NOLOCK)
                        if (i + 1 < b && t[i + 1].K == TK.Word && Hints.Contains(t[i + 1].T)) { i = e + 1; break; }
                        o.Append(" (").Append(Rw(i + 1, e)).Append(')');
                        i = e + 1;
                        if (onTrue)
                        {
                            if (i < b && t[i].Is("AS")) { o.Append(" AS"); i++; }
                            if (i < b && IsIdent(i) && !NotAlias.Contains(t[i].T)) { o.Append(' ').Append(Q(t[i].T)); Note(t[i].T); i++; }
                            if (i < b && t[i].K == TK.LParen) { int e2 = Match(i); o.Append(" (").Append(Rw(i + 1, e2)).Append(')'); i = e2 + 1; }
                            o.Append(" ON TRUE"); onTrue = false;
                        }
                        break;
                    }
                case TK.RParen: o.Append(')'); i++; break;
                case TK.Quoted:
                    {
                        var parts = ReadChain(ref i, out _);
                        o.Append(' ').Append(MapChain(parts, true));
                        break;
                    }
                case TK.Word:
                    {
                        string u = k.U;
                        if (u == "TOP" && (i + 1 < b))
                        {
                            i++;
                            string n;
                            if (t[i].K == TK.LParen) { int e = Match(i); n = Rw(i + 1, e); i = e + 1; }
                            else { n = t[i].K == TK.Var ? VarRef(t[i].T) : t[i].T; i++; }
                            bool percent = false;
                            if (i < b && t[i].Is("PERCENT")) { percent = true; i++; }
                            // WITH TIES is skipped, so only n rows come back; SQL Server also
                            // returns every further row that ties with the last one on the ORDER
                            // BY key.
                            if (i + 1 < b && t[i].Is("WITH") && t[i + 1].Is("TIES")) i += 2;
                            // TOP n PERCENT sets no LIMIT here, so all rows come back; SQL Server
                            // returns that percentage of the result rows.
                            if (!percent) limit = n;
                            break;
                        }
                        if (u == "WITH" && i + 2 < b && t[i + 1].K == TK.LParen && t[i + 2].K == TK.Word && Hints.Contains(t[i + 2].T)) { i = Match(i + 1) + 1; break; }
                        if ((u == "OUTER" || u == "CROSS") && i + 1 < b && t[i + 1].Is("APPLY"))
                        {
                            if (u == "OUTER") { o.Append(" LEFT JOIN LATERAL"); onTrue = true; } else o.Append(" CROSS JOIN LATERAL");
                            i += 2; break;
                        }
                        if (u == "LIKE")
                        {
                            // case-insensitive, with [a-z] classes: a regular expression made from the T-SQL pattern
                            bool not = o.ToString().TrimEnd().EndsWith(" NOT", StringComparison.OrdinalIgnoreCase);
                            if (not) o.Length = o.ToString().TrimEnd().Length - 4;
                            i++;
                            int e = Operand(i, b);
                            o.Append(not ? " !~* " : " ~* ").Append("tsql.likere(").Append(Rw(i, e)).Append(") COLLATE \"C\"");
                            i = e;
                            // The ESCAPE clause and its character are dropped from the output, so
                            // the escape character has no special meaning in this stub; in SQL
                            // Server it makes the wildcard that follows it match literally.
                            if (i + 1 < b && t[i].Is("ESCAPE")) i += 2;
                            break;
                        }
                        // COLLATE and the collation name are dropped, so the expression keeps its
                        // default comparison; SQL Server compares it under the named collation.
                        if (u == "COLLATE") { i += 2; break; }
                        if (i + 1 < b && t[i + 1].K == TK.LParen && !(i + 2 < b && t[i + 1].K == TK.Dot))
                        {
                            var f = Func(ref i, b);
                            if (f != null) { o.Append(' ').Append(f); break; }
                        }
                        if (u is "GETDATE" or "CURRENT_TIMESTAMP" or "SYSDATETIME")
                        {
                            o.Append(" localtimestamp"); i++;
                            if (i + 1 < b && t[i].K == TK.LParen && t[i + 1].K == TK.RParen) i += 2;
                            break;
                        }
                        if (i + 1 < b && t[i + 1].K == TK.Dot || k.T.StartsWith("#") || u is "SYSOBJECTS" or "SYSDATABASES" or "SYSCOLUMNS" or "SYSPROCESSES" or "SYSINDEXES")
                        {
                            var parts = ReadChain(ref i, out bool q);
                            o.Append(' ').Append(MapChain(parts, q));
                            break;
                        }
                        Note(k.T);
                        o.Append(' ').Append(IsKeywordLike(k.T) ? k.T : Q(k.T));
                        i++;
                        break;
                    }
                default: o.Append(' ').Append(k.T); i++; break;
            }
        }
        if (limit != null) o.Append(" LIMIT ").Append(limit);
        return o.ToString();
    }

    static bool IsKeywordLike(string w) => !PgReserved.Contains(w) && w.All(ch => char.IsLetterOrDigit(ch) || ch == '_');

    string VarRef(string name)
    {
        var l = name.ToLowerInvariant();
        // @@IDENTITY gets the same call as SCOPE_IDENTITY here, so the two always agree; in SQL
        // Server @@IDENTITY also sees identity values that triggers or other scopes generate in
        // the session.
        if (l == "@@identity") return "tsql.scope_identity()";
        // @@VERSION is a fixed text in this stub, not SQL Server's product and build description.
        if (l == "@@version") return "'Microsoft SQL Server stand-in (PostgreSQL)'";
        // @@SERVERNAME is always 'localhost' here; SQL Server returns the name of the instance.
        if (l == "@@servername") return "'localhost'";
        if (l == "@@spid") return "pg_backend_pid()";
        int idx = Vars.IndexOf(l);
        if (idx < 0) { Vars.Add(l); idx = Vars.Count - 1; }
        return "$" + (idx + 1);
    }

    public int Match(int i)
    {
        int d = 0;
        for (int j = i; j < t.Count; j++)
        {
            if (t[j].K == TK.LParen) d++;
            else if (t[j].K == TK.RParen) { d--; if (d == 0) return j; }
        }
        throw new TsqlException("Incorrect syntax: missing ')'.");
    }

    /// <summary>End of the primary expression starting at i (operand of LIKE).</summary>
    int Primary(int i, int b)
    {
        int j = i;
        if (j < b && t[j].K == TK.LParen) return Match(j) + 1;
        if (j < b && (t[j].K == TK.Word || t[j].K == TK.Quoted))
        {
            j++;
            while (j + 1 < b && t[j].K == TK.Dot) j += 2;
            if (j < b && t[j].K == TK.LParen) j = Match(j) + 1;
            return j;
        }
        return Math.Min(j + 1, b);
    }

    /// <summary>End of an operand made of primaries joined by arithmetic operators (right side of LIKE).</summary>
    int Operand(int i, int b)
    {
        int j = Primary(i, b);
        while (j < b && t[j].K == TK.Op && t[j].T is "+" or "-" or "*" or "/" or "%" or "||") j = Primary(j + 1, b);
        return j;
    }

    List<(int a, int b)> Args(int lp)
    {
        int e = Match(lp); var r = new List<(int, int)>(); int s = lp + 1, d = 0;
        for (int j = lp + 1; j < e; j++)
        {
            if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
            else if (t[j].K == TK.Comma && d == 0) { r.Add((s, j)); s = j + 1; }
        }
        if (e > s) r.Add((s, e));
        return r;
    }

    string TypeText(int a, int b) => string.Join("", Enumerable.Range(a, b - a).Select(j => t[j].T)).Trim();

    /// <summary>A function call at i (name followed by '('); null when not one the stand-in rewrites.</summary>
    string Func(ref int i, int b)
    {
        string name = t[i].U; int lp = i + 1; int e = Match(lp);
        var args = Args(lp);
        string A(int n) => Rw(args[n].a, args[n].b);
        string all() => string.Join(",", args.Select(x => Rw(x.a, x.b)));
        string r = null;
        switch (name)
        {
            case "ISNULL":
                // ISNULL(x, '') gives a string whatever x is
                if (args.Count == 2 && args[1].b == args[1].a + 1 && t[args[1].a].K == TK.Str && t[args[1].a].T == "") r = "coalesce(CAST(" + A(0) + " AS text), '')";
                else r = "coalesce(" + all() + ")";
                break;
            case "QUOTENAME": r = "tsql.quotename(" + all() + ")"; break;
            case "LEN": r = "tsql.len(" + all() + ")"; break;
            case "DATALENGTH": r = "octet_length(" + all() + ")"; break;
            case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": r = "localtimestamp"; break;
            case "GETUTCDATE": r = "(now() at time zone 'utc')"; break;
            case "NEWID": r = "gen_random_uuid()"; break;
            case "REPLICATE": r = "repeat(" + all() + ")"; break;
            case "SPACE": r = "repeat(' '," + all() + ")"; break;
            case "CHARINDEX": r = "tsql.charindex(" + all() + ")"; break;
            case "REPLACE": r = "tsql.replace(" + all() + ")"; break;
            case "STR": r = "tsql.str(" + all() + ")"; break;
            case "ROUND": r = "tsql.round(" + A(0) + "," + A(1) + ")"; break;
            case "ISNUMERIC": r = "tsql.isnumeric(" + all() + ")"; break;
            case "ISDATE": r = "tsql.isdate(" + all() + ")"; break;
            // IDENT_CURRENT's table argument is ignored, and the result is the same as
            // SCOPE_IDENTITY; SQL Server returns the last identity generated for the named table
            // in any session and scope.
            case "SCOPE_IDENTITY": case "IDENT_CURRENT": r = "tsql.scope_identity()"; break;
            case "OBJECT_ID": r = "tsql.object_id(" + all() + ")"; break;
            case "COL_LENGTH": r = "tsql.col_length(" + all() + ")"; break;
            case "DB_ID": r = "tsql.db_id(" + all() + ")"; break;
            case "DB_NAME": r = "tsql.db_name(" + all() + ")"; break;
            case "YEAR": case "MONTH": case "DAY": r = "tsql.datepart('" + name.ToLowerInvariant() + "'," + A(0) + ")"; break;
            case "DATEPART": r = "tsql.datepart('" + t[args[0].a].T.ToLowerInvariant() + "'," + A(1) + ")"; break;
            // DATENAME returns the part's number as text, for example '1' for January; SQL Server
            // returns names for the month and weekday parts, such as 'January' or 'Monday'.
            case "DATENAME": r = "tsql.datepart('" + t[args[0].a].T.ToLowerInvariant() + "'," + A(1) + ")::text"; break;
            case "DATEADD": r = "tsql.dateadd('" + t[args[0].a].T.ToLowerInvariant() + "'," + A(1) + "," + A(2) + ")"; break;
            case "DATEDIFF": r = "tsql.datediff('" + t[args[0].a].T.ToLowerInvariant() + "'," + A(1) + "," + A(2) + ")"; break;
            case "EOMONTH": r = "tsql.eomonth(" + all() + ")"; break;
            case "COUNT_BIG": r = "count(" + all() + ")"; break;
            case "COUNT":
                {
                    // SQL Server's COUNT is an int (PostgreSQL's a bigint, which GetInt32 refuses)
                    string inner = "count(" + (args.Count == 0 ? "" : Rw(lp + 1, e)) + ")";
                    if (e + 2 < t.Count && t[e + 1].Is("OVER") && t[e + 2].K == TK.LParen)
                    { int e2 = Match(e + 2); inner += " OVER (" + Rw(e + 3, e2) + ")"; e = e2; }
                    r = "CAST(" + inner + " AS integer)";
                    break;
                }
            // These always return 'sa' in this stub, whatever login or user is connected; SQL
            // Server returns the actual login or database user name.
            case "SUSER_SNAME": case "SUSER_NAME": case "USER_NAME": case "CURRENT_USER": r = "'sa'"; break;
            // HOST_NAME is always 'localhost' here; SQL Server returns the client workstation name
            // the connection reported.
            case "HOST_NAME": r = "'localhost'"; break;
            // APP_NAME is always an empty string here; SQL Server returns the application name
            // that the connection supplied.
            case "APP_NAME": r = "''"; break;
            case "IIF": r = "(CASE WHEN " + A(0) + " THEN " + A(1) + " ELSE " + A(2) + " END)"; break;
            case "STUFF": r = "overlay(" + A(0) + " placing " + A(3) + " from " + A(1) + " for " + A(2) + ")"; break;
            case "CAST":
                {
                    int asAt = -1, d = 0;
                    for (int j = lp + 1; j < e; j++) { if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--; else if (d == 0 && t[j].Is("AS")) asAt = j; }
                    if (asAt < 0) return null;
                    r = "CAST(" + Rw(lp + 1, asAt) + " AS " + MapType(TypeText(asAt + 1, e), false) + ")";
                    break;
                }
            // TRY_CAST becomes a plain CAST, so a value that cannot be converted raises a
            // PostgreSQL error; SQL Server's TRY_CAST returns NULL instead.
            case "TRY_CAST":
                {
                    int asAt = -1, d = 0;
                    for (int j = lp + 1; j < e; j++) { if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--; else if (d == 0 && t[j].Is("AS")) asAt = j; }
                    r = "CAST(" + Rw(lp + 1, asAt) + " AS " + MapType(TypeText(asAt + 1, e), false) + ")";
                    break;
                }
            // TRY_CONVERT is handled like CONVERT, so a failed conversion raises an error here
            // instead of giving NULL as SQL Server does.
            case "CONVERT": case "TRY_CONVERT":
                {
                    var ty = MapType(TypeText(args[0].a, args[0].b), false);
                    var tyl = ty.ToLowerInvariant();
                    bool str = tyl.StartsWith("varchar") || tyl == "text" || tyl.StartsWith("character");
                    if (args.Count >= 3)
                    {
                        var style = Rw(args[2].a, args[2].b);
                        if (str) r = "CAST(tsql.convert_str(" + A(1) + "," + style + ") AS " + ty + ")";
                        else if (tyl.StartsWith("timestamp") || tyl == "date") r = "CAST(tsql.convert_dt(" + A(1) + "::text," + style + ") AS " + ty + ")";
                        else r = "CAST(" + A(1) + " AS " + ty + ")";
                    }
                    else if (str) r = "CAST(tsql.convert_str(" + A(1) + ",0) AS " + ty + ")";
                    else r = "CAST(" + A(1) + " AS " + ty + ")";
                    break;
                }
            default: return null;
        }
        i = e + 1;
        return r;
    }

    // ------------------------------------------------------------ statements
    public List<string> Translate()
    {
        if (t.Count == 0) return new();
        string u = t[0].U;
        switch (u)
        {
            case "INSERT": return new() { Insert() };
            case "UPDATE": return new() { Update(0) };
            case "DELETE": return new() { Delete(0) };
            case "MERGE": return new() { Merge() };
            case "SELECT": return new() { Select() };
            case "TRUNCATE": return new() { Rw(0, t.Count) + " RESTART IDENTITY" };
            case "CREATE": case "ALTER": case "DROP": return Ddl();
            case "WITH": return new() { With() };
        }
        return new() { Rw(0, t.Count) };
    }

    string With()
    {
        // WITH name [(cols)] AS (...) [, ...] <main statement>
        int i = 1; var o = new StringBuilder("WITH");
        while (true)
        {
            o.Append(' ').Append(Q(t[i].T)); Note(t[i].T); i++;
            if (t[i].K == TK.LParen) { int e0 = Match(i); o.Append(" (").Append(Rw(i + 1, e0)).Append(')'); i = e0 + 1; }
            o.Append(" AS"); i++;
            int e = Match(i); o.Append(" (").Append(Rw(i + 1, e)).Append(')'); i = e + 1;
            if (i < t.Count && t[i].K == TK.Comma) { o.Append(','); i++; continue; }
            break;
        }
        var rest = t.GetRange(i, t.Count - i);
        var sub = new Translator(rest) { InsertColumns = InsertColumns, SchemaOf = SchemaOf, Names = Names, Vars = Vars, NewNames = NewNames };
        string main = rest.Count > 0 ? sub.Translate()[0] : "";
        return o + " " + main;
    }

    static readonly HashSet<string> NotAliasEnd = new(StringComparer.OrdinalIgnoreCase) { "END", "NULL", "DESC", "ASC" };

    /// <summary>Columns SQL Server leaves unnamed (expressions without an alias) are named "?column?",
    /// which goes out as an empty name.</summary>
    void Unnamed()
    {
        int i = 1;
        if (i < t.Count && (t[i].Is("DISTINCT") || t[i].Is("ALL"))) i++;
        if (i < t.Count && t[i].Is("TOP")) { i++; i = t[i].K == TK.LParen ? Match(i) + 1 : i + 1; if (i < t.Count && t[i].Is("PERCENT")) i++; }
        int s = i, d = 0;
        for (int j = i; j <= t.Count; j++)
        {
            bool end = j == t.Count;
            if (!end)
            {
                var k = t[j];
                if (k.K == TK.LParen) { d++; continue; }
                if (k.K == TK.RParen) { d--; continue; }
                if (d == 0 && k.K == TK.Word && (k.Is("FROM") || k.Is("INTO") || k.Is("WHERE") || k.Is("UNION") || k.Is("ORDER") || k.Is("GROUP") || k.Is("HAVING") || k.Is("EXCEPT") || k.Is("INTERSECT") || k.Is("OPTION") || k.Is("FOR"))) end = true;
            }
            if (!end && !(d == 0 && t[j].K == TK.Comma)) continue;
            int n = j - s;
            if (n > 0)
            {
                var last = t[j - 1];
                bool alias = n >= 2 && (t[j - 2].Is("AS") || ((last.K == TK.Word && !NotAliasEnd.Contains(last.T) || last.K == TK.Quoted) && t[j - 2].K is TK.RParen or TK.Str or TK.Num or TK.Word or TK.Quoted && !t[j - 2].Is("CASE")));
                bool column = Enumerable.Range(s, n).All(x => (x - s) % 2 == 0 ? (t[x].K is TK.Word or TK.Quoted || t[x].IsOp("*")) : t[x].K == TK.Dot);
                if (!alias && !column)
                {
                    t.Insert(j, new Tok(TK.Word, "AS")); t.Insert(j + 1, new Tok(TK.Quoted, "?column?"));
                    j += 2;
                }
            }
            if (end) break;
            s = j + 1;
        }
    }

    string Select()
    {
        if (TopLevel) Unnamed();
        // SELECT ... INTO #t FROM ...  ->  INTO TEMP
        int d = 0;
        for (int j = 0; j < t.Count; j++)
        {
            if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
            else if (d == 0 && t[j].Is("INTO") && j + 1 < t.Count && t[j + 1].T.StartsWith("#"))
                return Rw(0, j) + " INTO TEMP " + Rw(j + 1, t.Count);
        }
        return Rw(0, t.Count);
    }

    int FindTop(string word, int from, int to = -1)
    {
        if (to < 0) to = t.Count;
        int d = 0;
        for (int j = from; j < to; j++)
        {
            if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
            else if (d == 0 && t[j].Is(word)) return j;
        }
        return -1;
    }

    string Insert()
    {
        int i = 1;
        if (t[i].Is("INTO")) i++;
        int ns = i;
        var parts = ReadChain(ref i, out bool q);
        string table = MapChain(parts, q);
        while (i < t.Count && t[i].Is("WITH") && i + 1 < t.Count && t[i + 1].K == TK.LParen) i = Match(i + 1) + 1;
        string cols = "";
        if (i < t.Count && t[i].K == TK.LParen && !(i + 1 < t.Count && t[i + 1].Is("SELECT")))
        {
            int e = Match(i);
            var names = new List<string>();
            for (int j = i + 1; j < e; j++) if (IsIdent(j)) { int jj = j; var ch = ReadChain(ref jj, out _); names.Add(Q(ch[^1])); Note(ch[^1]); j = jj - 1; }
            cols = " (" + string.Join(",", names) + ")";
            i = e + 1;
        }
        else if (InsertColumns != null && !(i < t.Count && t[i].Is("DEFAULT")))
        {
            var list = InsertColumns(table);
            if (list != null && list.Count > 0)
            {
                // positional: SQL Server leaves IDENTITY columns out; a short VALUES list is its Msg 213
                int given = CountValues(i);
                if (given > 0 && given < list.Count && t[i].Is("VALUES")) throw new TsqlException("Column name or number of supplied values does not match table definition.", 213);
                if (given > 0 && given < list.Count) list = list.Take(given).ToList();
                cols = " (" + string.Join(",", list.Select(Q)) + ")";
            }
        }
        // OUTPUT inserted.x -> RETURNING (placed at the end)
        string returning = "";
        if (i < t.Count && t[i].Is("OUTPUT"))
        {
            int v = i + 1; while (v < t.Count && !t[v].Is("VALUES") && !t[v].Is("SELECT")) v++;
            returning = " RETURNING " + Rw(i + 1, v).Replace("inserted.", "").Replace("INSERTED.", "");
            i = v;
        }
        return "INSERT INTO " + table + cols + " " + Rw(i, t.Count) + returning;
    }

    int CountValues(int i)
    {
        if (i < t.Count && t[i].Is("VALUES") && i + 1 < t.Count && t[i + 1].K == TK.LParen) return Args(i + 1).Count;
        if (i < t.Count && t[i].Is("SELECT"))
        {
            int from = FindTop("FROM", i + 1); int end = from < 0 ? t.Count : from;
            int d = 0, n = 1;
            for (int j = i + 1; j < end; j++) { if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--; else if (d == 0 && t[j].K == TK.Comma) n++; else if (d == 0 && (t[j].Is("UNION") || t[j].Is("WHERE") || t[j].Is("ORDER"))) break; }
            return n;
        }
        return 0;
    }

    // table sources of a FROM clause: (start, end-of-name, alias)
    List<(string table, string alias)> Sources(int from, int end)
    {
        var r = new List<(string, string)>(); int d = 0;
        for (int j = from; j < end; j++)
        {
            if (t[j].K == TK.LParen) { d++; continue; }
            if (t[j].K == TK.RParen) { d--; continue; }
            if (d != 0) continue;
            bool starts = j == from || t[j - 1].Is("JOIN") || t[j - 1].K == TK.Comma || t[j - 1].Is("FROM") || t[j - 1].Is("USING");
            if (starts && IsIdent(j))
            {
                int jj = j; var parts = ReadChain(ref jj, out bool q); string name = MapChain(parts, q);
                if (jj < end && t[jj].Is("AS")) jj++;
                string alias = null;
                if (jj < end && IsIdent(jj) && !NotAlias.Contains(t[jj].T)) alias = t[jj].T;
                r.Add((name, alias ?? parts[^1]));
                j = jj - 1;
            }
        }
        return r;
    }

    string SetList(int a, int b)
    {
        // T.col = expr -> col = expr
        var o = new StringBuilder(); int d = 0, s = a;
        var items = new List<(int, int)>();
        for (int j = a; j < b; j++)
        {
            if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
            else if (d == 0 && t[j].K == TK.Comma) { items.Add((s, j)); s = j + 1; }
        }
        items.Add((s, b));
        var outs = new List<string>();
        foreach (var (x, y) in items)
        {
            int j = x;
            if (IsIdent(j))
            {
                var parts = ReadChain(ref j, out _);
                Note(parts[^1]);
                string opx = t[j].T; j++;
                string lhs = Q(parts[^1]);
                string rhs = Rw(j, y);
                if (opx == "+=") rhs = lhs + " +" + rhs; else if (opx == "-=") rhs = lhs + " -" + rhs;
                outs.Add(lhs + " =" + rhs);
            }
            else outs.Add(Rw(x, y));
        }
        return string.Join(",", outs);
    }

    string Update(int s)
    {
        int i = s + 1;
        string limit = null;
        if (t[i].Is("TOP")) { i++; int e = Match(i); limit = Rw(i + 1, e); i = e + 1; }
        var tparts = ReadChain(ref i, out bool q);
        string target = MapChain(tparts, q);
        while (i < t.Count && t[i].Is("WITH") && i + 1 < t.Count && t[i + 1].K == TK.LParen) i = Match(i + 1) + 1;
        if (i < t.Count && t[i].K == TK.LParen && i + 1 < t.Count && Hints.Contains(t[i + 1].T)) i = Match(i) + 1;
        int set = i; // SET
        int from = FindTop("FROM", set + 1), where = FindTop("WHERE", set + 1);
        int opt = FindTop("OPTION", set + 1); int end = opt < 0 ? t.Count : opt;
        int outp = FindTop("OUTPUT", set + 1);
        int setEnd = new[] { from, where, outp, end }.Where(x => x > 0).Min();
        string sets = SetList(set + 1, setEnd);
        if (from < 0)
            return "UPDATE " + target + " SET " + sets + (where > 0 ? " WHERE" + Rw(where + 1, end) : "");
        int fromEnd = where > 0 ? where : end;
        var srcs = Sources(from + 1, fromEnd);
        var hit = srcs.FirstOrDefault(x => string.Equals(x.alias, tparts[^1], StringComparison.OrdinalIgnoreCase));
        string fromText = Rw(from + 1, fromEnd);
        string w = where > 0 ? Rw(where + 1, end) : null;
        if (hit.table == null)
            return "UPDATE " + target + " SET " + sets + " FROM" + fromText + (w != null ? " WHERE" + w : "");
        return "UPDATE " + hit.table + " AS tsql_u SET " + sets + " FROM" + fromText + " WHERE tsql_u.ctid = " + Q(hit.alias) + ".ctid" + (w != null ? " AND (" + w + ")" : "");
    }

    string Delete(int s)
    {
        int i = s + 1;
        if (t[i].Is("TOP")) { i++; i = Match(i) + 1; }
        if (t[i].Is("FROM")) i++;
        var tparts = ReadChain(ref i, out bool q);
        string target = MapChain(tparts, q);
        while (i < t.Count && t[i].Is("WITH") && i + 1 < t.Count && t[i + 1].K == TK.LParen) i = Match(i + 1) + 1;
        string alias = null;
        if (i < t.Count && t[i].Is("AS")) i++;
        if (i < t.Count && IsIdent(i) && !NotAlias.Contains(t[i].T)) { alias = t[i].T; i++; }
        int from = FindTop("FROM", i), where = FindTop("WHERE", i);
        int end = t.Count;
        string w = where > 0 ? Rw(where + 1, end) : null;
        if (from < 0)
            return "DELETE FROM " + target + (alias != null ? " AS " + Q(alias) : "") + (w != null ? " WHERE" + w : "");
        int fromEnd = where > 0 ? where : end;
        var srcs = Sources(from + 1, fromEnd);
        var hit = srcs.FirstOrDefault(x => string.Equals(x.alias, tparts[^1], StringComparison.OrdinalIgnoreCase));
        string fromText = Rw(from + 1, fromEnd);
        if (hit.table == null)
            return "DELETE FROM " + target + " USING" + fromText + (w != null ? " WHERE" + w : "");
        return "DELETE FROM " + hit.table + " AS tsql_u USING" + fromText + " WHERE tsql_u.ctid = " + Q(hit.alias) + ".ctid" + (w != null ? " AND (" + w + ")" : "");
    }

    string Merge()
    {
        // MERGE as PostgreSQL 15 has it: no BY TARGET, no hints, unqualified SET targets
        var o = new StringBuilder();
        int i = 0;
        while (i < t.Count)
        {
            int set = -1, d = 0;
            for (int j = i; j < t.Count; j++)
            {
                if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
                else if (d == 0 && t[j].Is("SET") && j > 0 && t[j - 1].Is("UPDATE")) { set = j; break; }
            }
            if (set < 0) { o.Append(MergeRw(i, t.Count)); break; }
            o.Append(MergeRw(i, set)).Append(" SET ");
            int we = FindTop("WHEN", set + 1); if (we < 0) we = t.Count;
            int oe = FindTop("OUTPUT", set + 1); if (oe > 0 && oe < we) we = oe;
            o.Append(SetList(set + 1, we));
            i = we;
        }
        return o.ToString();
    }

    string MergeRw(int a, int b)
    {
        var o = new StringBuilder(); int s = a;
        for (int j = a; j < b; j++)
        {
            if (t[j].Is("BY") && j + 1 < b && t[j + 1].Is("TARGET")) { o.Append(Rw(s, j)); s = j + 2; j++; }
            else if (t[j].Is("INSERT") && j + 1 < b && t[j + 1].K == TK.LParen)
            {
                o.Append(Rw(s, j + 1)); int e = Match(j + 1);
                var names = new List<string>();
                for (int k = j + 2; k < e; k++) if (IsIdent(k)) { int kk = k; var ch = ReadChain(ref kk, out _); names.Add(Q(ch[^1])); Note(ch[^1]); k = kk - 1; }
                o.Append(" (").Append(string.Join(",", names)).Append(')');
                s = e + 1; j = e;
            }
        }
        o.Append(Rw(s, b));
        return o.ToString();
    }

    // ------------------------------------------------------------ DDL
    List<string> Ddl()
    {
        string u0 = t[0].U; int i = 1;
        if (t[i].Is("OR") && t[i + 1].Is("ALTER")) { u0 = "ALTER"; i += 2; }
        bool unique = false;
        if (t[i].Is("UNIQUE")) { unique = true; i++; }
        if (t[i].Is("CLUSTERED") || t[i].Is("NONCLUSTERED")) i++;
        string what = t[i].U; i++;
        switch (u0 + " " + what)
        {
            case "CREATE TABLE": return new() { CreateTable(i) };
            case "ALTER TABLE": return AlterTable(i);
            case "CREATE INDEX": return new() { CreateIndex(i, unique) };
            case "CREATE VIEW": case "ALTER VIEW":
                {
                    var parts = ReadChain(ref i, out bool q); string name = MapChain(parts, q);
                    NewNames.Add(parts[^1]);
                    string cols = "";
                    if (t[i].K == TK.LParen) { int e = Match(i); cols = " (" + Rw(i + 1, e) + ")"; i = e + 1; }
                    while (!t[i].Is("AS")) i++;
                    i++;
                    var body = t.GetRange(i, t.Count - i);
                    var sub = new Translator(body) { InsertColumns = InsertColumns, SchemaOf = SchemaOf, Names = Names, Vars = Vars, NewNames = NewNames };
                    string sel = sub.Translate()[0];
                    foreach (var tk in body) if (tk.K == TK.Word || tk.K == TK.Quoted) NewNames.Add(tk.T);
                    var r = new List<string>();
                    if (u0 == "ALTER") r.Add("DROP VIEW IF EXISTS " + name);
                    r.Add("CREATE VIEW " + name + cols + " AS " + sel);
                    return r;
                }
            case "DROP INDEX":
                {
                    var r = new List<string>();
                    if (t[i].Is("IF") && t[i + 1].Is("EXISTS")) i += 2;
                    var parts = ReadChain(ref i, out _);
                    string table, idx;
                    if (i < t.Count && t[i].Is("ON")) { i++; idx = parts[^1]; var tp = ReadChain(ref i, out _); table = tp[^1]; }
                    else { idx = parts[^1]; table = parts.Count > 1 ? parts[^2] : ""; }
                    r.Add("DROP INDEX IF EXISTS " + Q(table.ToLowerInvariant() + "$" + idx));
                    return r;
                }
            case "DROP TABLE": case "DROP VIEW":
                {
                    var r = Rw(0, t.Count);
                    return new() { r };
                }
        }
        return new() { Rw(0, t.Count) };
    }

    string CreateIndex(int i, bool unique)
    {
        string idx = t[i].T; i++;
        i++; // ON
        var parts = ReadChain(ref i, out bool q); string table = MapChain(parts, q);
        int e = Match(i);
        var cols = new List<string>();
        foreach (var (a, b) in Args(i)) cols.Add(Rw(a, b));
        i = e + 1;
        string extra = "";
        while (i < t.Count)
        {
            if (t[i].Is("INCLUDE")) { int e2 = Match(i + 1); extra += " INCLUDE (" + Rw(i + 2, e2) + ")"; i = e2 + 1; }
            else if (t[i].Is("WHERE")) { int w = i + 1; int stop = FindTop("WITH", w); if (stop < 0) stop = t.Count; extra += " WHERE" + Rw(w, stop); i = stop; }
            else if (t[i].Is("WITH") && i + 1 < t.Count && t[i + 1].K == TK.LParen) i = Match(i + 1) + 1;
            else i++;
        }
        return "CREATE " + (unique ? "UNIQUE " : "") + "INDEX IF NOT EXISTS " + Q(parts[^1].ToLowerInvariant() + "$" + idx) + " ON " + table + " (" + string.Join(",", cols) + ")" + extra;
    }

    string CreateTable(int i)
    {
        var parts = ReadChain(ref i, out bool q); string name = MapChain(parts, q);
        NewNames.Add(parts[^1]);
        bool temp = parts[^1].StartsWith("#");
        int lp = i; int e = Match(lp);
        var items = Args(lp).Select(x => ColumnDef(x.a, x.b)).Where(x => x != null);
        return "CREATE " + (temp ? "TEMP " : "") + "TABLE " + name + " (" + string.Join(", ", items) + ")";
    }

    static readonly HashSet<string> ConstraintStarts = new(StringComparer.OrdinalIgnoreCase) { "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX" };

    /// <summary>A column definition or table constraint in CREATE TABLE / ALTER TABLE ADD.</summary>
    public string ColumnDef(int a, int b)
    {
        if (t[a].K == TK.Word && ConstraintStarts.Contains(t[a].T))
        {
            if (t[a].Is("CONSTRAINT") && a + 2 < b && (t[a + 2].Is("DEFAULT"))) return null;
            // An inline INDEX definition inside CREATE TABLE is dropped, so no index is created;
            // SQL Server creates that index with the table.
            if (t[a].Is("INDEX")) return null;
            return Constraint(a, b);
        }
        string col = t[a].T; NewNames.Add(col);
        int i = a + 1;
        // A computed column becomes an ordinary text column, and its expression is thrown away; in
        // SQL Server the column's value is computed from the expression and cannot be written
        // directly.
        if (i < b && t[i].Is("AS")) return Q(col) + " text"; // computed column: not kept
        int ts = i; i++;
        if (i < b && t[i].Is("VARYING")) i++;
        if (i < b && t[i].K == TK.LParen) i = Match(i) + 1;
        string type = MapType(TypeText(ts, i), true);
        var o = new StringBuilder(Q(col) + " " + type);
        while (i < b)
        {
            var k = t[i];
            if (k.Is("IDENTITY"))
            {
                string seed = "1", inc = "1";
                if (i + 1 < b && t[i + 1].K == TK.LParen) { var ar = Args(i + 1); if (ar.Count == 2) { seed = Rw(ar[0].a, ar[0].b); inc = Rw(ar[1].a, ar[1].b); } i = Match(i + 1) + 1; } else i++;
                o.Append(" GENERATED BY DEFAULT AS IDENTITY (START WITH " + seed.Trim() + " INCREMENT BY " + inc.Trim() + ")");
                continue;
            }
            if (k.Is("COLLATE")) { i += 2; continue; }
            // ROWGUIDCOL, SPARSE and FILESTREAM are skipped with no effect here; in SQL Server
            // they change how the column is stored or identified.
            if (k.Is("ROWGUIDCOL") || k.Is("SPARSE") || k.Is("FILESTREAM") || k.Is("CLUSTERED") || k.Is("NONCLUSTERED")) { i++; continue; }
            if (k.Is("CONSTRAINT")) { i += 2; continue; }
            if (k.Is("DEFAULT"))
            {
                int j = i + 1; int e = Primary(j, b);
                // a default may be a signed number: DEFAULT -1
                if (t[j].IsOp("-") || t[j].IsOp("+")) e = Primary(j + 1, b);
                string v = Rw(j, e);
                if (type == "boolean") v = v.Trim() switch { "0" or "(0)" or "((0))" => "false", "1" or "(1)" or "((1))" => "true", _ => v };
                o.Append(" DEFAULT" + v); i = e; continue;
            }
            if (k.Is("WITH") && i + 1 < b && t[i + 1].K == TK.LParen) { i = Match(i + 1) + 1; continue; }
            if (k.Is("ON") && i + 1 < b && (t[i + 1].Is("PRIMARY") || t[i + 1].K == TK.Quoted)) { i += 2; continue; }
            if ((k.Is("PRIMARY") || k.Is("UNIQUE")) && (k.Is("UNIQUE") ? i + 1 : i + 2) is int at && at < b)
            {
                // a table constraint written without a comma: col type PRIMARY KEY CLUSTERED (col)
                int a2 = at; while (a2 < b && (t[a2].Is("CLUSTERED") || t[a2].Is("NONCLUSTERED"))) a2++;
                if (a2 < b && t[a2].K == TK.LParen) { o.Append(", ").Append(Constraint(i, b)); break; }
                if (k.Is("PRIMARY")) { o.Append(" PRIMARY KEY"); i += 2; continue; }
            }
            if (k.Is("ASC") || k.Is("DESC")) { i++; continue; }
            if (k.Is("REFERENCES"))
            {
                int j = i + 1; var rp = ReadChain(ref j, out bool rq); o.Append(" REFERENCES " + MapChain(rp, rq));
                if (j < b && t[j].K == TK.LParen) { int e2 = Match(j); o.Append(" (" + Rw(j + 1, e2) + ")"); j = e2 + 1; }
                i = j; continue;
            }
            o.Append(Rw(i, i + 1)); i++;
        }
        return o.ToString();
    }

    string Constraint(int a, int b)
    {
        var o = new StringBuilder(); int i = a;
        while (i < b)
        {
            var k = t[i];
            if (k.Is("CONSTRAINT")) { o.Append(" CONSTRAINT ").Append(Q(t[i + 1].T)); i += 2; continue; }
            if (k.Is("CLUSTERED") || k.Is("NONCLUSTERED")) { i++; continue; }
            if (k.Is("WITH") && i + 1 < b && t[i + 1].K == TK.LParen) { i = Match(i + 1) + 1; continue; }
            if (k.Is("ON") && i + 1 < b && (t[i + 1].Is("PRIMARY") || t[i + 1].K == TK.Quoted)) { i += 2; continue; }
            if (k.K == TK.LParen)
            {
                int e = Match(i);
                bool keyList = i > a && (t[i - 1].Is("KEY") || t[i - 1].Is("UNIQUE") || t[i - 1].Is("CLUSTERED") || t[i - 1].Is("NONCLUSTERED"));
                if (keyList)
                {
                    var cols = new List<string>();
                    for (int j = i + 1; j < e; j++) if (IsIdent(j) && !t[j].Is("ASC") && !t[j].Is("DESC")) { cols.Add(Q(t[j].T)); Note(t[j].T); }
                    o.Append(" (").Append(string.Join(",", cols)).Append(')');
                }
                else o.Append(" (").Append(Rw(i + 1, e)).Append(')');
                i = e + 1; continue;
            }
            if (k.Is("REFERENCES"))
            {
                int j = i + 1; var rp = ReadChain(ref j, out bool rq); o.Append(" REFERENCES " + MapChain(rp, rq)); i = j; continue;
            }
            o.Append(Rw(i, i + 1)); i++;
        }
        return o.ToString();
    }

    List<string> AlterTable(int i)
    {
        var parts = ReadChain(ref i, out bool q); string name = MapChain(parts, q);
        var r = new List<string>();
        if (t[i].Is("WITH") && (t[i + 1].Is("CHECK") || t[i + 1].Is("NOCHECK"))) i += 2;
        // ALTER TABLE ... CHECK/NOCHECK CONSTRAINT and ALTER TABLE ... SET produce no statement at
        // all; SQL Server enables or disables the constraint checks, or changes the table option.
        if (i >= t.Count || t[i].Is("NOCHECK") || t[i].Is("CHECK") || t[i].Is("SET")) return r;
        if (t[i].Is("ADD"))
        {
            i++;
            // ADD CONSTRAINT n DEFAULT v FOR col
            int defAt = -1, forAt = -1;
            for (int j = i; j < t.Count; j++) { if (t[j].Is("DEFAULT") && defAt < 0) defAt = j; if (t[j].Is("FOR")) forAt = j; }
            if (defAt >= 0 && forAt > defAt && (t[i].Is("DEFAULT") || (t[i].Is("CONSTRAINT") && defAt == i + 2)))
            {
                r.Add("ALTER TABLE " + name + " ALTER COLUMN " + Q(t[forAt + 1].T) + " SET DEFAULT" + Rw(defAt + 1, forAt));
                return r;
            }
            var items = new List<string>(); int d = 0, s = i;
            for (int j = i; j <= t.Count; j++)
            {
                if (j == t.Count || (d == 0 && t[j].K == TK.Comma)) { var c = ColumnDef(s, j); if (c != null) items.Add(t[s].K == TK.Word && ConstraintStarts.Contains(t[s].T) ? "ADD " + c : "ADD COLUMN " + c); s = j + 1; continue; }
                if (t[j].K == TK.LParen) d++; else if (t[j].K == TK.RParen) d--;
            }
            r.Add("ALTER TABLE " + name + " " + string.Join(", ", items));
            return r;
        }
        if (t[i].Is("ALTER") && t[i + 1].Is("COLUMN"))
        {
            string col = Q(t[i + 2].T); int j = i + 3; int ts = j; j++;
            if (j < t.Count && t[j].K == TK.LParen) j = Match(j) + 1;
            string type = MapType(TypeText(ts, j), true);
            string baseType = type.Replace(" COLLATE tsql.ci", "");
            r.Add("ALTER TABLE " + name + " ALTER COLUMN " + col + " TYPE " + type + " USING " + col + "::" + baseType);
            for (; j < t.Count; j++)
            {
                if (t[j].Is("NOT") && j + 1 < t.Count && t[j + 1].Is("NULL")) { r.Add("ALTER TABLE " + name + " ALTER COLUMN " + col + " SET NOT NULL"); j++; }
                else if (t[j].Is("NULL")) r.Add("ALTER TABLE " + name + " ALTER COLUMN " + col + " DROP NOT NULL");
            }
            return r;
        }
        if (t[i].Is("DROP"))
        {
            i++;
            bool column = t[i].Is("COLUMN"); bool cons = t[i].Is("CONSTRAINT");
            if (column || cons) i++;
            if (t[i].Is("IF") && t[i + 1].Is("EXISTS")) i += 2;
            var items = new List<string>();
            for (int j = i; j < t.Count; j++) if (IsIdent(j)) items.Add((cons ? "DROP CONSTRAINT IF EXISTS " : "DROP COLUMN ") + Q(t[j].T));
            r.Add("ALTER TABLE " + name + " " + string.Join(", ", items));
            return r;
        }
        r.Add(Rw(0, t.Count));
        return r;
    }
}
