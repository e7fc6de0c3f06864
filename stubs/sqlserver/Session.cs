// SQL Server stand-in: one client session. Runs T-SQL batches: control flow, variables, procedures
// and cursors here; every other statement is translated (Translator.cs) and run on PostgreSQL,
// where each SQL Server database is a schema of one cluster.
using System.Data;
using System.Globalization;
using Npgsql;
using NpgsqlTypes;

namespace SqlStandIn;

/// <summary>
/// Control flow, variables, cursors and procedures are interpreted here and every other statement
/// runs on PostgreSQL, so SQL Server behaviour holds only as far as this code carries it:
/// procedures are stored as text in tsql.procs under their database's schema and reparsed on every
/// call, error numbers come from a short map of SQLSTATEs with 50000 for the rest, and result
/// column names regain their case from tsql.names.
/// </summary>
public class Var { public string Type; public object Value; public Var(string t, object v) { Type = t; Value = v; } }

public class Col { public string Name; public Type ClrType; public string PgType; public int Precision = 38, Scale = -1; }
public class ResultSet { public List<Col> Cols = new(); public List<object[]> Rows = new(); }

public interface ISink
{
    void Result(ResultSet rs);
    void Done(long count, bool hasCount, byte curCmd);
    void Message(string text);
    void Database(string oldDb, string newDb);
    void Transaction(bool begin, bool commit);
}

class BreakSignal : Exception { public bool Continue; }
class ReturnSignal : Exception { public int Status; }

public class Session : IDisposable
{
    public static string ConnString;
    static readonly Dictionary<string, string> NameCache = new();
    static DateTime namesLoaded;

    public NpgsqlConnection Pg;
    public string Database = "master";
    public bool NoCount, FmtOnly;
    public int TranCount;
    public string BulkTable; public List<string> BulkCols;
    ISink sink;
    Dictionary<string, Var> vars = new();
    readonly Dictionary<string, (List<Tok> q, List<object[]> rows, int pos)> cursors = new(StringComparer.OrdinalIgnoreCase);
    long rowcount; int fetchStatus = -1; string errorMessage; int errorNumber;

    public static string SchemaName(string db) => db.ToLowerInvariant();

    public Session(string database)
    {
        Pg = new NpgsqlConnection(ConnString);
        Pg.Open();
        // GETDATE() is this machine's local time, as SQL Server's is its host's
        try { Run("SET TimeZone TO " + Lit(TimeZoneInfo.Local.Id)); } catch (PostgresException) { }
        loginDatabase = database ?? "master";
        try { Use(loginDatabase, false); }
        catch { Pg.Dispose(); throw; }
    }
    public void Dispose() { try { Pg.Dispose(); } catch { } }

    readonly string loginDatabase;

    /// <summary>sp_reset_connection: what a pooled connection's new user must not inherit.</summary>
    public void Reset()
    {
        if (TranCount > 0) { TranCount = 0; try { Run("ROLLBACK"); } catch (PostgresException) { } }
        Run("DISCARD TEMP");
        NoCount = false; FmtOnly = false; cursors.Clear(); prepared.Clear(); BulkTable = null;
        if (!Database.Equals(loginDatabase, StringComparison.OrdinalIgnoreCase) && DatabaseExists(loginDatabase)) Use(loginDatabase, false);
    }

    public bool DatabaseExists(string db)
    {
        using var c = new NpgsqlCommand("SELECT 1 FROM pg_namespace WHERE nspname = $1", Pg);
        c.Parameters.Add(new NpgsqlParameter { Value = SchemaName(db) });
        return c.ExecuteScalar() != null;
    }

    public void Use(string db, bool notify = true)
    {
        if (!DatabaseExists(db)) throw new TsqlException($"Database '{db}' does not exist. Make sure that the name is entered correctly.", 911);
        string old = Database;
        Run("SET search_path TO " + Translator.Q(SchemaName(db)) + ", tsql, pg_catalog");
        Run("SET application_name TO " + Lit("tsql|" + SchemaName(db)));
        Database = db;
        if (notify) sink?.Database(old, db);
    }

    static string Lit(string s) => "'" + s.Replace("'", "''") + "'";
    void Run(string sql) { using var c = new NpgsqlCommand(sql, Pg); c.ExecuteNonQuery(); }

    public void CreateDatabase(string name)
    {
        if (DatabaseExists(name)) throw new TsqlException($"Database '{name}' already exists. Choose a different database name.", 1801);
        Run("CREATE SCHEMA " + Translator.Q(SchemaName(name)));
        Run("INSERT INTO tsql.databases (lname, name) VALUES (" + Lit(SchemaName(name)) + ", " + Lit(name) + ") ON CONFLICT (lname) DO UPDATE SET name = EXCLUDED.name");
    }

    // ------------------------------------------------------------------ entry points
    public void ExecuteBatch(string sql, ISink s, Dictionary<string, Var> parameters = null)
    {
        sink = s;
        var saved = vars;
        vars = parameters ?? new Dictionary<string, Var>();
        try { RunList(Parser.ParseBatch(sql)); }
        catch (ReturnSignal) { }
        finally { vars = saved; }
    }

    // prepared statements (SqlCommand.Prepare) and the int output parameters of the last RPC
    readonly Dictionary<int, (string sql, string decl)> prepared = new();
    int lastHandle;
    public List<(int ordinal, string name, int value)> Output = new();

    public int ExecuteProc(string name, List<(string name, Var v)> args, ISink s)
    {
        sink = s;
        Output.Clear();
        try { return CallProc(name, args); }
        catch (ReturnSignal r) { return r.Status; }
    }

    void RunList(List<Stmt> list) { foreach (var st in list) { if (cancelled) throw new TsqlException("Operation cancelled by user.", 3617); Exec(st); } }

    // attention: the client gave up on the request
    volatile bool cancelled; volatile NpgsqlCommand running;
    public void Cancel() { cancelled = true; try { running?.Cancel(); } catch (Exception e) { if (Program.Verbose) Console.Error.WriteLine("cancel: " + e.Message); } }
    public void Cancelled(bool v) => cancelled = v;

    // ------------------------------------------------------------------ interpreter
    void Exec(Stmt st)
    {
        switch (st)
        {
            case BlockStmt b: RunList(b.Body); break;
            case IfStmt f:
                if (Truth(f.Cond)) Exec(f.Then); else if (f.Else != null) Exec(f.Else);
                break;
            case WhileStmt w:
                while (Truth(w.Cond))
                {
                    try { Exec(w.Body); }
                    catch (BreakSignal bs) { if (bs.Continue) continue; break; }
                }
                break;
            case TryStmt tr:
                try { Exec(tr.Try); }
                catch (TsqlException ex) { errorMessage = ex.Message; errorNumber = ex.Number; Exec(tr.Catch); }
                break;
            case DeclareStmt d:
                if (d.Cursor != null) { cursors[d.Cursor] = (d.CursorQuery, null, 0); break; }
                foreach (var (name, type, init) in d.Vars)
                {
                    if (type == "TABLE") throw new TsqlException("Table variables are not supported by the stand-in.");
                    vars[name.ToLowerInvariant()] = new Var(type, init == null ? null : Coerce(Eval(init), type));
                }
                break;
            case SetVarStmt sv:
                {
                    var key = sv.Name.ToLowerInvariant();
                    if (!vars.TryGetValue(key, out var v)) throw new TsqlException($"Must declare the scalar variable \"{sv.Name}\".", 137);
                    object val = Eval(sv.Expr);
                    // A NULL variable counts as 0 in numeric += and -= and as empty text in string
                    // +=, so NULL += 5 gives 5, where SQL Server under its default settings gives
                    // NULL.
                    if (sv.Op == "+=") val = v.Value is string || val is string ? (v.Value + "" + val) : (object)(Convert.ToDecimal(v.Value) + Convert.ToDecimal(val));
                    else if (sv.Op == "-=") val = Convert.ToDecimal(v.Value) - Convert.ToDecimal(val);
                    v.Value = Coerce(val, v.Type);
                    break;
                }
            case SetOptionStmt so: SetOption(so.Toks); break;
            case ExecStmt ex: Exec(ex.Toks); break;
            case ReturnStmt r:
                throw new ReturnSignal { Status = r.Expr.Count > 0 ? Convert.ToInt32(Eval(r.Expr) ?? 0) : 0 };
            case ProcStmt p: DefineProc(p); break;
            case SimpleStmt s: Simple(s); break;
            case SqlStmt q: Sql(q.Toks); break;
        }
    }

