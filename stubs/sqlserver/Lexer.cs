// SQL Server stand-in: T-SQL tokenizer and statement splitter (the statements are then translated
// to PostgreSQL by Translator.cs and run by Session.cs).
using System.Text;

namespace SqlStandIn;

public enum TK { Word, Quoted, Str, Num, Var, Op, LParen, RParen, Comma, Semi, Dot, Bin }

public class Tok
{
    public TK K;
    public string T;   // raw text (Word/Op), name (Quoted/Var), content (Str)
    public bool Unicode;
    public Tok(TK k, string t) { K = k; T = t; }
    public bool Is(string w) => (K == TK.Word) && string.Equals(T, w, StringComparison.OrdinalIgnoreCase);
    public bool IsOp(string o) => K == TK.Op && T == o;
    public string U => T.ToUpperInvariant();
    public override string ToString() => K switch
    {
        TK.Str => "'" + T.Replace("'", "''") + "'",
        TK.Quoted => "[" + T + "]",
        _ => T
    };
}

public static class Lexer
{
    public static List<Tok> Lex(string s)
    {
        var r = new List<Tok>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            // A block comment that is never closed swallows the rest of the input without error,
            // where SQL Server rejects the batch for a missing end comment mark. Nesting is
            // counted, as SQL Server does.
            if (c == '/' && i + 1 < n && s[i + 1] == '*')
            {
                int depth = 0;
                while (i < n)
                {
                    if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                    else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; if (depth == 0) break; }
                    else i++;
                }
                continue;
            }
            // A string without its closing quote takes everything to the end of input and still
            // yields a token, where SQL Server rejects the batch with an unclosed quotation mark
            // error.
            if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
            {
                bool uni = c != '\'';
                if (uni) i++;
                i++;
                var sb = new StringBuilder();
                while (i < n)
                {
                    if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                    sb.Append(s[i++]);
                }
                r.Add(new Tok(TK.Str, sb.ToString()) { Unicode = uni });
                continue;
            }
            if (c == '[')
            {
                int j = i + 1; var sb = new StringBuilder();
                while (j < n) { if (s[j] == ']') { if (j + 1 < n && s[j + 1] == ']') { sb.Append(']'); j += 2; continue; } j++; break; } sb.Append(s[j++]); }
                r.Add(new Tok(TK.Quoted, sb.ToString())); i = j; continue;
            }
            // Double-quoted text is always an identifier, as under QUOTED_IDENTIFIER ON. There is
            // no OFF mode here, in which SQL Server would read it as a string literal.
            if (c == '"')
            {
                int j = i + 1; var sb = new StringBuilder();
                while (j < n) { if (s[j] == '"') { if (j + 1 < n && s[j + 1] == '"') { sb.Append('"'); j += 2; continue; } j++; break; } sb.Append(s[j++]); }
                r.Add(new Tok(TK.Quoted, sb.ToString())); i = j; continue;
            }
            if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
            {
                int j = i + 2; while (j < n && Uri.IsHexDigit(s[j])) j++;
                r.Add(new Tok(TK.Bin, s.Substring(i + 2, j - i - 2))); i = j; continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                int j = i; while (j < n && (char.IsDigit(s[j]) || s[j] == '.')) j++;
                if (j < n && (s[j] == 'e' || s[j] == 'E') && j + 1 < n && (char.IsDigit(s[j + 1]) || ((s[j + 1] == '-' || s[j + 1] == '+') && j + 2 < n && char.IsDigit(s[j + 2]))))
                { j += 2; while (j < n && char.IsDigit(s[j])) j++; }
                r.Add(new Tok(TK.Num, s.Substring(i, j - i))); i = j; continue;
            }
            if (char.IsLetter(c) || c == '_' || c == '#' || c == '@' || c == '$')
            {
                int j = i + 1; while (j < n && (char.IsLetterOrDigit(s[j]) || s[j] == '_' || s[j] == '#' || s[j] == '@' || s[j] == '$')) j++;
                string w = s.Substring(i, j - i);
                r.Add(new Tok(c == '@' ? TK.Var : TK.Word, w)); i = j; continue;
            }
            switch (c)
            {
                case '(': r.Add(new Tok(TK.LParen, "(")); i++; continue;
                case ')': r.Add(new Tok(TK.RParen, ")")); i++; continue;
                case ',': r.Add(new Tok(TK.Comma, ",")); i++; continue;
                case ';': r.Add(new Tok(TK.Semi, ";")); i++; continue;
                case '.': r.Add(new Tok(TK.Dot, ".")); i++; continue;
            }
            string two = i + 1 < n ? s.Substring(i, 2) : "";
            if (two is "<=" or ">=" or "<>" or "!=" or "!<" or "!>" or "+=" or "-=" or "*=" or "/=" or "||" or "::")
            { r.Add(new Tok(TK.Op, two)); i += 2; continue; }
            r.Add(new Tok(TK.Op, c.ToString())); i++;
        }
        return r;
    }

    /// <summary>Splits a script on lines holding only GO (sqlcmd's batch separator).</summary>
    public static List<string> SplitGo(string script)
    {
        var batches = new List<string>(); var sb = new StringBuilder();
        foreach (var line in script.Replace("\r\n", "\n").Split('\n'))
        {
            var t = line.Trim();
            // GO followed by a count ends the batch like a plain GO and the count is dropped,
            // whereas sqlcmd runs the preceding batch that many times.
            if (t.Equals("GO", StringComparison.OrdinalIgnoreCase) || t.StartsWith("GO ", StringComparison.OrdinalIgnoreCase) && int.TryParse(t.Substring(3).Trim(), out _))
            { if (sb.ToString().Trim().Length > 0) batches.Add(sb.ToString()); sb.Clear(); }
            else sb.Append(line).Append('\n');
        }
        if (sb.ToString().Trim().Length > 0) batches.Add(sb.ToString());
        return batches;
    }
}

