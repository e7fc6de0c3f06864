// SQL Server stand-in (replaces Microsoft SQL Server for this suite): a TDS server on 127.0.0.1 that
// System.Data.SqlClient talks to unchanged, handing the T-SQL to PostgreSQL, where each SQL Server
// database is a schema. Modes:
//   serve   --pg SOCKETDIR [--port 1433] [--ready FILE]    the server
//   sqlcmd  --pg SOCKETDIR -d NAME (-i FILE | -Q TEXT)     runs a T-SQL script split on GO lines
using Npgsql;

namespace SqlStandIn;

/// <summary>
/// Either prepares PostgreSQL and serves TDS, or runs a script much as sqlcmd would, except that
/// output is tab-separated and a database named by -d that does not exist is created first rather
/// than refused.
/// </summary>
public static class Program
{
    public static bool Verbose = Environment.GetEnvironmentVariable("SQLSTANDIN_VERBOSE") == "1";
    static string readyFile;

    public static int Main(string[] args)
    {
        // one client's fault must not stop the server
        AppDomain.CurrentDomain.UnhandledException += (_, e) => Console.Error.WriteLine("unhandled: " + e.ExceptionObject);
        string mode = args.Length > 0 ? args[0] : "serve";
        string pg = null, db = "master", input = null, query = null; int port = 1433;
        for (int i = 1; i < args.Length; i++)
        {
            switch (args[i])
            {
                case "--pg": pg = args[++i]; break;
                case "--port": port = int.Parse(args[++i]); break;
                case "--ready": readyFile = args[++i]; break;
                case "-d": db = args[++i]; break;
                case "-i": input = args[++i]; break;
                case "-Q": case "-q": query = args[++i]; break;
                case "-v": Verbose = true; break;
            }
        }
        if (pg == null) { Console.Error.WriteLine("usage: serve|sqlcmd --pg SOCKETDIR ..."); return 2; }
        Session.ConnString = $"Host={pg};Port=5432;Username=postgres;Database=sqlserver;Pooling=false;Timeout=30;Command Timeout=0";
        if (mode == "serve")
        {
            Setup(pg);
            Tds.Serve(port);
            return 0;
        }
        if (mode == "sqlcmd") return SqlCmd(db, input, query);
        Console.Error.WriteLine("unknown mode " + mode);
        return 2;
    }

    public static void Ready() { if (readyFile != null) File.WriteAllText(readyFile, Environment.ProcessId + "\n"); }

    static void Setup(string pg)
    {
        using (var c = new NpgsqlConnection($"Host={pg};Port=5432;Username=postgres;Database=postgres;Pooling=false"))
        {
            c.Open();
            using var q = new NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = 'sqlserver'", c);
            if (q.ExecuteScalar() == null)
                using (var cr = new NpgsqlCommand("CREATE DATABASE sqlserver TEMPLATE template0 ENCODING 'UTF8' LOCALE 'C.UTF-8'", c)) cr.ExecuteNonQuery();
        }
        using var s = new NpgsqlConnection(Session.ConnString);
        s.Open();
        var sql = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "setup.sql"));
        using (var cmd = new NpgsqlCommand(sql, s)) cmd.ExecuteNonQuery();
        using (var cmd = new NpgsqlCommand("ALTER DATABASE sqlserver SET datestyle TO 'ISO, MDY'", s)) cmd.ExecuteNonQuery();
    }

    class TextSink : ISink
    {
        public void Result(ResultSet rs)
        {
            Console.WriteLine(string.Join("\t", rs.Cols.Select(c => c.Name)));
            foreach (var r in rs.Rows) Console.WriteLine(string.Join("\t", r.Select(v => v switch { null => "NULL", DateTime d => d.ToString("yyyy-MM-dd HH:mm:ss.fff"), IFormattable f => f.ToString(null, System.Globalization.CultureInfo.InvariantCulture), _ => v.ToString() })));
        }
        public void Done(long count, bool hasCount, byte curCmd) { if (hasCount) Console.WriteLine($"({count} rows affected)"); }
        public void Message(string text) => Console.WriteLine(text);
        public void Database(string oldDb, string newDb) => Console.WriteLine($"Changed database context to '{newDb}'.");
        public void Transaction(bool begin, bool commit) { }
    }

    static int SqlCmd(string db, string input, string query)
    {
        string script = query ?? File.ReadAllText(input);
        using var s = new Session("master");
        if (!s.DatabaseExists(db)) s.CreateDatabase(db);
        s.Use(db, false);
        int rc = 0, n = 0;
        var sink = new TextSink();
        foreach (var batch in Lexer.SplitGo(script))
        {
            n++;
            try { s.ExecuteBatch(batch, sink); }
            catch (Exception e) when (e is TsqlException || e is NpgsqlException || e is InvalidOperationException || e is ArgumentException || e is FormatException || e is InvalidCastException || e is IndexOutOfRangeException || e is ArgumentOutOfRangeException || e is KeyNotFoundException || e is NullReferenceException)
            {
                // Unlike sqlcmd, errors show no Level, State, Server or Line, count batches
                // instead, and use 50000 when the error carries no T-SQL number.
                Console.Error.WriteLine($"Msg {(e as TsqlException)?.Number ?? 50000}, batch {n}{(input != null ? " of " + input : "")}: {e.Message}");
                if (Verbose) Console.Error.WriteLine(batch);
                rc = 1;
            }
        }
        return rc;
    }
}