    bool Truth(List<Tok> cond)
    {
        var tr = NewTranslator(cond);
        var v = Scalar("SELECT CASE WHEN " + tr.Rw(0, cond.Count) + " THEN 1 ELSE 0 END", tr);
        return Convert.ToInt32(v) == 1;
    }

    object Eval(List<Tok> expr)
    {
        if (expr.Count == 1)
        {
            var k = expr[0];
            if (k.K == TK.Str) return k.T;
            if (k.K == TK.Num) return decimal.Parse(k.T, NumberStyles.Float, CultureInfo.InvariantCulture);
            if (k.K == TK.Var && !k.T.StartsWith("@@")) return GetVar(k.T).Value;
            if (k.Is("NULL")) return null;
        }
        var tr = NewTranslator(expr);
        return Scalar("SELECT " + tr.Rw(0, expr.Count), tr);
    }

    Var GetVar(string name)
    {
        var l = name.ToLowerInvariant();
        switch (l)
        {
            case "@@rowcount": return new Var("int", (int)rowcount);
            case "@@trancount": return new Var("int", TranCount);
            case "@@fetch_status": return new Var("int", fetchStatus);
            // @@ERROR is always 0 here, unlike SQL Server, where it holds the previous statement's
            // error number; @@ERROR_MESSAGE and @@ERROR_NUMBER are not SQL Server globals and here
            // give the last error caught by a CATCH block, still set after that block ends.
            case "@@error": return new Var("int", 0);
            case "@@error_message": return new Var("nvarchar", errorMessage);
            case "@@error_number": return new Var("int", errorNumber);
        }
        if (vars.TryGetValue(l, out var v)) return v;
        throw new TsqlException($"Must declare the scalar variable \"{name}\".", 137);
    }