// ---- statements ----
public abstract class Stmt { }
public class SqlStmt : Stmt { public List<Tok> Toks; public SqlStmt(List<Tok> t) { Toks = t; } public override string ToString() => string.Join(" ", Toks); }
public class BlockStmt : Stmt { public List<Stmt> Body = new(); }
public class IfStmt : Stmt { public List<Tok> Cond; public Stmt Then, Else; }
public class WhileStmt : Stmt { public List<Tok> Cond; public Stmt Body; }
public class TryStmt : Stmt { public Stmt Try, Catch; }
public class DeclareStmt : Stmt { public List<(string name, string type, List<Tok> init)> Vars = new(); public string Cursor; public List<Tok> CursorQuery; public List<Tok> TableDef; }
public class SetVarStmt : Stmt { public string Name; public string Op; public List<Tok> Expr; }
public class SetOptionStmt : Stmt { public List<Tok> Toks; }
public class ExecStmt : Stmt { public List<Tok> Toks; }
public class ReturnStmt : Stmt { public List<Tok> Expr; }
public class SimpleStmt : Stmt { public string Kind; public List<Tok> Toks; } // BREAK, CONTINUE, PRINT, RAISERROR, THROW, USE, tran, cursor ops
public class ProcStmt : Stmt { public bool Alter; public List<Tok> Toks; }

public class Parser
{
    readonly List<Tok> t; int p;
    public Parser(List<Tok> toks) { t = toks; }
    Tok Peek(int o = 0) => p + o < t.Count ? t[p + o] : null;
    bool PeekIs(string w, int o = 0) => Peek(o)?.Is(w) == true;

    public static List<Stmt> ParseBatch(string sql) => new Parser(Lexer.Lex(sql)).ParseAll();

    public List<Stmt> ParseAll()
    {
        var r = new List<Stmt>();
        while (Peek()?.K == TK.Semi) p++;
        // a batch may start with a procedure name and no EXEC
        if ((Peek()?.K == TK.Word && !Starts.Contains(Peek().T) || Peek()?.K == TK.Quoted) && Peek(1)?.K != TK.LParen)
            t.Insert(p, new Tok(TK.Word, "EXEC"));
        while (true)
        {
            while (Peek()?.K == TK.Semi) p++;
            if (Peek() == null) break;
            if (PeekIs("END") || PeekIs("ELSE")) throw new TsqlException("Incorrect syntax near '" + Peek().T + "'.");
            r.Add(ParseStatement());
        }
        return r;
    }

    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT","INSERT","UPDATE","DELETE","MERGE","WITH","IF","ELSE","BEGIN","END","WHILE","DECLARE","SET","EXEC","EXECUTE",
        "PRINT","RETURN","BREAK","CONTINUE","TRUNCATE","CREATE","ALTER","DROP","USE","COMMIT","ROLLBACK","SAVE","OPEN","FETCH",
        "CLOSE","DEALLOCATE","RAISERROR","THROW","GRANT","DENY","REVOKE","GOTO","WAITFOR","DBCC","BACKUP","RESTORE","CHECKPOINT" };

    public Stmt ParseStatement()
    {
        while (Peek()?.K == TK.Semi) p++;
        var f = Peek();
        if (f == null) return new BlockStmt();
        if (f.K == TK.Word)
        {
            switch (f.U)
            {
                case "IF":
                    {
                        p++;
                        var s = new IfStmt { Cond = ReadCond() };
                        s.Then = ParseStatement();
                        while (Peek()?.K == TK.Semi) p++;
                        if (PeekIs("ELSE")) { p++; s.Else = ParseStatement(); }
                        return s;
                    }
                case "WHILE":
                    { p++; var s = new WhileStmt { Cond = ReadCond() }; s.Body = ParseStatement(); return s; }
                case "BEGIN":
                    if (PeekIs("TRAN", 1) || PeekIs("TRANSACTION", 1) || PeekIs("DISTRIBUTED", 1))
                        return new SimpleStmt { Kind = "BEGINTRAN", Toks = ReadUntilBoundary() };
                    if (PeekIs("TRY", 1))
                    {
                        p += 2; var tr = new TryStmt(); var b = new BlockStmt();
                        while (!(PeekIs("END") && PeekIs("TRY", 1))) { if (Peek() == null) throw new TsqlException("END TRY expected"); if (Peek().K == TK.Semi) { p++; continue; } b.Body.Add(ParseStatement()); }
                        p += 2; tr.Try = b;
                        while (Peek()?.K == TK.Semi) p++;
                        var c = new BlockStmt();
                        // An END TRY with no BEGIN CATCH after it is accepted and given an empty
                        // catch block, while SQL Server requires a CATCH block right after the TRY
                        // block.
                        if (PeekIs("BEGIN") && PeekIs("CATCH", 1))
                        {
                            p += 2;
                            while (!(PeekIs("END") && PeekIs("CATCH", 1))) { if (Peek() == null) throw new TsqlException("END CATCH expected"); if (Peek().K == TK.Semi) { p++; continue; } c.Body.Add(ParseStatement()); }
                            p += 2;
                        }
                        tr.Catch = c; return tr;
                    }
                    {
                        p++; var b = new BlockStmt();
                        while (true)
                        {
                            while (Peek()?.K == TK.Semi) p++;
                            if (Peek() == null) throw new TsqlException("Incorrect syntax: END expected.");
                            if (PeekIs("END")) { p++; break; }
                            b.Body.Add(ParseStatement());
                        }
                        return b;
                    }
                case "DECLARE": return ParseDeclare();
                case "SET":
                    if (Peek(1)?.K == TK.Var && !Peek(1).T.StartsWith("@@"))
                    {
                        p++; var name = Peek().T; p++;
                        var op = Peek(); p++;
                        return new SetVarStmt { Name = name, Op = op.T, Expr = ReadUntilBoundary() };
                    }
                    return new SetOptionStmt { Toks = ReadUntilBoundary() };
                case "EXEC": case "EXECUTE": return new ExecStmt { Toks = ReadUntilBoundary() };
                case "RETURN": { p++; var e = ReadUntilBoundary(); return new ReturnStmt { Expr = e }; }
                case "BREAK": case "CONTINUE": p++; return new SimpleStmt { Kind = f.U };
                case "PRINT": case "RAISERROR": case "THROW": case "USE": case "OPEN": case "FETCH": case "CLOSE": case "DEALLOCATE":
                case "COMMIT": case "ROLLBACK": case "SAVE": case "GRANT": case "DENY": case "REVOKE": case "WAITFOR": case "DBCC": case "CHECKPOINT":
                    return new SimpleStmt { Kind = f.U, Toks = ReadUntilBoundary() };
                case "CREATE": case "ALTER":
                    {
                        int o = 1;
                        if (PeekIs("OR", 1) && PeekIs("ALTER", 2)) o = 3;
                        if (PeekIs("PROC", o) || PeekIs("PROCEDURE", o) || PeekIs("FUNCTION", o) || PeekIs("TRIGGER", o))
                        {
                            // Everything to the end of the batch becomes the procedure, function
                            // or trigger body, as in SQL Server. However, nothing checks that this
                            // CREATE or ALTER is the first statement of the batch, which SQL
                            // Server requires for these objects.
                            var toks = t.GetRange(p, t.Count - p); p = t.Count;
                            return new ProcStmt { Alter = o > 1 || f.U == "ALTER", Toks = toks };
                        }
                        break;
                    }
            }
        }
        return new SqlStmt(ReadUntilBoundary());
    }

    Stmt ParseDeclare()
    {
        p++;
        var d = new DeclareStmt();
        // cursor: DECLARE name CURSOR [options] FOR select
        if ((Peek()?.K == TK.Word || Peek()?.K == TK.Var) && (PeekIs("CURSOR", 1) || (PeekIs("INSENSITIVE", 1))))
        {
            d.Cursor = Peek().T; p++;
            while (Peek() != null && !PeekIs("FOR")) p++;
            p++;
            d.CursorQuery = ReadUntilBoundary();
            return d;
        }
        while (true)
        {
            var name = Peek().T; p++;
            if (PeekIs("AS")) p++;
            if (PeekIs("TABLE"))
            {
                p++; int s = p; SkipParens(); d.TableDef = t.GetRange(s, p - s); d.Vars.Add((name, "TABLE", null));
            }
            else
            {
                var type = ReadType();
                List<Tok> init = null;
                if (Peek()?.IsOp("=") == true) { p++; init = ReadExpr(); }
                d.Vars.Add((name, type, init));
            }
            if (Peek()?.K == TK.Comma) { p++; continue; }
            break;
        }
        if (Peek()?.K == TK.Semi) p++;
        return d;
    }

    void SkipParens()
    {
        int depth = 0;
        do { var k = t[p].K; if (k == TK.LParen) depth++; else if (k == TK.RParen) depth--; p++; } while (depth > 0 && p < t.Count);
    }

    public string ReadType()
    {
        var sb = new StringBuilder(Peek().T); p++;
        while (Peek()?.K == TK.Dot) { p++; sb.Clear().Append(Peek().T); p++; }
        if (PeekIs("VARYING")) { p++; sb.Append(" VARYING"); }
        if (Peek()?.K == TK.LParen)
        {
            sb.Append('(');
            p++;
            while (Peek().K != TK.RParen) { sb.Append(Peek().T); p++; }
            p++; sb.Append(')');
        }
        return sb.ToString();
    }

    // expression in DECLARE init: up to ',' or boundary at depth 0
    List<Tok> ReadExpr()
    {
        var r = new List<Tok>(); int depth = 0, cd = 0;
        while (Peek() != null)
        {
            var k = Peek();
            if (depth == 0 && cd == 0)
            {
                if (k.K == TK.Comma || k.K == TK.Semi) break;
                if (k.K == TK.Word && Starts.Contains(k.T) && !(k.Is("SELECT") && r.Count > 0 && r[^1].K == TK.LParen)) break;
            }
            if (k.K == TK.LParen) depth++; else if (k.K == TK.RParen) depth--;
            else if (k.Is("CASE")) cd++; else if (k.Is("END") && cd > 0) cd--;
            r.Add(k); p++;
        }
        return r;
    }

    // IF/WHILE condition: until a statement start at depth 0
    List<Tok> ReadCond()
    {
        var r = new List<Tok>(); int depth = 0, cd = 0;
        while (Peek() != null)
        {
            var k = Peek();
            if (depth == 0 && cd == 0 && r.Count > 0 && k.K == TK.Word && Starts.Contains(k.T)) break;
            if (k.K == TK.LParen) depth++; else if (k.K == TK.RParen) depth--;
            else if (k.Is("CASE")) cd++; else if (k.Is("END") && cd > 0) cd--;
            r.Add(k); p++;
        }
        return r;
    }

    List<Tok> ReadUntilBoundary()
    {
        var r = new List<Tok>();
        int depth = 0, cd = 0;
        string kind = Peek().U;
        string eff = kind == "WITH" ? null : kind; // effective DML of a CTE statement
        bool mainSeen = false; int sets = 0;
        while (Peek() != null)
        {
            var k = Peek();
            if (depth == 0 && cd == 0 && r.Count > 0)
            {
                if (k.K == TK.Semi) { p++; break; }
                if (k.K == TK.Word && Starts.Contains(k.T))
                {
                    var prev = r[^1]; string u = k.U; bool cont = false;
                    string pu = prev.K == TK.Word ? prev.U : "";
                    switch (u)
                    {
                        case "SELECT":
                            cont = pu is "UNION" or "ALL" or "EXCEPT" or "INTERSECT" or "AS" or "FOR"
                                || ((kind == "INSERT" || kind == "WITH") && !mainSeen)
                                || (kind == "DECLARE");
                            if (cont && (kind == "INSERT" || kind == "WITH") && !(pu is "UNION" or "ALL" or "EXCEPT" or "INTERSECT")) { mainSeen = true; eff ??= "SELECT"; }
                            break;
                        case "INSERT": case "UPDATE": case "DELETE": case "MERGE":
                            cont = pu is "THEN" or "ON" or "FOR" || (kind == "WITH" && !mainSeen);
                            if (kind == "WITH" && !mainSeen && !(pu is "THEN" or "ON" or "FOR")) { mainSeen = true; eff = u; }
                            if (pu == "ON" && (u == "DELETE" || u == "UPDATE")) cont = true;
                            break;
                        case "SET":
                            if (kind == "ALTER" && Peek(1)?.K == TK.LParen) { cont = true; break; }
                            cont = ((pu is "DELETE" or "UPDATE") && (kind is "CREATE" or "ALTER")) || eff == "MERGE" || (eff == "UPDATE" && sets == 0);
                            if (cont) sets++;
                            break;
                        case "WITH":
                            cont = !(Peek(1)?.K is TK.Word or TK.Quoted && (Peek(2)?.Is("AS") == true || Peek(2)?.K == TK.LParen));
                            break;
                        case "IF":
                            cont = pu is "TABLE" or "VIEW" or "INDEX" or "PROCEDURE" or "PROC" or "SCHEMA" or "DATABASE" or "FUNCTION";
                            break;
                        case "EXEC": case "EXECUTE":
                            cont = kind == "INSERT" && !mainSeen; if (cont) mainSeen = true;
                            break;
                        case "FETCH": cont = pu is "ROWS" or "ROW"; break;
                        case "ALTER": cont = Peek(1)?.Is("COLUMN") == true; break;
                        case "DROP": cont = kind == "ALTER" && (Peek(1)?.Is("COLUMN") == true || Peek(1)?.Is("CONSTRAINT") == true); break;
                        case "CLOSE": case "OPEN": cont = false; break;
                    }
                    if (!cont) break;
                }
                if (kind == "INSERT" && k.Is("VALUES")) mainSeen = true;
            }
            if (k.K == TK.LParen) depth++; else if (k.K == TK.RParen) depth--;
            else if (k.Is("CASE")) cd++; else if (k.Is("END") && cd > 0) cd--;
            r.Add(k); p++;
        }
        return r;
    }
}

public class TsqlException : Exception
{
    public int Number = 50000;
    public TsqlException(string m, int number = 50000) : base(m) { Number = number; }
}