    public static object Coerce(object v, string type)
    {
        if (v == null || v is DBNull) return null;
        var t = type.ToLowerInvariant(); int k = t.IndexOf('('); string bt = k >= 0 ? t.Substring(0, k).Trim() : t.Trim();
        var inv = CultureInfo.InvariantCulture;
        try
        {
            switch (bt)
            {
                // Numbers pass through decimal and Convert.ToInt32 rounds to the nearest even
                // integer, so 2.7 or the string '2.7' gives 3 and 2.5 gives 2, whereas SQL Server
                // truncates 2.7 to 2 and rejects the string '2.7' for int.
                case "int": case "integer": return v is bool b1 ? (b1 ? 1 : 0) : Convert.ToInt32(v is string s1 ? decimal.Parse(s1.Trim(), inv) : v, inv);
                // tinyint shares smallint's Int16 here, so values outside 0 to 255 pass without
                // the overflow error SQL Server raises.
                case "smallint": case "tinyint": return Convert.ToInt16(v is string s2 ? decimal.Parse(s2.Trim(), inv) : v, inv);
                case "bigint": return Convert.ToInt64(v is string s3 ? decimal.Parse(s3.Trim(), inv) : v, inv);
                case "bit": return v is string s4 ? (s4.Trim() == "1" || s4.Trim().Equals("true", StringComparison.OrdinalIgnoreCase)) : Convert.ToBoolean(v, inv);
                case "decimal": case "numeric": case "money": case "smallmoney": return v is string s5 ? decimal.Parse(s5.Trim(), NumberStyles.Float, inv) : Convert.ToDecimal(v, inv);
                case "float": case "real": return v is string s6 ? double.Parse(s6.Trim(), inv) : Convert.ToDouble(v, inv);
                case "datetime": case "smalldatetime": case "datetime2": case "date":
                    if (v is string s7) return ParseDate(s7);
                    if (v is DateOnly d0) return d0.ToDateTime(TimeOnly.MinValue);
                    return Convert.ToDateTime(v, inv);
                case "uniqueidentifier": return v is Guid ? v : Guid.Parse(v.ToString());
                // Text always becomes UTF-16 bytes, two per character, whereas SQL Server converts
                // varchar text to one byte per character.
                case "varbinary": case "binary": case "image": return v is byte[] ? v : System.Text.Encoding.Unicode.GetBytes(v.ToString());
                case "char": case "nchar": case "varchar": case "nvarchar": case "text": case "ntext": case "sysname":
                    {
                        // A datetime prints as 'Jan 5 2021 3:04PM'; SQL Server's default style
                        // pads a one-digit day and hour with a space, giving 'Jan  5 2021
                        // 3:04PM'.
                        string s = v switch { DateTime dt => dt.ToString("MMM d yyyy h:mmtt", inv), bool bb => bb ? "1" : "0", IFormattable f => f.ToString(null, inv), _ => v.ToString() };
                        if (k >= 0 && int.TryParse(t.Substring(k + 1).TrimEnd(')'), out int n) && s.Length > n) s = s.Substring(0, n);
                        return s;
                    }
            }
        }
        catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException)
        { throw new TsqlException($"Conversion failed when converting the value '{v}' to data type {bt}.", 245); }
        return v;
    }

    public static DateTime ParseDate(string s)
    {
        s = s.Trim();
        // Slashed dates are read day first, so '01/02/2020' is 1 February, while SQL Server under
        // its default us_english date format reads it as 2 January.
        string[] f = { "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm", "yyyyMMdd HH:mm:ss.fff", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss.fff", "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy", "d/M/yyyy H:mm:ss" };
        if (DateTime.TryParseExact(s, f, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d)) return d;
        if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
        throw new TsqlException("Conversion failed when converting date and/or time from character string.", 241);
    }

    Translator NewTranslator(List<Tok> toks) => new Translator(toks) { InsertColumns = InsertColumns };

    List<string> InsertColumns(string table)
    {
        using var c = new NpgsqlCommand("SELECT attname::text FROM pg_attribute WHERE attrelid = to_regclass($1) AND attnum > 0 AND NOT attisdropped AND attidentity = '' ORDER BY attnum", Pg);
        c.Parameters.Add(new NpgsqlParameter { Value = table, NpgsqlDbType = NpgsqlDbType.Text });
        var r = new List<string>();
        try { using var rd = c.ExecuteReader(); while (rd.Read()) r.Add(rd.GetString(0)); }
        catch (PostgresException) { return null; }
        return r;
    }

    // ------------------------------------------------------------------ PostgreSQL calls
    static NpgsqlDbType DbType(string type, bool textMode)
    {
        var t = type.ToLowerInvariant(); int k = t.IndexOf('('); if (k >= 0) t = t.Substring(0, k).Trim();
        return t switch
        {
            "int" or "integer" => NpgsqlDbType.Integer,
            "smallint" or "tinyint" => NpgsqlDbType.Smallint,
            "bigint" => NpgsqlDbType.Bigint,
            "bit" => NpgsqlDbType.Boolean,
            "decimal" or "numeric" or "money" or "smallmoney" => NpgsqlDbType.Numeric,
            "float" => NpgsqlDbType.Double,
            "real" => NpgsqlDbType.Real,
            "datetime" or "smalldatetime" or "datetime2" => NpgsqlDbType.Timestamp,
            "date" => NpgsqlDbType.Date,
            "uniqueidentifier" => NpgsqlDbType.Uuid,
            "varbinary" or "binary" or "image" => NpgsqlDbType.Bytea,
            _ => textMode ? NpgsqlDbType.Text : NpgsqlDbType.Unknown
        };
    }

    NpgsqlCommand Command(string sql, Translator tr, bool textMode)
    {
        var c = new NpgsqlCommand(sql, Pg);
        foreach (var name in tr.Vars)
        {
            var v = GetVar(name);
            var p = new NpgsqlParameter();
            var dt = DbType(v.Type, textMode);
            object val = v.Value;
            if (val != null)
            {
                if (dt == NpgsqlDbType.Unknown || dt == NpgsqlDbType.Text) val = Coerce(val, "nvarchar");
                else if (dt == NpgsqlDbType.Date && val is DateTime d) val = DateOnly.FromDateTime(d);
                else if (dt == NpgsqlDbType.Timestamp && val is DateTime ts) val = DateTime.SpecifyKind(ts, DateTimeKind.Unspecified);
            }
            p.NpgsqlDbType = dt;
            p.Value = val ?? DBNull.Value;
            c.Parameters.Add(p);
        }
        return c;
    }

    object Scalar(string sql, Translator tr)
    {
        object r = null;
        Pgo(sql, tr, c => { using var rd = c.ExecuteReader(); if (rd.Read()) r = rd.IsDBNull(0) ? null : ReadValue(rd, 0); });
        return r;
    }

    /// <summary>Runs a PostgreSQL command; inside a transaction a savepoint keeps an error from spoiling it,
    /// as SQL Server rolls back only the failing statement. Parameters of unknown type are retried as text.</summary>
    void Pgo(string sql, Translator tr, Action<NpgsqlCommand> act)
    {
        bool sp = TranCount > 0;
        if (sp) Run("SAVEPOINT tsql_sp");
        try
        {
            try { using var c = Command(sql, tr, false); running = c; if (cancelled) throw new TsqlException("Operation cancelled by user.", 3617); act(c); }
            catch (PostgresException e) when (e.SqlState is "42P18" or "42725" or "42804" or "42P08" && tr.Vars.Count > 0)
            {
                if (sp) Run("ROLLBACK TO SAVEPOINT tsql_sp");
                using var c = Command(sql, tr, true); act(c);
            }
            if (sp) Run("RELEASE SAVEPOINT tsql_sp");
        }
        catch (TsqlException) { if (sp) { try { Run("ROLLBACK TO SAVEPOINT tsql_sp"); Run("RELEASE SAVEPOINT tsql_sp"); } catch { } } throw; }
        catch (PostgresException e)
        {
            if (sp) { try { Run("ROLLBACK TO SAVEPOINT tsql_sp"); Run("RELEASE SAVEPOINT tsql_sp"); } catch { } }
            Console.Error.WriteLine("PG error: " + e.MessageText + "\n  in: " + sql);
            var m = Message(e);
            foreach (var kv in tr.Names) m = m.Replace("'" + kv.Key + "'", "'" + kv.Value + "'");
            throw new TsqlException(m, Number(e));
        }
        finally { running = null; }
    }

    static int Number(PostgresException e) => e.SqlState switch
    {
        "23505" => 2627, "23502" => 515, "23503" => 547, "42P01" => 208, "42703" => 207, "22P02" => 245, "22001" => 8152, "42P07" => 2714, _ => 50000
    };
    static string Message(PostgresException e) => e.SqlState switch
    {
        "23505" => "Violation of PRIMARY KEY constraint. Cannot insert duplicate key. " + e.MessageText,
        "42P01" => "Invalid object name '" + Quoted(e.MessageText) + "'.",
        "42703" => "Invalid column name '" + Quoted(e.MessageText) + "'.",
        _ => e.MessageText
    };

    static string Quoted(string m)
    {
        var g = System.Text.RegularExpressions.Regex.Match(m, @"(?:relation|column) ""?([^"" ]+)""?");
        var n = g.Success ? g.Groups[1].Value : m; n = n.Substring(n.LastIndexOf('.') + 1);
        lock (NameCache) return NameCache.TryGetValue(n, out var o) ? o : n;
    }

    static object ReadValue(NpgsqlDataReader rd, int i)
    {
        try
        {
            var v = rd.GetValue(i);
            return v switch { DateOnly d => d.ToDateTime(TimeOnly.MinValue), TimeSpan ts => ts.ToString(), DateTimeOffset o => o.LocalDateTime, _ => v };
        }
        catch (OverflowException) { return (decimal)rd.GetDouble(i); }
        catch (InvalidCastException) { return rd.GetFieldValue<string>(i); }
    }

    ResultSet ReadResult(NpgsqlDataReader rd, Translator tr)
    {
        var rs = new ResultSet();
        for (int i = 0; i < rd.FieldCount; i++)
        {
            var c = new Col { Name = rd.GetName(i), ClrType = rd.GetFieldType(i), PgType = rd.GetDataTypeName(i) };
            if (c.ClrType == typeof(DateOnly)) c.ClrType = typeof(DateTime);
            if (c.ClrType == typeof(TimeSpan)) c.ClrType = typeof(string);
            var m = System.Text.RegularExpressions.Regex.Match(c.PgType, @"numeric\((\d+),\s*(\d+)\)");
            if (m.Success) { c.Precision = int.Parse(m.Groups[1].Value); c.Scale = int.Parse(m.Groups[2].Value); }
            else if (c.PgType.StartsWith("money")) { c.Precision = 19; c.Scale = 4; }
            rs.Cols.Add(c);
        }
        while (rd.Read())
        {
            var row = new object[rd.FieldCount];
            for (int i = 0; i < row.Length; i++) row[i] = rd.IsDBNull(i) ? null : ReadValue(rd, i);
            rs.Rows.Add(row);
        }
        return rs;
    }

    string OutName(string pg, Translator tr)
    {
        if (pg == "?column?") return "";
        string n;
        lock (NameCache) if (NameCache.TryGetValue(pg, out n)) return n;
        if ((DateTime.UtcNow - namesLoaded).TotalSeconds > 2)
        {
            // names kept by other sessions (or by sqlcmd): read them all again, at most every 2 s
            using var c = new NpgsqlCommand("SELECT lname, name FROM tsql.names", Pg);
            using var rd = c.ExecuteReader();
            lock (NameCache) { while (rd.Read()) NameCache[rd.GetString(0)] = rd.GetString(1); namesLoaded = DateTime.UtcNow; }
            lock (NameCache) if (NameCache.TryGetValue(pg, out n)) return n;
        }
        if (tr != null && tr.Names.TryGetValue(pg, out n)) return n;
        return pg;
    }

    void KeepNames(IEnumerable<string> names)
    {
        foreach (var nm in names.Distinct())
        {
            if (string.IsNullOrEmpty(nm) || nm.StartsWith("#") || nm == nm.ToLowerInvariant()) continue;
            using var c = new NpgsqlCommand("INSERT INTO tsql.names (lname, name) VALUES ($1, $2) ON CONFLICT (lname) DO UPDATE SET name = EXCLUDED.name", Pg);
            c.Parameters.Add(new NpgsqlParameter { Value = nm.ToLowerInvariant(), NpgsqlDbType = NpgsqlDbType.Text });
            c.Parameters.Add(new NpgsqlParameter { Value = nm, NpgsqlDbType = NpgsqlDbType.Text });
            c.ExecuteNonQuery();
            lock (NameCache) NameCache[nm.ToLowerInvariant()] = nm;
        }
    }

    static byte CurCmd(string first) => first switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, "MERGE" => 0x117 & 0xFF, _ => 0 };

    // ------------------------------------------------------------------ plain statements
    void Sql(List<Tok> toks)
    {
        if (toks.Count == 0) return;
        string u = toks[0].U;
        if ((u == "CREATE" || u == "DROP" || u == "ALTER") && toks.Count > 2 && toks[1].Is("DATABASE")) { Database2(u, toks); return; }
        if ((u == "DROP") && toks.Count > 2 && (toks[1].Is("PROCEDURE") || toks[1].Is("PROC") || toks[1].Is("FUNCTION") || toks[1].Is("TRIGGER"))) { DropProc(toks); return; }
        if (u == "INSERT" && toks.Count > 1 && toks[1].Is("BULK")) { InsertBulk(toks); return; }

        // SELECT @a = x, @b = y FROM ...: assignment
        List<string> assign = null;
        if (u == "SELECT")
        {
            int i = 1;
            if (toks[i].Is("TOP")) i += toks[i + 1].K == TK.LParen ? 4 : 2;
            if (toks.Count > i + 1 && toks[i].K == TK.Var && toks[i + 1].IsOp("="))
            {
                assign = new(); var nt = new List<Tok>(toks.GetRange(0, i)); int d = 0; bool itemStart = true;
                for (int j = i; j < toks.Count; j++)
                {
                    var k = toks[j];
                    if (d == 0 && itemStart && k.K == TK.Var && j + 1 < toks.Count && toks[j + 1].IsOp("=")) { assign.Add(k.T); j++; itemStart = false; continue; }
                    itemStart = false;
                    if (k.K == TK.LParen) d++; else if (k.K == TK.RParen) d--;
                    else if (d == 0 && k.K == TK.Comma) itemStart = true;
                    nt.Add(k);
                }
                toks = nt;
            }
        }

        var tr = NewTranslator(toks);
        tr.TopLevel = assign == null;
        var pgs = tr.Translate();
        long count = 0; bool hasCount = false; ResultSet last = null; var results = new List<ResultSet>();
        foreach (var pg in pgs)
        {
            if (Program.Verbose) Console.Error.WriteLine("PG: " + pg);
            List<(string name, string def)> views = null;
            if (pg.StartsWith("ALTER TABLE ") && pg.Contains(" ALTER COLUMN ") && pg.Contains(" TYPE "))
                views = DropDependentViews(pg.Substring(12, pg.IndexOf(" ALTER COLUMN ") - 12));
            if (views != null)
            {
                // SQL Server lets a column change type under a view; PostgreSQL wants the views made again
                try { Pgo(pg, tr, c => c.ExecuteNonQuery()); }
                finally { foreach (var (name, def) in views) Run("CREATE VIEW " + name + " AS " + def); }
                continue;
            }
            Pgo(pg, tr, c =>
            {
                using var rd = c.ExecuteReader();
                do
                {
                    if (rd.FieldCount > 0)
                    {
                        var rs = ReadResult(rd, tr);
                        last = rs; count = rs.Rows.Count; hasCount = true;
                        if (FmtOnly) rs.Rows.Clear();
                        if (assign == null) results.Add(rs);
                    }
                } while (rd.NextResult());
                if (rd.RecordsAffected >= 0 && last == null) { count = rd.RecordsAffected; hasCount = true; }
            });
        }
        foreach (var rs in results) { foreach (var c in rs.Cols) c.Name = OutName(c.Name, tr); sink?.Result(rs); }
        if (tr.NewNames.Count > 0) KeepNames(tr.NewNames);
        if (assign != null)
        {
            if (last != null && last.Rows.Count > 0)
            {
                var row = last.Rows[^1];
                for (int k = 0; k < assign.Count && k < row.Length; k++) { var v = GetVar(assign[k]); v.Value = Coerce(row[k], v.Type); }
            }
            rowcount = last?.Rows.Count ?? 0;
            return;
        }
        rowcount = hasCount ? count : 0;
        if (u == "WITH") u = toks.FirstOrDefault(x => x.Is("SELECT") || x.Is("INSERT") || x.Is("UPDATE") || x.Is("DELETE"))?.U ?? u;
        byte cc = CurCmd(u);
        if (cc != 0 || last != null) sink?.Done(count, hasCount && !NoCount, last != null ? (byte)0xC1 : cc);
    }

    List<(string, string)> DropDependentViews(string table)
    {
        var r = new List<(string, string)>();
        using (var c = new NpgsqlCommand(@"WITH RECURSIVE deps(oid) AS (
              SELECT DISTINCT rw.ev_class FROM pg_depend d JOIN pg_rewrite rw ON rw.oid = d.objid WHERE d.refobjid = to_regclass($1) AND rw.ev_class <> d.refobjid
              UNION SELECT DISTINCT rw.ev_class FROM pg_depend d JOIN pg_rewrite rw ON rw.oid = d.objid JOIN deps ON d.refobjid = deps.oid WHERE rw.ev_class <> d.refobjid)
            SELECT oid::regclass::text, pg_get_viewdef(oid) FROM deps ORDER BY oid", Pg))
        {
            c.Parameters.Add(new NpgsqlParameter { Value = table.Trim(), NpgsqlDbType = NpgsqlDbType.Text });
            using var rd = c.ExecuteReader();
            while (rd.Read()) r.Add((rd.GetString(0), rd.GetString(1)));
        }
        if (r.Count == 0) return null;
        foreach (var (name, _) in Enumerable.Reverse(r)) Run("DROP VIEW IF EXISTS " + name + " CASCADE");
        return r;
    }

    void Database2(string verb, List<Tok> toks)
    {
        string name = toks[2].T;
        if (verb == "CREATE")
        {
            CreateDatabase(name);
            // CREATE DATABASE x ON (NAME = ..., FILENAME = 'path'): the data file that sp_detach_db writes
            int f = toks.FindIndex(x => x.Is("FILENAME"));
            if (f > 0 && f + 2 < toks.Count && toks[f + 2].K == TK.Str)
                Run("UPDATE tsql.databases SET filename = " + Lit(toks[f + 2].T) + " WHERE lname = " + Lit(SchemaName(name)));
        }
        else if (verb == "DROP")
        {
            int i = 2; if (toks[i].Is("IF") && toks[i + 1].Is("EXISTS")) { i += 2; name = toks[i].T; if (!DatabaseExists(name)) return; }
            for (; i < toks.Count; i++)
            {
                if (toks[i].K == TK.Comma) continue;
                name = toks[i].T;
                if (!DatabaseExists(name)) throw new TsqlException($"Cannot drop the database '{name}', because it does not exist or you do not have permission.", 3701);
                Run("DROP SCHEMA " + Translator.Q(SchemaName(name)) + " CASCADE");
                Run("DELETE FROM tsql.databases WHERE lname = " + Lit(SchemaName(name)));
                Run("DELETE FROM tsql.procs WHERE schema_name = " + Lit(SchemaName(name)));
            }
        }
    }

    void SetOption(List<Tok> toks)
    {
        if (toks.Count < 2) return;
        string opt = toks[1].U;
        bool on = toks.Count > 2 && toks[^1].Is("ON");
        // Options other than NOCOUNT, FMTONLY and IDENTITY_INSERT that reach this switch have no
        // effect, so SET XACT_ABORT, SET DATEFORMAT or SET ANSI_NULLS change nothing here.
        switch (opt)
        {
            case "NOCOUNT": NoCount = on; break;
            case "FMTONLY": FmtOnly = on; break;
            case "IDENTITY_INSERT":
                // IDENTITY_INSERT ON does nothing here; OFF moves the table's identity sequence to
                // one past the column's current maximum, so with a maximum of 41 the next
                // generated value is 42.
                if (!on)
                {
                    var tr = NewTranslator(toks.GetRange(2, toks.Count - 3));
                    string table = tr.Rw(0, toks.Count - 3).Trim();
                    ResyncIdentity(table);
                }
                break;
        }
    }

    void ResyncIdentity(string table)
    {
        using var c = new NpgsqlCommand("SELECT attname::text FROM pg_attribute WHERE attrelid = to_regclass($1) AND attidentity <> ''", Pg);
        c.Parameters.Add(new NpgsqlParameter { Value = table, NpgsqlDbType = NpgsqlDbType.Text });
        var col = c.ExecuteScalar() as string;
        if (col == null) return;
        if (TranCount > 0) Run("SAVEPOINT tsql_sp"); // keep a failure here from spoiling the transaction
        Run($"SELECT setval(pg_get_serial_sequence({Lit(table)}, {Lit(col)}), coalesce((SELECT max({Translator.Q(col)}) FROM {table}), 0) + 1, false)");
        if (TranCount > 0) Run("RELEASE SAVEPOINT tsql_sp");
    }

    void Simple(SimpleStmt s)
    {
        var toks = s.Toks;
        switch (s.Kind)
        {
            case "BREAK": throw new BreakSignal();
            case "CONTINUE": throw new BreakSignal { Continue = true };
            case "PRINT": sink?.Message(Convert.ToString(Eval(toks.GetRange(1, toks.Count - 1)), CultureInfo.InvariantCulture)); break;
            case "RAISERROR":
                {
                    int e = toks.FindIndex(x => x.K == TK.Comma);
                    // The message is the first argument as written: placeholders such as %s and %d
                    // are not filled from the later arguments as SQL Server does, the state is
                    // ignored, and the severity is read only when a state follows it.
                    var msg = Convert.ToString(Eval(toks.GetRange(2, (e < 0 ? toks.Count - 1 : e) - 2)));
                    int sev = 16;
                    if (e > 0) { int e2 = toks.FindIndex(e + 1, x => x.K == TK.Comma); if (e2 > 0) int.TryParse(toks[e + 1].T, out sev); }
                    if (sev > 10) throw new TsqlException(msg);
                    sink?.Message(msg); break;
                }
            case "THROW":
                {
                    if (toks.Count == 1) throw new TsqlException(errorMessage ?? "", errorNumber);
                    var parts = Split(toks.GetRange(1, toks.Count - 1));
                    throw new TsqlException(Convert.ToString(Eval(parts[1])), Convert.ToInt32(Eval(parts[0])));
                }
            case "USE": Use(toks[1].T); break;
            case "BEGINTRAN": BeginTran(); break;
            case "COMMIT": CommitTran(); break;
            case "ROLLBACK": RollbackTran(); break;
            // SAVE TRANSACTION makes no savepoint here and ROLLBACK always undoes the whole
            // transaction, unlike SQL Server, where ROLLBACK TRANSACTION with a savepoint name
            // undoes only back to that savepoint.
            case "SAVE": break;
            case "WAITFOR":
                // Only WAITFOR DELAY waits, checking every 50 ms for cancellation; WAITFOR TIME
                // returns at once, where SQL Server waits until that time of day.
                if (toks.Count > 2 && toks[1].Is("DELAY") && TimeSpan.TryParse(Convert.ToString(Eval(toks.GetRange(2, toks.Count - 2))), CultureInfo.InvariantCulture, out var delay))
                    for (var until = DateTime.UtcNow + delay; DateTime.UtcNow < until && !cancelled;) Thread.Sleep(50);
                break;
            case "OPEN":
                {
                    var name = toks[1].T; var c = cursors[name];
                    var tr = NewTranslator(c.q); var rows = new List<object[]>();
                    // OPEN reads every row of the cursor query at once, so FETCH never sees later
                    // changes to the tables, as with a STATIC cursor.
                    foreach (var pg in tr.Translate()) Pgo(pg, tr, cmd => { using var rd = cmd.ExecuteReader(); rows.AddRange(ReadResult(rd, tr).Rows); });
                    cursors[name] = (c.q, rows, 0);
                    break;
                }
            case "FETCH":
                {
                    // Only NEXT is read as a direction; the PRIOR, FIRST, LAST, ABSOLUTE and
                    // RELATIVE forms that SQL Server accepts are not handled.
                    int i = 1; if (toks[i].Is("NEXT")) i++; if (toks[i].Is("FROM")) i++;
                    var name = toks[i].T; var c = cursors[name]; i++;
                    var targets = toks.Skip(i + 1).Where(x => x.K == TK.Var).Select(x => x.T).ToList();
                    if (c.rows != null && c.pos < c.rows.Count)
                    {
                        var row = c.rows[c.pos];
                        for (int k = 0; k < targets.Count && k < row.Length; k++) { var v = GetVar(targets[k]); v.Value = Coerce(row[k], v.Type); }
                        cursors[name] = (c.q, c.rows, c.pos + 1); fetchStatus = 0;
                    }
                    else fetchStatus = -1;
                    break;
                }
            case "CLOSE": { var name = toks[1].T; if (cursors.TryGetValue(name, out var c)) cursors[name] = (c.q, null, 0); break; }
            case "DEALLOCATE": cursors.Remove(toks[1].T); break;
        }
    }

    static List<List<Tok>> Split(List<Tok> toks)
    {
        var r = new List<List<Tok>> { new() }; int d = 0;
        foreach (var k in toks)
        {
            if (k.K == TK.LParen) d++; else if (k.K == TK.RParen) d--;
            if (d == 0 && k.K == TK.Comma) { r.Add(new()); continue; }
            r[^1].Add(k);
        }
        return r;
    }

    // ------------------------------------------------------------------ transactions
    public void BeginTran()
    {
        if (TranCount == 0) { Run("BEGIN"); sink?.Transaction(true, false); }
        TranCount++;
    }
    public void CommitTran()
    {
        if (TranCount == 0) throw new TsqlException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3902);
        TranCount--;
        if (TranCount == 0) { Run("COMMIT"); sink?.Transaction(false, true); }
    }
    public void RollbackTran()
    {
        if (TranCount == 0) throw new TsqlException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903);
        TranCount = 0; Run("ROLLBACK"); sink?.Transaction(false, false);
    }

    // ------------------------------------------------------------------ procedures and EXEC
    void DefineProc(ProcStmt p)
    {
        int i = 1;
        if (p.Toks[i].Is("OR")) i += 2;
        string what = p.Toks[i].U; i++;
        if (what is "FUNCTION" or "TRIGGER") throw new TsqlException("CREATE " + what + " is not supported by the stand-in.");
        var parts = new List<string> { p.Toks[i].T }; i++;
        while (i < p.Toks.Count && p.Toks[i].K == TK.Dot) { parts.Add(p.Toks[i + 1].T); i += 2; }
        string name = parts[^1];
        string schema = SchemaName(Database);
        // The owner schema of a two- or three-part name is dropped, so dbo.p and another schema's
        // p are one procedure per database here, unlike SQL Server.
        if (parts.Count >= 3 && parts[0] != "") schema = SchemaName(parts[0]);
        string text = string.Join(" ", p.Toks.Select(x => x.K == TK.Var || x.K == TK.Word || x.K == TK.Num || x.K == TK.Op ? x.T : x.ToString()));
        if (!p.Alter && ProcText(schema, name) != null) throw new TsqlException($"There is already an object named '{name}' in the database.", 2714);
        using var c = new NpgsqlCommand("INSERT INTO tsql.procs (schema_name, lname, name, body) VALUES ($1, $2, $3, $4) ON CONFLICT (schema_name, lname) DO UPDATE SET body = EXCLUDED.body, name = EXCLUDED.name", Pg);
        foreach (var v in new[] { schema, name.ToLowerInvariant(), name, text }) c.Parameters.Add(new NpgsqlParameter { Value = v, NpgsqlDbType = NpgsqlDbType.Text });
        c.ExecuteNonQuery();
    }

    void DropProc(List<Tok> toks)
    {
        int i = 2; bool ifExists = false;
        if (toks[i].Is("IF")) { i += 2; ifExists = true; }
        var parts = new List<string> { toks[i].T }; i++;
        while (i < toks.Count && toks[i].K == TK.Dot) { parts.Add(toks[i + 1].T); i += 2; }
        string schema = parts.Count >= 3 && parts[0] != "" ? SchemaName(parts[0]) : SchemaName(Database);
        using var c = new NpgsqlCommand("DELETE FROM tsql.procs WHERE schema_name = $1 AND lname = $2", Pg);
        c.Parameters.Add(new NpgsqlParameter { Value = schema, NpgsqlDbType = NpgsqlDbType.Text });
        c.Parameters.Add(new NpgsqlParameter { Value = parts[^1].ToLowerInvariant(), NpgsqlDbType = NpgsqlDbType.Text });
        if (c.ExecuteNonQuery() == 0 && !ifExists) throw new TsqlException($"Cannot drop the procedure '{parts[^1]}', because it does not exist or you do not have permission.", 3701);
    }

    string ProcText(string schema, string name)
    {
        using var c = new NpgsqlCommand("SELECT body FROM tsql.procs WHERE schema_name = $1 AND lname = $2", Pg);
        c.Parameters.Add(new NpgsqlParameter { Value = schema, NpgsqlDbType = NpgsqlDbType.Text });
        c.Parameters.Add(new NpgsqlParameter { Value = name.ToLowerInvariant(), NpgsqlDbType = NpgsqlDbType.Text });
        return c.ExecuteScalar() as string;
    }

    void Exec(List<Tok> toks)
    {
        int i = 1;
        string retVar = null;
        if (toks.Count > 2 && toks[i].K == TK.Var && toks[i + 1].IsOp("=")) { retVar = toks[i].T; i += 2; }
        if (toks[i].K == TK.LParen || toks[i].K == TK.Str || toks[i].K == TK.Var && !(toks.Count > i + 1 && toks[i + 1].IsOp("=")) && i + 1 == toks.Count)
        {
            // EXEC (@sql) / EXEC ('...')
            var e = toks.GetRange(i, toks.Count - i);
            var sql = Convert.ToString(Eval(e));
            var saved = vars; vars = new();
            try { RunList(Parser.ParseBatch(sql)); } finally { vars = saved; }
            return;
        }
        var parts = new List<string> { toks[i].T }; i++;
        while (i < toks.Count && toks[i].K == TK.Dot) { if (toks[i + 1].K == TK.Dot) { parts.Add(""); i++; continue; } parts.Add(toks[i + 1].T); i += 2; }
        var args = new List<(string name, Var v)>();
        if (i < toks.Count)
            foreach (var a in Split(toks.GetRange(i, toks.Count - i)))
            {
                if (a.Count == 0) continue;
                string nm = null; var ex = a;
                if (a.Count > 2 && a[0].K == TK.Var && a[1].IsOp("=")) { nm = a[0].T; ex = a.GetRange(2, a.Count - 2); }
                if (ex.Count > 1 && (ex[^1].Is("OUTPUT") || ex[^1].Is("OUT"))) ex = ex.GetRange(0, ex.Count - 1);
                if (ex.Count == 1 && ex[0].Is("DEFAULT")) continue;
                object val = Eval(ex);
                string type = ex.Count == 1 && ex[0].K == TK.Var && !ex[0].T.StartsWith("@@") ? GetVar(ex[0].T).Type : TypeOfValue(val);
                args.Add((nm, new Var(type, val)));
            }
        string db = parts.Count >= 3 && parts[0] != "" ? parts[0] : null;
        if (db != null && (db.Equals("tempdb", StringComparison.OrdinalIgnoreCase) || db.Equals("master", StringComparison.OrdinalIgnoreCase) && parts[^1].StartsWith("sp_", StringComparison.OrdinalIgnoreCase))) db = null;
        string saveDb = Database;
        if (db != null && !db.Equals(Database, StringComparison.OrdinalIgnoreCase)) Use(db, false);
        try
        {
            int status = CallProc(parts[^1], args);
            if (retVar != null) GetVar(retVar).Value = status;
        }
        catch (ReturnSignal r) { if (retVar != null) GetVar(retVar).Value = r.Status; }
        finally { if (db != null && !saveDb.Equals(Database, StringComparison.OrdinalIgnoreCase)) Use(saveDb, false); }
    }

    public static string TypeOfValue(object v) => v switch
    {
        int => "int", short => "smallint", long => "bigint", bool => "bit", decimal => "decimal", double => "float", float => "real",
        DateTime => "datetime", Guid => "uniqueidentifier", byte[] => "varbinary", _ => "nvarchar"
    };

    int CallProc(string name, List<(string name, Var v)> args)
    {
        string l = name.ToLowerInvariant();
        switch (l)
        {
            case "sp_prepexec":
            case "sp_prepare":
                {
                    // SqlCommand.Prepare: keep the statement under a handle, run it now (prepexec)
                    int handle = ++lastHandle;
                    prepared[handle] = (Convert.ToString(args[2].v.Value), Convert.ToString(args[1].v.Value));
                    Output.Add((0, args[0].name ?? "@handle", handle));
                    if (l == "sp_prepare") return 0;
                    var rest = new List<(string name, Var v)> { (null, new Var("nvarchar", prepared[handle].sql)), (null, new Var("nvarchar", prepared[handle].decl)) };
                    rest.AddRange(args.Skip(3));
                    return CallProc("sp_executesql", rest);
                }
            case "sp_execute":
                {
                    var h = Convert.ToInt32(args[0].v.Value);
                    if (!prepared.TryGetValue(h, out var ps)) throw new TsqlException($"Could not find prepared statement with handle {h}.", 8179);
                    var rest = new List<(string name, Var v)> { (null, new Var("nvarchar", ps.sql)), (null, new Var("nvarchar", ps.decl)) };
                    rest.AddRange(args.Skip(1));
                    return CallProc("sp_executesql", rest);
                }
            case "sp_unprepare": prepared.Remove(Convert.ToInt32(args[0].v.Value)); return 0;
            case "sp_executesql":
                {
                    var sql = Convert.ToString(args[0].v.Value);
                    var p = new Dictionary<string, Var>();
                    if (args.Count > 1 && args[1].v.Value is string decl && decl.Trim().Length > 0)
                    {
                        var dt = Lexer.Lex(decl); var dparts = Split(dt);
                        var declared = new List<(string, string)>();
                        foreach (var d in dparts)
                        {
                            if (d.Count == 0) continue;
                            var pr = new Parser(d.GetRange(1, d.Count - 1));
                            declared.Add((d[0].T.ToLowerInvariant(), pr.ReadType()));
                        }
                        int pos = 0;
                        foreach (var a in args.Skip(2))
                        {
                            string key = a.name?.ToLowerInvariant() ?? (pos < declared.Count ? declared[pos].Item1 : null); pos++;
                            if (key == null) continue;
                            var dtp = declared.FirstOrDefault(x => x.Item1 == key).Item2 ?? a.v.Type;
                            p[key] = new Var(a.v.Type is "nvarchar" && dtp != null ? dtp : a.v.Type, a.v.Value);
                            if (dtp != null && a.v.Value != null) p[key].Value = Coerce(a.v.Value, p[key].Type);
                        }
                        foreach (var d in declared) if (!p.ContainsKey(d.Item1)) p[d.Item1] = new Var(d.Item2, null);
                    }
                    var saved = vars; vars = p;
                    try { RunList(Parser.ParseBatch(sql)); } catch (ReturnSignal) { } finally { vars = saved; }
                    return 0;
                }
            case "sp_attach_db": case "sp_detach_db": return AttachDetach(l, args.Select(a => Convert.ToString(a.v.Value)).ToList());
            case "sp_columns_managed":
                {
                    var sql = "SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, COLUMN_DEFAULT, IS_NULLABLE, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, CHARACTER_OCTET_LENGTH, NUMERIC_PRECISION, NUMERIC_PRECISION_RADIX, NUMERIC_SCALE, DATETIME_PRECISION, CHARACTER_SET_CATALOG, CHARACTER_SET_SCHEMA, CHARACTER_SET_NAME, COLLATION_CATALOG, IS_SPARSE, IS_COLUMN_SET, IS_FILESTREAM FROM tsql.is_columns WHERE true";
                    string[] cols = { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME" };
                    var saved = vars; vars = new();
                    for (int k = 0; k < 4 && k < args.Count; k++)
                        if (args[k].v.Value is string sv && sv != "") { vars["@p" + k] = new Var("nvarchar", sv); sql += " AND " + cols[k] + " = @p" + k; }
                    try { Sql(Lexer.Lex(sql + " ORDER BY 1, 2, 3, 5")); } finally { vars = saved; }
                    return 0;
                }
            // These are accepted and do nothing, returning status 0.
            case "sp_password": case "sp_configure": case "sp_dboption": case "sp_updatestats": return 0;
            case "sp_tablecollations_100": case "sp_tablecollations_90": case "sp_tablecollations": TableCollations(Convert.ToString(args[0].v.Value)); return 0;
            case "sp_rename":
                {
                    var from = Convert.ToString(args[0].v.Value); var to = Convert.ToString(args[1].v.Value);
                    var tt = Lexer.Lex(from); var tr = new Translator(tt);
                    if (args.Count > 2 && Convert.ToString(args[2].v.Value).Equals("COLUMN", StringComparison.OrdinalIgnoreCase))
                    { int k = from.LastIndexOf('.'); var tl = new Translator(Lexer.Lex(from.Substring(0, k))); Run("ALTER TABLE " + tl.Rw(0, Lexer.Lex(from.Substring(0, k)).Count) + " RENAME COLUMN " + Translator.Q(from.Substring(k + 1).Trim('[', ']')) + " TO " + Translator.Q(to)); }
                    else Run("ALTER TABLE " + tr.Rw(0, tt.Count) + " RENAME TO " + Translator.Q(to));
                    KeepNames(new[] { to });
                    return 0;
                }
        }
        var text = ProcText(SchemaName(Database), name);
        if (text == null) throw new TsqlException($"Could not find stored procedure '{name}'.", 2812);
        var toks = Lexer.Lex(text);
        int i = 1; if (toks[i].Is("OR")) i += 2; i++; // CREATE [OR ALTER] PROC
        i++; while (i < toks.Count && toks[i].K == TK.Dot) i += 2; // name
        if (i < toks.Count && toks[i].K == TK.LParen) i++;
        var decls = new List<(string name, string type, List<Tok> def)>();
        while (i < toks.Count && toks[i].K == TK.Var)
        {
            string pn = toks[i].T.ToLowerInvariant(); i++;
            if (toks[i].Is("AS")) i++;
            var pr = new Parser(toks.GetRange(i, toks.Count - i));
            string ty = pr.ReadType();
            // advance i past the type: name [(...)]
            int consumed = 1; if (toks[i + 1].K == TK.LParen) { int j = i + 1; while (toks[j].K != TK.RParen) j++; consumed = j - i + 1; }
            i += consumed;
            List<Tok> def = null;
            if (toks[i].IsOp("=")) { i++; def = new() { toks[i] }; if (toks[i].IsOp("-")) { def.Add(toks[i + 1]); i++; } i++; }
            while (toks[i].Is("OUTPUT") || toks[i].Is("OUT") || toks[i].Is("READONLY")) i++;
            decls.Add((pn, ty, def));
            if (toks[i].K == TK.Comma) i++;
        }
        if (i < toks.Count && toks[i].K == TK.RParen) i++;
        while (i < toks.Count && !toks[i].Is("AS")) i++;
        i++;
        var body = new Parser(toks.GetRange(i, toks.Count - i)).ParseAll();
        var scope = new Dictionary<string, Var>();
        int posn = 0;
        foreach (var d in decls) scope[d.name] = new Var(d.type, d.def == null ? null : Coerce(Eval(d.def), d.type));
        foreach (var a in args)
        {
            string key = a.name?.ToLowerInvariant() ?? (posn < decls.Count ? decls[posn].name : null); posn++;
            // An argument naming no parameter also gets error 8144 here, where SQL Server gives
            // 8145, and a parameter without a default that no argument fills stays NULL instead of
            // raising SQL Server's error 201.
            if (key == null || !scope.ContainsKey(key)) throw new TsqlException($"Procedure or function '{name}' has too many arguments specified.", 8144);
            scope[key].Value = Coerce(a.v.Value, scope[key].Type);
        }
        var savedVars = vars; vars = scope;
        var savedNoCount = NoCount;
        try { RunList(body); return 0; }
        catch (ReturnSignal r) { return r.Status; }
        finally { vars = savedVars; NoCount = savedNoCount; }
    }

    void TableCollations(string table)
    {
        var tt = Lexer.Lex(table.TrimStart('.')); var tr = new Translator(tt); string pg = tr.Rw(0, tt.Count).Trim();
        var rs = new ResultSet();
        rs.Cols.Add(new Col { Name = "colid", ClrType = typeof(short) });
        rs.Cols.Add(new Col { Name = "name", ClrType = typeof(string) });
        rs.Cols.Add(new Col { Name = "tds_collation", ClrType = typeof(byte[]) });
        rs.Cols.Add(new Col { Name = "collation_name", ClrType = typeof(string) });
        using (var c = new NpgsqlCommand("SELECT attnum, attname::text, atttypid IN (25, 1042, 1043) FROM pg_attribute WHERE attrelid = to_regclass($1) AND attnum > 0 AND NOT attisdropped ORDER BY attnum", Pg))
        {
            c.Parameters.Add(new NpgsqlParameter { Value = pg, NpgsqlDbType = NpgsqlDbType.Text });
            using var rd = c.ExecuteReader();
            while (rd.Read())
                rs.Rows.Add(new object[] { rd.GetInt16(0), rd.GetString(1), rd.GetBoolean(2) ? Tds.Collation : null, rd.GetBoolean(2) ? "SQL_Latin1_General_CP1_CI_AS" : null });
        }
        foreach (var r in rs.Rows) r[1] = OutName((string)r[1], null);
        sink?.Result(rs);
        sink?.Done(rs.Rows.Count, true, 0xC1);
    }

    // ------------------------------------------------------------------ attach / detach
    // A detached database stays as a hidden schema; its data file (the path it was attached from, or
    // the FILENAME of CREATE DATABASE ... ON) is written holding that schema's name, so attaching the
    // file, or a copy of it under another database name, makes the database again from that schema.
    int AttachDetach(string proc, List<string> a)
    {
        if (proc == "sp_detach_db")
        {
            string db = a[0];
            if (!DatabaseExists(db)) throw new TsqlException($"The database '{db}' does not exist. Supply a valid database name.", 15010);
            string file = Scalar("SELECT filename FROM tsql.databases WHERE lname = " + Lit(SchemaName(db)), new Translator(new())) as string;
            string hidden = "detached$" + Guid.NewGuid().ToString("N").Substring(0, 12);
            Run("ALTER SCHEMA " + Translator.Q(SchemaName(db)) + " RENAME TO " + Translator.Q(hidden));
            Run("UPDATE tsql.procs SET schema_name = " + Lit(hidden) + " WHERE schema_name = " + Lit(SchemaName(db)));
            Run("DELETE FROM tsql.databases WHERE lname = " + Lit(SchemaName(db)));
            if (!string.IsNullOrEmpty(file))
            {
                var path = HostPath(file);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                File.WriteAllText(path, hidden + "\n");
                // and its log file beside it, <name>_Log.ldf, which the code copies with it
                var log = System.Text.RegularExpressions.Regex.Replace(path, "_Data\\.mdf$", "_Log.ldf", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                if (log != path) File.WriteAllText(log, hidden + "\n");
            }
            return 0;
        }
        else
        {
            string db = a[0], file = a.Count > 1 ? a[1] : null;
            if (DatabaseExists(db)) throw new TsqlException($"Database '{db}' already exists. Choose a different database name.", 1801);
            string path = file == null ? null : HostPath(file);
            if (path == null || !File.Exists(path)) throw new TsqlException($"Unable to open the physical file \"{file}\". Operating system error 2: \"2(The system cannot find the file specified.)\".", 5120);
            string hidden = File.ReadAllText(path).Trim();
            if (!hidden.StartsWith("detached$") || !DatabaseExists(hidden)) throw new TsqlException($"The header for file '{file}' is not a valid database file header.", 5172);
            CloneSchema(hidden, SchemaName(db));
            Run("INSERT INTO tsql.databases (lname, name, filename) VALUES (" + Lit(SchemaName(db)) + ", " + Lit(db) + ", " + Lit(file) + ") ON CONFLICT (lname) DO UPDATE SET filename = EXCLUDED.filename");
            return 0;
        }
    }

    /// <summary>A Windows path as Mono's MONO_IOMAP=all sees it: '/' separators, no drive letter, any case.</summary>
    public static string HostPath(string file)
    {
        var p = file.Replace('\\', '/');
        if (p.Length > 1 && p[1] == ':') p = p.Substring(2);
        if (File.Exists(p)) return p;
        var dir = Path.GetDirectoryName(p); var name = Path.GetFileName(p);
        if (dir != null && Directory.Exists(dir))
            foreach (var f in Directory.GetFiles(dir)) if (string.Equals(Path.GetFileName(f), name, StringComparison.OrdinalIgnoreCase)) return f;
        return p;
    }

    void CloneSchema(string from, string to)
    {
        Run("CREATE SCHEMA " + Translator.Q(to));
        var tables = new List<string>();
        using (var c = new NpgsqlCommand("SELECT relname::text FROM pg_class WHERE relnamespace = $1::regnamespace AND relkind = 'r' ORDER BY oid", Pg))
        { c.Parameters.Add(new NpgsqlParameter { Value = from, NpgsqlDbType = NpgsqlDbType.Text }); using var rd = c.ExecuteReader(); while (rd.Read()) tables.Add(rd.GetString(0)); }
        foreach (var t in tables)
        {
            // EXCLUDING IDENTITY leaves the attached copy's identity columns without generated
            // values, while a database attached in SQL Server keeps its IDENTITY columns.
            Run($"CREATE TABLE {Translator.Q(to)}.{Translator.Q(t)} (LIKE {Translator.Q(from)}.{Translator.Q(t)} INCLUDING ALL EXCLUDING IDENTITY)");
            Run($"INSERT INTO {Translator.Q(to)}.{Translator.Q(t)} SELECT * FROM {Translator.Q(from)}.{Translator.Q(t)}");
        }
        var views = new List<(string, string)>();
        Run("SET search_path TO " + Translator.Q(from) + ", tsql, pg_catalog"); // view texts without the schema name
        using (var c = new NpgsqlCommand("SELECT c.relname::text, pg_get_viewdef(c.oid) FROM pg_class c WHERE relnamespace = $1::regnamespace AND relkind = 'v' ORDER BY oid", Pg))
        { c.Parameters.Add(new NpgsqlParameter { Value = from, NpgsqlDbType = NpgsqlDbType.Text }); using var rd = c.ExecuteReader(); while (rd.Read()) views.Add((rd.GetString(0), rd.GetString(1))); }
        Run("SET search_path TO " + Translator.Q(to) + ", tsql, pg_catalog");
        try { foreach (var (v, def) in views) Run($"CREATE VIEW {Translator.Q(v)} AS {def}"); }
        finally { Run("SET search_path TO " + Translator.Q(SchemaName(Database)) + ", tsql, pg_catalog"); }
        Run("INSERT INTO tsql.procs (schema_name, lname, name, body) SELECT " + Lit(to) + ", lname, name, body FROM tsql.procs WHERE schema_name = " + Lit(from));
    }

    // ------------------------------------------------------------------ bulk load
    void InsertBulk(List<Tok> toks)
    {
        // insert bulk [table] ([col] type, ...) with (...)
        int i = 2; var tr = new Translator(toks);
        int s = i; while (i < toks.Count && toks[i].K != TK.LParen) i++;
        BulkTable = tr.Rw(s, i).Trim();
        BulkCols = new();
        int e = tr.Match(i); int d = 0; bool start = true;
        for (int j = i + 1; j < e; j++)
        {
            if (toks[j].K == TK.LParen) d++; else if (toks[j].K == TK.RParen) d--;
            else if (d == 0 && toks[j].K == TK.Comma) { start = true; continue; }
            if (start && d == 0) { BulkCols.Add(toks[j].T); start = false; }
        }
    }

    public long BulkLoad(List<string> cols, List<object[]> rows)
    {
        if (BulkTable == null) throw new TsqlException("Bulk load without INSERT BULK.");
        var names = (BulkCols?.Count == cols.Count ? BulkCols : cols).Select(Translator.Q).ToList();
        string sql = "INSERT INTO " + BulkTable + " (" + string.Join(",", names) + ") VALUES (" + string.Join(",", names.Select((_, k) => "$" + (k + 1))) + ")";
        long n = 0;
        bool sp = TranCount > 0;
        if (sp) Run("SAVEPOINT tsql_bulk");
        try
        {
            // Each row is its own INSERT, so CHECK constraints are tested row by row, whereas SQL
            // Server's bulk load skips them unless the CHECK_CONSTRAINTS hint is given.
            foreach (var row in rows)
            {
                using var c = new NpgsqlCommand(sql, Pg);
                foreach (var v in row)
                {
                    var p = new NpgsqlParameter();
                    if (v is string) p.NpgsqlDbType = NpgsqlDbType.Unknown;
                    p.Value = v switch { null => DBNull.Value, DateTime dt => DateTime.SpecifyKind(dt, DateTimeKind.Unspecified), _ => v };
                    if (v == null) p.NpgsqlDbType = NpgsqlDbType.Unknown;
                    c.Parameters.Add(p);
                }
                n += c.ExecuteNonQuery();
            }
            if (sp) Run("RELEASE SAVEPOINT tsql_bulk");
        }
        catch (PostgresException e)
        {
            if (sp) Run("ROLLBACK TO SAVEPOINT tsql_bulk");
            throw new TsqlException(Message(e), Number(e));
        }
        finally { BulkTable = null; BulkCols = null; }
        return n;
    }
}
