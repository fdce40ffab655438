// Stands in for Microsoft SQL Server (see Server.cs): reads T-SQL into statements and writes each query and
// expression over as SQLite SQL ([names], dbo., TOP, + on strings, T-SQL functions, UPDATE/DELETE ... FROM).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStub
{
    public enum K { Id, Var, Str, Num, Op, End }

    public class Tok
    {
        public K K; public string S; public bool Quoted, N; public int Pos;
        public string U { get { return K == K.Id && !Quoted ? S.ToUpperInvariant() : null; } }
        public override string ToString() { return S; }
    }

    public class SqlError : Exception
    {
        public int Number; public byte Class = 16, State = 1;
        public SqlError(int number, string message) : base(message) { Number = number; }
    }

    public static class Lexer
    {
        public static List<Tok> Lex(string s)
        {
            var r = new List<Tok>(); int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*')
                {
                    int depth = 0;
                    do
                    {
                        if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                        else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; }
                        else i++;
                    } while (depth > 0 && i < n);
                    continue;
                }
                var t = new Tok { Pos = i };
                if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { t.N = true; i++; c = '\''; }
                if (c == '\'')
                {
                    var sb = new StringBuilder(); i++;
                    while (true)
                    {
                        if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    t.K = K.Str; t.S = sb.ToString();
                }
                else if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                    while (true)
                    {
                        if (i >= n) throw new SqlError(105, "Unclosed quotation mark after the character string '" + sb + "'.");
                        if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    t.K = K.Id; t.S = sb.ToString(); t.Quoted = true;
                }
                else if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
                {
                    int st = i; i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++;
                    t.K = K.Num; t.S = s.Substring(st, i - st);
                }
                else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
                {
                    int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < n && char.IsDigit(s[i + 2]))))
                    { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    t.K = K.Num; t.S = s.Substring(st, i - st);
                }
                else if (char.IsLetter(c) || c == '_' || c == '#' || c == '@' || c == '$')
                {
                    int st = i; i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '@' || s[i] == '$')) i++;
                    t.S = s.Substring(st, i - st); t.K = c == '@' ? K.Var : K.Id;
                }
                else
                {
                    string two = i + 1 < n ? s.Substring(i, 2) : "";
                    if (two == "<>" || two == "!=" || two == "<=" || two == ">=" || two == "!<" || two == "!>" || two == "+=" || two == "-=" || two == "*=" || two == "/=")
                    { t.S = two; i += 2; }
                    else { t.S = c.ToString(); i++; }
                    t.K = K.Op;
                }
                r.Add(t);
            }
            r.Add(new Tok { K = K.End, S = "", Pos = n });
            return r;
        }
    }

    /// <summary>One statement; Kind tells which fields are used.</summary>
    public class Stmt
    {
        public string Kind;                 // sql, query, if, while, block, declare, set, option, return, exec, ... (see Engine.Run)
        public string Sql;                  // SQLite SQL (sql/query/cond)
        public List<string> Vars = new List<string>();   // variables the SQL binds
        public List<string> Types;          // static T-SQL types of the result columns (query)
        public List<string> Assign;         // SELECT @a = ..., per column (query)
        public string Name, Name2, Text;    // object names, option, text
        public Stmt A, B;                   // then/else, body, try/catch
        public List<Stmt> Body;
        public List<ExecArg> Args;
        public List<Decl> Decls;
        public bool Flag;                   // option ON, EXEC with return variable, IF EXISTS ...
        public string InsertTable;          // table whose identity an INSERT sets
        public Stmt Source;                 // INSERT ... EXEC
        public List<ExecArg> Tvfs;          // table-valued functions to fill first (Name, args in Sql, temp table in OutVar)
    }

    public class ExecArg { public string Name; public string Sql; public List<string> Vars = new List<string>(); public bool Output; public string OutVar; }
    public class Decl { public bool Output; public string Display, Name, Type, Sql; public List<string> Vars = new List<string>(); public List<string> Columns; }

    public class Parser
    {
        readonly List<Tok> t; int p; readonly string text;
        readonly Engine db;                         // for table columns while translating
        public Dictionary<string, string> VarTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        List<string> vars;                          // variables of the statement being translated
        List<KeyValuePair<string, string>> scope;   // alias/table -> table of the statement being translated

        static readonly HashSet<string> Reserved = new HashSet<string>(("SELECT FROM WHERE GROUP ORDER BY HAVING UNION ALL EXCEPT INTERSECT INTO ON JOIN INNER LEFT RIGHT FULL OUTER CROSS " +
            "AND OR NOT IS NULL IN LIKE BETWEEN EXISTS CASE WHEN THEN ELSE END AS ASC DESC SET VALUES INSERT UPDATE DELETE DECLARE IF WHILE BEGIN " +
            "RETURN EXEC EXECUTE CREATE ALTER DROP USE PRINT RAISERROR TRUNCATE COMMIT ROLLBACK SAVE BACKUP RESTORE GRANT DENY REVOKE DBCC BREAK CONTINUE GOTO " +
            "WITH OPTION FOR COLLATE DISTINCT TOP OUTPUT DEFAULT CHECKPOINT OPEN CLOSE FETCH DEALLOCATE WAITFOR").Split(' '));

        public Parser(string sql, Engine engine) { text = sql; t = Lexer.Lex(sql); db = engine; }

        Tok Cur { get { return t[p]; } }
        Tok Peek(int k = 1) { return t[Math.Min(p + k, t.Count - 1)]; }
        bool Is(string kw) { return Cur.U == kw; }
        bool IsOp(string op) { return Cur.K == K.Op && Cur.S == op; }
        bool Accept(string kw) { if (Is(kw)) { p++; return true; } return false; }
        bool AcceptOp(string op) { if (IsOp(op)) { p++; return true; } return false; }
        SqlError Err(string near = null)
        {
            string s = near ?? (Cur.K == K.End ? "end of batch" : Cur.S);
            return new SqlError(102, "Incorrect syntax near '" + s + "'.");
        }
        void Expect(string kw) { if (!Accept(kw)) throw Err(); }
        void ExpectOp(string op) { if (!AcceptOp(op)) throw Err(); }
        string Ident() { if (Cur.K != K.Id) throw Err(); return t[p++].S; }
        public static string Q(string id) { return "\"" + id.Replace("\"", "\"\"") + "\""; }
        public static string Lit(string s) { return "'" + s.Replace("'", "''") + "'"; }

        // ---------------------------------------------------------------- statements
        /// <summary>The statements one by one: each is read when the one before it has run.</summary>
        public IEnumerable<Stmt> ParseBatch()
        {
            while (true) { while (AcceptOp(";")) { } if (Cur.K == K.End) yield break; yield return Statement(); }
        }

        /// <summary>CREATE PROCEDURE name [(] @p type [= default] [OUTPUT], ... [)] [WITH ...] AS: the parameters; the body follows.</summary>
        public string Returns, ReturnTable; // a function's return type, @table variable or "table" (inline), and its CREATE

        public List<Decl> ProcHeader()
        {
            Expect("CREATE"); bool fn = Accept("FUNCTION"); if (!fn) Expect("PROCEDURE"); ObjectName(); if (AcceptOp(";")) p++;
            bool paren = AcceptOp("(");
            var l = new List<Decl>();
            if (Cur.K == K.Var)
                do
                {
                    var d = new Decl { Name = Cur.S.ToLowerInvariant(), Display = Cur.S }; p++; Accept("AS");
                    vars = d.Vars; d.Type = TypeName(); Accept("VARYING");
                    if (AcceptOp("=")) { string ty; d.Sql = Expr(out ty); }
                    if (Accept("OUTPUT") || Accept("OUT")) d.Output = true;
                    Accept("READONLY");
                    VarTypes[d.Name] = d.Type; l.Add(d);
                } while (AcceptOp(","));
            if (paren) ExpectOp(")");
            if (fn)
            {
                Expect("RETURNS");
                if (Cur.K == K.Var) { Returns = Cur.S.ToLowerInvariant(); p++; Expect("TABLE"); List<string> cn; ReturnTable = "CREATE TEMP TABLE " + Q(Returns) + " " + TableBody(Returns, out cn); VarTypes[Returns] = "table"; }
                else if (Accept("TABLE")) Returns = "table";
                else Returns = TypeName();
            }
            if (Accept("WITH")) { do p++; while (AcceptOp(",")); }
            if (Accept("FOR")) Expect("REPLICATION");
            Expect("AS");
            return l;
        }

        Stmt Block(params string[] ends)
        {
            var b = new Stmt { Kind = "block", Body = new List<Stmt>() };
            while (true)
            {
                while (AcceptOp(";")) { }
                if (Cur.K == K.End) throw Err();
                if (Is("END")) { p++; foreach (var e in ends) Accept(e); return b; }
                b.Body.Add(Statement());
            }
        }

        List<ExecArg> tvfs = new List<ExecArg>(); static int tvfCount;

        Stmt Statement()
        {
            vars = new List<string>(); scope = new List<KeyValuePair<string, string>>();
            var savedTvfs = tvfs; tvfs = new List<ExecArg>();
            var s = StatementCore();
            if (tvfs.Count > 0) s.Tvfs = tvfs;
            tvfs = savedTvfs;
            while (AcceptOp(";")) { }
            return s;
        }

        Stmt StatementCore()
        {
            if (Cur.K == K.Id && !Cur.Quoted && Peek().K == K.Op && Peek().S == ":") { p += 2; return new Stmt { Kind = "label", Name = t[p - 2].S.ToLowerInvariant() }; }
            if (Is("GOTO")) { p++; return new Stmt { Kind = "goto", Name = Ident().ToLowerInvariant() }; }
            string kw = Cur.U;
            switch (kw)
            {
                case "BEGIN":
                    p++;
                    if (Accept("TRAN") || Accept("TRANSACTION")) { if (Cur.K == K.Id && Cur.U == null || (Cur.K == K.Id && !Reserved.Contains(Cur.U))) p++; return new Stmt { Kind = "tran", Name = "BEGIN" }; }
                    if (Accept("TRY"))
                    {
                        var tr = Block("TRY"); Expect("BEGIN"); Expect("CATCH"); var ca = Block("CATCH");
                        return new Stmt { Kind = "try", A = tr, B = ca };
                    }
                    return Block();
                case "IF":
                {
                    p++; var c = Cond(); var s = new Stmt { Kind = "if", Sql = c, Vars = vars };
                    s.A = Statement();
                    if (Accept("ELSE")) s.B = Statement();
                    return s;
                }
                case "WHILE": { p++; var c = Cond(); var s = new Stmt { Kind = "while", Sql = c, Vars = vars }; s.A = Statement(); return s; }
                case "BREAK": p++; return new Stmt { Kind = "break" };
                case "CONTINUE": p++; return new Stmt { Kind = "continue" };
                case "DECLARE": p++; return Declare();
                case "SET": p++; return SetStmt();
                case "SELECT": case "WITH": return QueryStmt();
                case "INSERT": p++; return Insert();
                case "UPDATE": p++; return Update();
                case "DELETE": p++; return Delete();
                // TRUNCATE TABLE becomes a plain DELETE here, so an identity counter kept in
                // sqlite_sequence carries on from its last value, unlike SQL Server, where
                // TRUNCATE TABLE resets the identity to its seed.
                case "TRUNCATE": { p++; Expect("TABLE"); string tb = TableName(); return new Stmt { Kind = "sql", Sql = "DELETE FROM " + tb }; }
                case "EXEC": case "EXECUTE": p++; return Exec();
                case "RETURN":
                {
                    p++; var s = new Stmt { Kind = "return" };
                    if (StartsExpr()) { string ty; s.Sql = Expr(out ty); s.Vars = vars; }
                    else if (Is("SELECT") || Is("WITH")) { s.Sql = "(" + Query() + ")"; s.Vars = vars; }
                    return s;
                }
                case "PRINT": { p++; string ty; var e = Expr(out ty); return new Stmt { Kind = "print", Sql = e, Vars = vars }; }
                case "RAISERROR":
                {
                    p++; bool paren = AcceptOp("("); var s = new Stmt { Kind = "raiserror", Args = new List<ExecArg>() };
                    do { string ty; s.Args.Add(new ExecArg { Sql = Expr(out ty) }); } while (AcceptOp(","));
                    // In the older RAISERROR number 'text' form, the number is read and then
                    // dropped, leaving only the text with severity 16 and state 1. SQL Server
                    // raises that number as the error number.
                    if (!paren && Cur.K == K.Str) { s.Args = new List<ExecArg> { new ExecArg { Sql = Lit(Cur.S) }, new ExecArg { Sql = "16" }, new ExecArg { Sql = "1" } }; p++; } // RAISERROR 50001 'text' 
                    if (paren) ExpectOp(")");
                    if (Accept("WITH")) { do p++; while (AcceptOp(",")); }
                    s.Vars = vars; return s;
                }
                case "CREATE": case "ALTER": p++; return Create(kw == "ALTER");
                case "DROP": p++; return Drop();
                case "USE": p++; return new Stmt { Kind = "use", Name = Ident() };
                case "BACKUP": case "RESTORE":
                {
                    p++; if (!Accept("DATABASE")) Expect("DB");
                    var s = new Stmt { Kind = kw.ToLowerInvariant(), Name = Cur.K == K.Var ? null : Ident() };
                    if (s.Name == null) { s.Name2 = Cur.S.ToLowerInvariant(); Use(s.Name2); p++; }
                    if (!Accept("TO")) Expect("FROM");
                    Expect("DISK"); ExpectOp("="); string ty; s.Sql = Expr(out ty);
                    if (Accept("WITH")) { do { p++; if (AcceptOp("=")) Expr(out ty); } while (AcceptOp(",")); }
                    s.Vars = vars; return s;
                }
                case "COMMIT": case "ROLLBACK": case "SAVE":
                    p++; if (Accept("TRAN") || Accept("TRANSACTION") || Accept("WORK")) { if (Cur.K == K.Id && !Reserved.Contains(Cur.U ?? "")) p++; }
                    return new Stmt { Kind = "tran", Name = kw };
                case "WAITFOR":
                {
                    p++; if (!Accept("DELAY")) Expect("TIME");
                    string ty; var s = new Stmt { Kind = "waitfor", Name = t[p - 1].U, Sql = Expr(out ty), Vars = vars }; return s;
                }
                case "OPEN": case "CLOSE": case "DEALLOCATE":
                    p++; Accept("GLOBAL"); return new Stmt { Kind = kw.ToLowerInvariant(), Name = Ident().ToLowerInvariant() };
                case "FETCH":
                {
                    // Only NEXT, PRIOR, FIRST and LAST are accepted, and the direction is not kept
                    // in the statement. SQL Server moves a scrollable cursor backward or to either
                    // end, and also takes ABSOLUTE and RELATIVE.
                    p++; if (Accept("NEXT") || Accept("PRIOR") || Accept("FIRST") || Accept("LAST")) { } Accept("FROM"); Accept("GLOBAL");
                    var s = new Stmt { Kind = "fetch", Name = Ident().ToLowerInvariant(), Assign = new List<string>() };
                    if (Accept("INTO")) do { if (Cur.K != K.Var) throw Err(); s.Assign.Add(Cur.S.ToLowerInvariant()); p++; } while (AcceptOp(","));
                    return s;
                }
                case "GRANT": case "DENY": case "REVOKE": case "DBCC": case "CHECKPOINT": case "SETUSER":
                    // These statements are skipped and do nothing here, whereas SQL Server grants
                    // or removes permissions, runs the DBCC command or writes a checkpoint.
                    SkipToStatement(); return new Stmt { Kind = "noop" };
            }
            if (IsOp("(")) return QueryStmt();
            if (p == 0 && Cur.K == K.Id) return Exec(); // a batch that starts with a procedure name runs it
            throw Err();
        }

        void SkipToStatement(bool first = true)
        {
            if (first && Cur.K != K.End) p++;
            int depth = 0;
            while (Cur.K != K.End)
            {
                if (IsOp("(")) depth++; else if (IsOp(")")) depth--;
                else if (depth == 0 && (IsOp(";") || (Cur.U != null && StatementStart.Contains(Cur.U)))) break;
                p++;
            }
        }
        static readonly HashSet<string> StatementStart = new HashSet<string>("SELECT INSERT UPDATE DELETE DECLARE SET IF WHILE BEGIN END RETURN EXEC EXECUTE CREATE ALTER DROP USE PRINT RAISERROR TRUNCATE COMMIT ROLLBACK BACKUP RESTORE GRANT ELSE OPEN FETCH CLOSE DEALLOCATE WAITFOR GOTO".Split(' '));

        bool StartsExpr()
        {
            if (Cur.K == K.End || IsOp(";")) return false;
            if (Cur.U != null && (StatementStart.Contains(Cur.U) && Cur.U != "SELECT")) return false;
            return !(Cur.U == "SELECT");
        }

        string Cond() { string ty; return Expr(out ty); }

        void Use(string v) { v = v.ToLowerInvariant(); if (!vars.Contains(v)) vars.Add(v); }

        public string TypeName()
        {
            var sb = new StringBuilder(Ident().ToLowerInvariant());
            if (sb.ToString() == "dbo" && AcceptOp(".")) { sb.Clear(); sb.Append(Ident().ToLowerInvariant()); }
            if (sb.ToString() == "double" && Accept("PRECISION")) { }
            if (sb.ToString() == "national") { sb.Append(" " + Ident().ToLowerInvariant()); }
            if (AcceptOp("("))
            {
                sb.Append('(');
                while (!IsOp(")")) { if (Cur.K == K.End) throw Err(); sb.Append(Cur.S.ToLowerInvariant()); p++; }
                p++; sb.Append(')');
            }
            return sb.ToString();
        }

        Stmt Declare()
        {
            if (Cur.K == K.Id && (Peek().U == "CURSOR" || Peek().U == "INSENSITIVE" || Peek().U == "SCROLL"))
            {
                // DECLARE c CURSOR [options] FOR SELECT ...: its rows are read at OPEN
                var c = new Stmt { Kind = "cursor", Name = Ident().ToLowerInvariant() };
                // Cursor options between the name and FOR, such as SCROLL, STATIC or FAST_FORWARD,
                // are skipped without effect. In SQL Server they decide whether the cursor can
                // scroll and whether it sees later changes.
                while (!Is("FOR")) { if (Cur.K == K.End) throw Err(); p++; }
                p++; c.Sql = Query(); c.Vars = vars;
                if (Accept("FOR")) { Expect("UPDATE"); if (Accept("OF")) { do Ident(); while (AcceptOp(",")); } }
                return c;
            }
            var s = new Stmt { Kind = "declare", Decls = new List<Decl>() };
            do
            {
                if (Cur.K != K.Var) throw Err();
                var d = new Decl { Name = Cur.S.ToLowerInvariant() }; p++;
                Accept("AS");
                if (Is("TABLE"))
                {
                    p++; d.Type = "table"; d.Sql = "CREATE TEMP TABLE " + Q(d.Name) + " " + TableBody(d.Name, out d.Columns);
                }
                else if (Is("CURSOR")) throw new SqlError(40000, "Cursors are not supported by this server.");
                else
                {
                    d.Type = TypeName();
                    if (AcceptOp("=")) { vars = d.Vars; string ty; d.Sql = Expr(out ty); }
                    if (Accept("OUTPUT") || Accept("OUT")) d.Output = true;
                }
                VarTypes[d.Name] = d.Type;
                s.Decls.Add(d);
            } while (AcceptOp(","));
            return s;
        }

        Stmt SetStmt()
        {
            if (Cur.K == K.Var)
            {
                var s = new Stmt { Kind = "set", Name = Cur.S.ToLowerInvariant() }; p++;
                // Only =, +=, -=, *= and /= are taken after the variable. SQL Server also accepts
                // %=, &=, |= and ^=, which the lexer splits into two tokens here, so they fail
                // with error 102.
                string op = Cur.S; if (!(Cur.K == K.Op && (op == "=" || op == "+=" || op == "-=" || op == "*=" || op == "/="))) throw Err();
                p++; string ty; string e = Expr(out ty);
                if (op != "=") { Use(s.Name); e = Arith(s.Name, VarType(s.Name), op.Substring(0, 1), e, ty, out ty); }
                s.Sql = e; s.Vars = vars; return s;
            }
            var o = new Stmt { Kind = "option", Name = Ident().ToUpperInvariant() };
            if (o.Name == "IDENTITY_INSERT") { TableName(); }
            else if (o.Name == "ROWCOUNT" || o.Name == "TEXTSIZE" || o.Name == "LOCK_TIMEOUT" || o.Name == "DEADLOCK_PRIORITY") { string ty; o.Sql = Expr(out ty); o.Vars = vars; return o; }
            while (AcceptOp(",")) Ident();
            if (Cur.K == K.Id) { o.Flag = Cur.U == "ON"; p++; }
            else if (Cur.K == K.Num || Cur.K == K.Str) p++;
            return o;
        }

        string VarType(string name) { string ty; return VarTypes.TryGetValue(name, out ty) ? ty : null; }

        // ---------------------------------------------------------------- EXEC
        Stmt Exec()
        {
            var s = new Stmt { Kind = "exec", Args = new List<ExecArg>() };
            if (Cur.K == K.Var && Peek().K == K.Op && Peek().S == "=") { s.Name2 = Cur.S.ToLowerInvariant(); Use(s.Name2); p += 2; }
            if (IsOp("("))
            {
                p++; string ty; s.Kind = "dynamic"; s.Sql = Expr(out ty); ExpectOp(")"); s.Vars = vars; return s;
            }
            if (Cur.K == K.Var) { s.Name = "@" ; s.Text = Cur.S.ToLowerInvariant(); Use(s.Text); p++; }
            else s.Name = ObjectName();
            bool more = StartsExpr() && !Is("WITH");
            if (more)
                do
                {
                    var a = new ExecArg(); var save = vars; vars = a.Vars;
                    if (Cur.K == K.Var && Peek().K == K.Op && Peek().S == "=") { a.Name = Cur.S.ToLowerInvariant(); p += 2; }
                    if (Is("DEFAULT")) { p++; a.Sql = null; }
                    else if (Cur.K == K.Id && !Cur.Quoted && Cur.U != "NULL" && Peek().K != K.Op) { a.Sql = Lit(Cur.S); p++; } // EXEC p abc
                    else
                    {
                        string ty; a.Sql = Expr(out ty);
                        if (a.Sql.StartsWith("@") && a.Vars.Count == 1 && a.Sql == a.Vars[0]) a.OutVar = a.Vars[0];
                    }
                    if (Accept("OUTPUT") || Accept("OUT")) a.Output = true;
                    vars = save;
                    s.Args.Add(a);
                } while (AcceptOp(","));
            if (Accept("WITH")) { Accept("RECOMPILE"); }
            s.Vars = vars; return s;
        }

        string ObjectName()
        {
            var parts = new List<string>();
            parts.Add(Cur.K == K.Id ? Ident() : throw Err());
            while (AcceptOp(".")) parts.Add(IsOp(".") ? "" : Ident());
            // db.schema.name and db..name name another database; schema.name is the name
            return parts.Count > 2 ? parts[0] + "." + parts[parts.Count - 1] : parts[parts.Count - 1];
        }

        // ---------------------------------------------------------------- DDL
        Stmt Create(bool alter)
        {
            Accept("UNIQUE"); Accept("CLUSTERED"); Accept("NONCLUSTERED");
            if (Is("TABLE") && !alter)
            {
                p++; var s = new Stmt { Kind = "sql" }; string name = TableNameRaw(out bool temp);
                List<string> cols;
                identitySeed = null;
                s.Sql = "CREATE " + (temp ? "TEMP " : "") + "TABLE " + Q(name) + " " + TableBody(name, out cols);
                long seed;
                if (identitySeed != null && long.TryParse(identitySeed, out seed) && seed != 1)
                    s.Sql += "; INSERT INTO " + (temp ? "temp." : "") + "sqlite_sequence (name, seq) VALUES (" + Lit(name) + ", " + (seed - 1) + ")";
                SkipOnClauses(); s.Vars = vars; return s;
            }
            if (Is("TABLE")) { p++; return AlterTable(); }
            if (Is("DATABASE"))
            {
                // ALTER DATABASE becomes a no-op, and CREATE DATABASE keeps only the name,
                // skipping its file, log and collation clauses, all of which SQL Server applies.
                p++; var s = new Stmt { Kind = alter ? "noop" : "createdb", Name = Ident() };
                // ON (...) LOG ON (...) COLLATE x / SET option [WITH ROLLBACK IMMEDIATE]: kept by nothing here
                if (alter) Accept("SET");
                int depth = 0;
                while (Cur.K != K.End && !(depth == 0 && (IsOp(";") || (Cur.U != null && StatementStart.Contains(Cur.U) && !(Is("ROLLBACK") && t[p - 1].U == "WITH")))))
                { if (IsOp("(")) depth++; else if (IsOp(")")) depth--; p++; }
                return s;
            }
            if (Is("INDEX"))
            {
                p++; string ix = Ident(); Expect("ON"); string tb = TableNameRaw(out _);
                var sb = new StringBuilder("CREATE INDEX IF NOT EXISTS " + Q(tb + "." + ix) + " ON " + Q(tb) + " (");
                bool unique = IndexUnique();
                if (unique) sb.Insert(7, "UNIQUE ");
                ExpectOp("("); bool first = true;
                do { if (!first) sb.Append(", "); first = false; sb.Append(Q(Ident())); if (Accept("DESC")) sb.Append(" DESC"); else Accept("ASC"); } while (AcceptOp(","));
                ExpectOp(")"); sb.Append(")");
                if (Accept("INCLUDE")) { ExpectOp("("); while (!AcceptOp(")")) p++; }
                SkipOnClauses();
                return new Stmt { Kind = "sql", Sql = sb.ToString() };
            }
            if (Is("PROC") || Is("PROCEDURE") || Is("VIEW") || Is("FUNCTION") || Is("TRIGGER"))
            {
                string what = Cur.U == "PROC" ? "PROCEDURE" : Cur.U; p++;
                string name = ObjectName();
                var s = new Stmt { Kind = what == "VIEW" ? "view" : what == "PROCEDURE" || what == "FUNCTION" ? "proc" : "unsupported", Name = name, Flag = alter, Text = text };
                if (what == "VIEW")
                {
                    // SQL Server allows CREATE VIEW v (c1, c2) AS ..., but this stub rejects a
                    // view column list with error 40000.
                    if (AcceptOp("(")) throw new SqlError(40000, "View column lists are not supported by this server.");
                    if (Accept("WITH")) { do p++; while (AcceptOp(",")); }
                    Expect("AS");
                    var types = new List<string>(); string into;
                    s.Sql = Query(types, null, out into); s.Vars = vars;
                    s.Types = types.Select(ResolveType).ToList();
                    Accept("WITH"); Accept("CHECK"); Accept("OPTION");
                }
                else if (what != "TRIGGER") { s.Text = "CREATE " + what + " " + Q(name) + " " + text.Substring(Cur.Pos); p = t.Count - 1; }
                else p = t.Count - 1;
                return s;
            }
            throw Err();
        }

        bool IndexUnique()
        {
            for (int i = p - 1; i >= 0 && i >= p - 8; i--) { if (t[i].U == "UNIQUE") return true; if (t[i].U == "CREATE") break; }
            return false;
        }

        // the stored text of a procedure: CREATE PROCEDURE name params AS body (ALTER becomes CREATE)
        string ProcText(string name)
        {
            int start = Cur.Pos;
            return "CREATE PROCEDURE " + Q(name) + " " + text.Substring(start);
        }

        void SkipOnClauses()
        {
            while (true)
            {
                if (Is("ON") || Is("TEXTIMAGE_ON") || Is("FILESTREAM_ON")) { p++; if (IsOp("(")) { while (!AcceptOp(")")) p++; } else p++; if (AcceptOp("(")) { while (!AcceptOp(")")) p++; } continue; }
                if (Is("WITH") && Peek().K == K.Op && Peek().S == "(") { p++; p++; int d = 1; while (d > 0 && Cur.K != K.End) { if (IsOp("(")) d++; else if (IsOp(")")) d--; p++; } continue; }
                if (Is("WITH") && (Peek().U == "FILLFACTOR" || Peek().U == "PAD_INDEX" || Peek().U == "IGNORE_DUP_KEY")) { p++; do { p++; if (AcceptOp("=")) p++; } while (AcceptOp(",")); continue; }
                break;
            }
        }

        string identitySeed; // IDENTITY(seed, ...) of the table just read

        /// <summary>( column definitions and constraints ) of CREATE TABLE / DECLARE @t TABLE in SQLite form.</summary>
        string TableBody(string table, out List<string> colNames)
        {
            ExpectOp("(");
            var cols = new List<string[]>(); // name, type, rest
            var pk = new List<string>(); var uniques = new List<string>(); string identity = null; colNames = new List<string>();
            do
            {
                if (IsOp(")")) break;
                if (Is("CONSTRAINT")) { p++; Ident(); }
                if (Is("PRIMARY") || Is("UNIQUE"))
                {
                    bool isPk = Accept("PRIMARY"); if (isPk) Expect("KEY"); else p++;
                    Accept("CLUSTERED"); Accept("NONCLUSTERED"); ExpectOp("(");
                    var list = new List<string>();
                    do { list.Add(Ident()); Accept("ASC"); Accept("DESC"); } while (AcceptOp(","));
                    ExpectOp(")"); SkipOnClauses();
                    if (isPk) pk.AddRange(list); else uniques.Add(string.Join(", ", list.Select(Q)));
                    continue;
                }
                if (Is("FOREIGN") || Is("CHECK"))
                {
                    int d = 0;
                    // FOREIGN KEY and CHECK table constraints are skipped and never written to
                    // SQLite, so they are not enforced, unlike in SQL Server.
                    while (Cur.K != K.End) { if (IsOp("(")) d++; else if (IsOp(")")) { if (d == 0) break; d--; } else if (d == 0 && IsOp(",")) break; p++; }
                    continue;
                }
                string name = Ident(); colNames.Add(name);
                string type;
                // A computed column becomes a plain column with no type; its expression is parsed
                // and discarded. The column therefore holds whatever is written to it, not the
                // value SQL Server would compute.
                if (Is("AS")) { p++; string ty; var e = Expr(out ty); cols.Add(new[] { name, "", "" }); continue; } // computed column: kept as a plain column
                type = TypeName();
                var extra = new StringBuilder();
                while (true)
                {
                    if (Accept("NULL")) continue;
                    if (Is("NOT") && Peek().U == "NULL") { p += 2; extra.Append(" NOT NULL"); continue; }
                    if (Accept("IDENTITY"))
                    {
                        identity = name; string seed = null;
                        // Only the seed is kept and the increment is skipped, so IDENTITY(1, 5)
                        // still counts up by one through SQLite AUTOINCREMENT. SQL Server would
                        // give 1, 6, 11.
                        if (AcceptOp("(")) { seed = Cur.S; p++; if (AcceptOp(",")) p++; ExpectOp(")"); }
                        identitySeed = seed;
                        continue;
                    }
                    if (Accept("CONSTRAINT")) { Ident(); continue; }
                    if (Accept("DEFAULT")) { string ty; var e = Unary(out ty); extra.Append(" DEFAULT (" + e + ")"); continue; }
                    if (Accept("PRIMARY")) { Expect("KEY"); Accept("CLUSTERED"); Accept("NONCLUSTERED"); pk.Add(name); SkipOnClauses(); continue; }
                    if (Accept("UNIQUE")) { Accept("CLUSTERED"); Accept("NONCLUSTERED"); uniques.Add(Q(name)); continue; }
                    if (Accept("COLLATE")) { Ident(); continue; }
                    if (Accept("ROWGUIDCOL") || Accept("SPARSE")) continue;
                    // Column-level REFERENCES clauses are read past without producing SQL, and so
                    // are CHECK clauses below, so neither is enforced here, unlike in SQL Server.
                    if (Is("FOREIGN") || Is("REFERENCES"))
                    {
                        Accept("FOREIGN"); Accept("KEY"); Expect("REFERENCES"); TableNameRaw(out _);
                        if (AcceptOp("(")) { while (!AcceptOp(")")) p++; }
                        while (Is("ON") || Is("NOT")) { p++; if (Accept("FOR")) { p++; continue; } p++; if (Accept("NO") || Accept("SET")) p++; else Accept("CASCADE"); }
                        continue;
                    }
                    if (Accept("CHECK")) { ExpectOp("("); int d = 1; while (d > 0) { if (IsOp("(")) d++; else if (IsOp(")")) d--; if (Cur.K == K.End) throw Err(); p++; } continue; }
                    break;
                }
                cols.Add(new[] { name, type, extra.ToString() });
            } while (AcceptOp(","));
            ExpectOp(")");
            var sb = new StringBuilder("(");
            bool first = true;
            foreach (var c in cols)
            {
                if (!first) sb.Append(", "); first = false;
                sb.Append(Q(c[0]));
                // Any identity column becomes the SQLite INTEGER PRIMARY KEY, dropping its
                // declared type and its NOT NULL and DEFAULT extras. In SQL Server an identity
                // column need not be the key.
                if (c[0] == identity) { sb.Append(" INTEGER PRIMARY KEY AUTOINCREMENT"); continue; }
                sb.Append(" " + Q(c[1]));
                if (Values.IsTextType(c[1])) sb.Append(" COLLATE NOCASE");
                sb.Append(c[2]);
            }
            // When an identity column exists, a primary key on other columns is written as UNIQUE.
            // It then accepts NULLs, which SQL Server's PRIMARY KEY rejects.
            if (pk.Count > 0 && !(identity != null && pk.Count == 1 && pk[0].Equals(identity, StringComparison.OrdinalIgnoreCase)))
                sb.Append(identity != null ? ", UNIQUE (" : ", PRIMARY KEY (").Append(string.Join(", ", pk.Select(Q))).Append(")");
            foreach (var u in uniques) sb.Append(", UNIQUE (" + u + ")");
            sb.Append(")");
            return sb.ToString();
        }

        Stmt AlterTable()
        {
            string tb = TableNameRaw(out _);
            var s = new Stmt { Kind = "block", Body = new List<Stmt>() };
            if (Accept("WITH")) { if (!Accept("CHECK")) Expect("NOCHECK"); }
            if (Accept("ADD"))
            {
                do
                {
                    if (Accept("CONSTRAINT")) Ident();
                    if (Accept("DEFAULT"))
                    {
                        string ty; var e = Unary(out ty); Expect("FOR");
                        s.Body.Add(new Stmt { Kind = "altercolumn", Name = tb, Name2 = Ident(), Sql = e }); continue;
                    }
                    if (Is("PRIMARY") || Is("UNIQUE"))
                    {
                        bool pk = Accept("PRIMARY"); if (pk) Expect("KEY"); else p++; Accept("CLUSTERED"); Accept("NONCLUSTERED");
                        ExpectOp("("); var cols = new List<string>(); do { cols.Add(Q(Ident())); Accept("ASC"); Accept("DESC"); } while (AcceptOp(",")); ExpectOp(")"); SkipOnClauses();
                        s.Body.Add(pk ? new Stmt { Kind = "altercolumn", Name = tb, Text = string.Join(", ", cols) }
                            : new Stmt { Kind = "sql", Sql = "CREATE UNIQUE INDEX IF NOT EXISTS " + Q(tb + ".uq" + (++tvfCount)) + " ON " + Q(tb) + " (" + string.Join(", ", cols) + ")" });
                        continue;
                    }
                    if (Is("FOREIGN") || Is("CHECK") || Is("WITH") || Is("NOCHECK"))
                    {
                        int d = 0; while (Cur.K != K.End) { if (IsOp("(")) d++; else if (IsOp(")")) d--; else if (d == 0 && (IsOp(",") || (Cur.U != null && StatementStart.Contains(Cur.U)))) break; p++; }
                        continue;
                    }
                    var body = ColumnDef(tb);
                    s.Body.Add(new Stmt { Kind = "sql", Sql = "ALTER TABLE " + Q(tb) + " ADD COLUMN " + body });
                } while (AcceptOp(","));
                return s;
            }
            if (Accept("DROP"))
            {
                // DROP CONSTRAINT is accepted and does nothing, unlike SQL Server, which removes
                // the named constraint, such as a column default.
                if (Accept("CONSTRAINT")) { Ident(); return new Stmt { Kind = "noop" }; }
                do { Accept("COLUMN"); s.Body.Add(new Stmt { Kind = "sql", Sql = "ALTER TABLE " + Q(tb) + " DROP COLUMN " + Q(Ident()) }); } while (AcceptOp(","));
                return s;
            }
            if (Accept("ALTER"))
            {
                Expect("COLUMN"); string col = Ident(); string type = TypeName();
                // NULL or NOT NULL in ALTER COLUMN is read and dropped, and only the new type is
                // passed on. SQL Server also changes the column's nullability.
                if (Accept("NOT")) Expect("NULL"); else Accept("NULL");
                return new Stmt { Kind = "altercolumn", Name = tb, Name2 = col, Text = type };
            }
            SkipToStatement();
            return new Stmt { Kind = "noop" };
        }

        string ColumnDef(string tb)
        {
            // parse "name type options" by building a one-column table body and taking its inside
            var fake = new List<Tok> { new Tok { K = K.Op, S = "(" } };
            int d = 0;
            while (Cur.K != K.End) { if (IsOp("(")) d++; else if (IsOp(")")) d--; else if (d == 0 && (IsOp(",") || IsOp(";") || (Cur.U != null && StatementStart.Contains(Cur.U)))) break; fake.Add(Cur); p++; }
            fake.Add(new Tok { K = K.Op, S = ")" }); fake.Add(new Tok { K = K.End, S = "" });
            var sub = new Parser(fake, db, text);
            List<string> cn; var b = sub.TableBody(tb, out cn);
            return b.Substring(1, b.Length - 2);
        }

        Parser(List<Tok> toks, Engine e, string txt) { t = toks; db = e; text = txt; vars = new List<string>(); scope = new List<KeyValuePair<string, string>>(); }

        Stmt Drop()
        {
            string what = Ident().ToUpperInvariant(); if (what == "PROC") what = "PROCEDURE";
            bool ifExists = false; if (Is("IF") && Peek().U == "EXISTS") { p += 2; ifExists = true; }
            var s = new Stmt { Kind = "block", Body = new List<Stmt>() };
            do
            {
                if (what == "DATABASE") { s.Body.Add(new Stmt { Kind = "dropdb", Name = Ident(), Flag = ifExists }); continue; }
                if (what == "INDEX")
                {
                    string a = Ident(), b2 = null; if (AcceptOp(".")) b2 = Ident(); else if (Accept("ON")) { b2 = a; a = TableNameRaw(out _); }
                    s.Body.Add(new Stmt { Kind = "sql", Sql = "DROP INDEX IF EXISTS " + Q(a + "." + b2) }); continue;
                }
                string name = what == "TABLE" ? TableNameRaw(out _) : ObjectName();
                s.Body.Add(new Stmt { Kind = "drop", Name = name, Name2 = what, Flag = ifExists });
            } while (AcceptOp(","));
            return s;
        }

        // ---------------------------------------------------------------- DML
        string TableNameRaw(out bool temp)
        {
            temp = false;
            if (Cur.K == K.Var) { string v = Cur.S.ToLowerInvariant(); p++; return v; }
            string n = ObjectName();
            int dot = n.IndexOf('.');
            if (dot > 0 && (Db2Sys(n.Substring(dot + 1)) != n.Substring(dot + 1) || n.Substring(0, dot).Equals(db.Database, StringComparison.OrdinalIgnoreCase) || n.StartsWith("tempdb.", StringComparison.OrdinalIgnoreCase))) n = n.Substring(dot + 1);
            else if (dot > 0) db.Attach(n.Substring(0, dot));
            temp = n.StartsWith("#");
            return n;
        }

        string TableName()
        {
            string n = TableNameRaw(out _);
            int dot = n.IndexOf('.');
            return dot > 0 ? Q(n.Substring(0, dot)) + "." + Q(n.Substring(dot + 1)) : Q(Db2Sys(n));
        }

        // system tables the programs read
        static string Db2Sys(string n)
        {
            switch (n.ToLowerInvariant())
            {
                case "objects": return "sysobjects";
                case "databases": return "sysdatabases";
                case "tables": return "systables";
                case "views": return "sysviews";
                case "procedures": return "sysprocedures";
                default: return n;
            }
        }

        Stmt QueryStmt()
        {
            var s = new Stmt { Kind = "query" };
            var assign = new List<string>(); var types = new List<string>();
            string into;
            s.Sql = Query(types, assign, out into);
            if (into != null)
            {
                s.Kind = "sql"; bool temp = into.StartsWith("#");
                s.Sql = "CREATE " + (temp ? "TEMP " : "") + "TABLE " + Q(into) + " AS " + s.Sql;
            }
            if (assign.Any(a => a != null)) { s.Assign = assign; s.Kind = "assign"; }
            s.Types = types.Select(x => x == "*" ? x : ResolveType(x)).ToList(); s.Vars = vars;
            return s;
        }

        Stmt Insert()
        {
            Accept("INTO");
            string tb = TableNameRaw(out _); string tsql = TableName2(tb);
            var cols = db.Columns(tb);
            var list = new List<string>();
            if (IsOp("(") && Peek().K == K.Id && Peek().U != "SELECT")
            {
                p++; do { var parts = new List<string> { Ident() }; while (AcceptOp(".")) parts.Add(Ident()); list.Add(parts.Last()); } while (AcceptOp(","));
                ExpectOp(")");
            }
            else if (cols != null) list.AddRange(cols.Where(c => !c.Identity).Select(c => c.Name));
            var s = new Stmt { Kind = "sql", InsertTable = tb };
            string head = "INSERT INTO " + tsql + (list.Count > 0 ? " (" + string.Join(", ", list.Select(Q)) + ")" : "");
            if (Accept("DEFAULT")) { Expect("VALUES"); s.Sql = "INSERT INTO " + tsql + " DEFAULT VALUES"; }
            else if (Accept("VALUES"))
            {
                var sb = new StringBuilder(head + " VALUES ");
                bool firstRow = true;
                do
                {
                    ExpectOp("("); sb.Append(firstRow ? "(" : ", ("); firstRow = false;
                    int i = 0;
                    do
                    {
                        string ty; string e = Is("DEFAULT") && Peek().K == K.Op ? null : Expr(out ty);
                        if (e == null) { p++; e = "NULL"; }
                        if (i > 0) sb.Append(", ");
                        sb.Append(Conv(cols, i < list.Count ? list[i] : null, e)); i++;
                    } while (AcceptOp(","));
                    ExpectOp(")"); sb.Append(")");
                } while (AcceptOp(","));
                s.Sql = sb.ToString();
            }
            else if (Is("EXEC") || Is("EXECUTE"))
            {
                p++; s.Kind = "insertexec"; s.Sql = head; s.Source = Exec(); return s;
            }
            else
            {
                string into; s.Sql = head + " " + Query(null, null, out into);
            }
            s.Vars = vars; return s;
        }

        string TableName2(string tb)
        {
            int dot = tb.IndexOf('.');
            return dot > 0 ? Q(tb.Substring(0, dot)) + "." + Q(tb.Substring(dot + 1)) : Q(tb);
        }

        static string Conv(List<ColInfo> cols, string col, string e)
        {
            if (cols == null || col == null) return e;
            var c = cols.FirstOrDefault(x => x.Name.Equals(col, StringComparison.OrdinalIgnoreCase));
            if (c == null || c.Type == null || e == "NULL") return e;
            string b = Values.BaseType(c.Type);
            if (b == "datetime" || b == "smalldatetime" || b == "date" || b == "bit" || b == "uniqueidentifier" || b == "int" || b == "money" || b == "decimal" || b == "numeric" || b == "float")
                return "tsql_conv(" + Lit(c.Type) + ", " + e + ")";
            return e;
        }

        Stmt Update()
        {
            string top = Top();
            string target = TableNameRaw(out _);
            if (Accept("WITH")) { ExpectOp("("); while (!AcceptOp(")")) p++; }
            Expect("SET");
            var sets = new List<KeyValuePair<string, string>>();
            do
            {
                if (Cur.K == K.Var) throw new SqlError(40000, "SET @variable in UPDATE is not supported by this server.");
                var parts = new List<string> { Ident() }; while (AcceptOp(".")) parts.Add(Ident());
                string col = parts.Last();
                string op = Cur.S; p++;
                string ty; string e = Expr(out ty);
                if (op != "=") e = "(" + Q(col) + " " + op.Substring(0, 1) + " " + e + ")";
                sets.Add(new KeyValuePair<string, string>(col, e));
            } while (AcceptOp(","));
            string from = null, where = null; string realTable = target, alias = null;
            if (Accept("FROM"))
            {
                var items = FromItems();
                // the target names one of the sources (by alias or table): it leaves the FROM list
                int ti = items.FindIndex(x => string.Equals(x.Alias, target, StringComparison.OrdinalIgnoreCase) || (x.Alias == null && string.Equals(x.Table, target, StringComparison.OrdinalIgnoreCase)));
                var conds = new List<string>();
                if (ti >= 0)
                {
                    realTable = items[ti].Table; alias = items[ti].Alias;
                    bool allInner = items.All(x => x.Join == null || x.Join == "INNER JOIN" || x.Join == "JOIN" || x.Join == "," || x.Join == "CROSS JOIN");
                    if (allInner || ti == 0)
                    {
                        if (allInner) { foreach (var x in items) { if (x.On != null) conds.Add("(" + x.On + ")"); x.On = null; x.Join = ","; } }
                        else if (items.Count > 1 && items[1].On != null && (items[1].Join == "INNER JOIN" || items[1].Join == "JOIN")) { conds.Add("(" + items[1].On + ")"); items[1].On = null; }
                        items.RemoveAt(ti);
                        if (items.Count > 0) items[0].Join = null;
                    }
                }
                from = items.Count == 0 ? null : FromSql(items);
                if (Accept("WHERE")) { string ty; conds.Add("(" + Expr(out ty) + ")"); }
                where = conds.Count > 0 ? string.Join(" AND ", conds) : null;
            }
            else if (Accept("WHERE")) { string ty; where = Expr(out ty); }
            var cols = db.Columns(realTable);
            // TOP on UPDATE is applied only when there is no FROM clause. With a FROM, it is
            // dropped and every matching row is updated, whereas SQL Server limits the rows either
            // way.
            if (top != null && from == null) where = "rowid IN (SELECT rowid FROM " + TableName2(realTable) + (where != null ? " WHERE " + where : "") + " LIMIT " + top + ")";
            var sb = new StringBuilder("UPDATE " + TableName2(realTable) + (alias != null ? " AS " + Q(alias) : "") + " SET ");
            sb.Append(string.Join(", ", sets.Select(x => Q(x.Key) + " = " + Conv(cols, x.Key, x.Value))));
            if (from != null) sb.Append(" FROM " + from);
            if (where != null) sb.Append(" WHERE " + where);
            return new Stmt { Kind = "sql", Sql = sb.ToString(), Vars = vars };
        }

        // TOP n / TOP (n) of UPDATE and DELETE
        string Top()
        {
            if (!Accept("TOP")) return null;
            string ty, n;
            if (AcceptOp("(")) { n = Expr(out ty); ExpectOp(")"); } else n = Primary(out ty);
            return n;
        }

        Stmt Delete()
        {
            string top = Top();
            Accept("FROM");
            string target = TableNameRaw(out _);
            if (Accept("WITH")) { ExpectOp("("); while (!AcceptOp(")")) p++; }
            string ty;
            if (Accept("FROM"))
            {
                var items = FromItems();
                var ti = items.FirstOrDefault(x => string.Equals(x.Alias, target, StringComparison.OrdinalIgnoreCase) || string.Equals(x.Table, target, StringComparison.OrdinalIgnoreCase));
                string real = ti != null ? ti.Table : target, reference = ti != null && ti.Alias != null ? Q(ti.Alias) : TableName2(real);
                // In this DELETE ... FROM form, a TOP read earlier is not used, so all matching
                // rows are deleted, unlike in SQL Server.
                string sql = "DELETE FROM " + TableName2(real) + " WHERE rowid IN (SELECT " + reference + ".rowid FROM " + FromSql(items);
                if (Accept("WHERE")) sql += " WHERE " + Expr(out ty);
                return new Stmt { Kind = "sql", Sql = sql + ")", Vars = vars };
            }
            string w = Accept("WHERE") ? " WHERE " + Expr(out ty) : "";
            if (top != null) w = " WHERE rowid IN (SELECT rowid FROM " + TableName2(target) + w + " LIMIT " + top + ")";
            return new Stmt { Kind = "sql", Sql = "DELETE FROM " + TableName2(target) + w, Vars = vars };
        }

        // ---------------------------------------------------------------- queries
        class FromItem { public string Join, Sql, Alias, Table, On; }

        List<FromItem> FromItems()
        {
            var items = new List<FromItem>();
            string join = null;
            while (true)
            {
                var it = new FromItem { Join = join };
                string fnName = null;
                if (IsOp("(") && !(Peek().U == "SELECT" || Peek().U == "WITH" || Peek().K == K.Op && Peek().S == "("))
                {
                    p++; it.Sql = "(" + FromSql(FromItems()) + ")"; ExpectOp(")"); // (a JOIN b ON ...) JOIN c
                }
                else if (IsOp("("))
                {
                    p++; string into; it.Sql = "(" + Query(null, null, out into) + ")"; ExpectOp(")");
                }
                else
                {
                    it.Table = TableNameRaw(out bool temp);
                    it.Sql = TableName2(Db2Sys(it.Table));
                    if (IsOp("("))
                    {
                        // a table-valued function: filled into a temp table before the statement runs
                        var fn = new ExecArg { Name = it.Table, OutVar = "__tvf" + (++tvfCount) };
                        var save = vars; vars = fn.Vars; List<string> ts; var args = Args(out ts); vars = save;
                        fn.Sql = string.Join("\u0001", args); tvfs.Add(fn);
                        it.Sql = "temp." + Q(fn.OutVar); fnName = it.Table.Substring(it.Table.LastIndexOf('.') + 1); it.Table = null;
                    }
                }
                Accept("AS");
                if (Cur.K == K.Id && (Cur.Quoted || !Reserved.Contains(Cur.U)) && Cur.U != "WITH") { it.Alias = Cur.S; p++; }
                else if (fnName != null) it.Alias = fnName; // a function without an alias is named by its name (dbo.fn.Column)
                if (Is("WITH") && Peek().K == K.Op && Peek().S == "(") { p += 2; while (!AcceptOp(")")) p++; }
                else if (IsOp("(") && (Peek().U == "NOLOCK" || Peek().U == "READPAST" || Peek().U == "ROWLOCK" || Peek().U == "HOLDLOCK" || Peek().U == "UPDLOCK")) { while (!AcceptOp(")")) p++; }
                if (it.Table != null) scope.Add(new KeyValuePair<string, string>(it.Alias ?? it.Table, it.Table));
                if (join != null && join != "," && join != "CROSS JOIN" && Accept("ON")) { string ty; it.On = Expr(out ty); }
                items.Add(it);
                if (AcceptOp(",")) { join = ","; continue; }
                string j = null;
                if (Is("INNER") || Is("JOIN")) { Accept("INNER"); Expect("JOIN"); j = "INNER JOIN"; }
                else if (Is("LEFT") || Is("RIGHT") || Is("FULL")) { j = Cur.U; p++; Accept("OUTER"); Expect("JOIN"); j += " JOIN"; }
                else if (Is("CROSS")) { p++; Expect("JOIN"); j = "CROSS JOIN"; }
                if (j == null) break;
                join = j;
            }
            return items;
        }

        static string FromSql(List<FromItem> items)
        {
            var sb = new StringBuilder();
            foreach (var x in items)
            {
                if (x.Join != null) sb.Append(x.Join == "," ? ", " : " " + x.Join + " ");
                sb.Append(x.Sql); if (x.Alias != null) sb.Append(" AS " + Q(x.Alias));
                if (x.On != null) sb.Append(" ON " + x.On);
            }
            return sb.ToString();
        }

        string Query() { string into; return Query(null, null, out into); }

        /// <summary>SELECT ... [UNION ...] with WITH, TOP, INTO; fills the column types and @var assignments of the first SELECT.</summary>
        string Query(List<string> types, List<string> assign, out string into)
        {
            into = null;
            var sb = new StringBuilder();
            if (Accept("WITH"))
            {
                sb.Append("WITH ");
                do
                {
                    string name = Ident(); sb.Append(Q(name));
                    if (AcceptOp("(")) { sb.Append(" ("); var cl = new List<string>(); do cl.Add(Q(Ident())); while (AcceptOp(",")); ExpectOp(")"); sb.Append(string.Join(", ", cl) + ")"); }
                    Expect("AS"); ExpectOp("("); sb.Append(" AS (" + Query() + ")"); ExpectOp(")");
                    scope.Add(new KeyValuePair<string, string>(name, name));
                } while (AcceptOp(",") && sb.Append(", ") != null);
                sb.Append(" ");
            }
            string limit = null;
            bool firstSelect = true;
            while (true)
            {
                if (IsOp("("))
                {
                    p++; sb.Append("SELECT * FROM (" + Query() + ")"); ExpectOp(")");
                }
                else
                {
                    Expect("SELECT"); sb.Append("SELECT "); PreScope();
                    if (Accept("DISTINCT")) sb.Append("DISTINCT "); else Accept("ALL");
                    if (Accept("TOP"))
                    {
                        string ty; string n = AcceptOp("(") ? Expr(out ty) + (AcceptOp(")") ? "" : "") : Primary(out ty);
                        // PERCENT and WITH TIES are accepted but not acted on: TOP 10 PERCENT
                        // returns ten rows, and tied rows beyond the limit are left out, unlike in
                        // SQL Server.
                        if (Accept("PERCENT")) { }
                        if (Accept("WITH")) Expect("TIES");
                        if (firstSelect) limit = n;
                    }
                    bool first = true;
                    do
                    {
                        if (!first) sb.Append(", "); first = false;
                        string asg = null, alias = null;
                        if (Cur.K == K.Var && Peek().K == K.Op && Peek().S == "=") { asg = Cur.S.ToLowerInvariant(); p += 2; }
                        else if ((Cur.K == K.Id && (Cur.Quoted || !Reserved.Contains(Cur.U)) || Cur.K == K.Str) && Peek().K == K.Op && Peek().S == "=") { alias = Cur.S; p += 2; }
                        string ty, e, starOf = null;
                        if (IsOp("*")) { p++; e = "*"; ty = "*"; }
                        else if (Cur.K == K.Id && Peek().K == K.Op && Peek().S == "." && Peek(2).K == K.Op && Peek(2).S == "*") { starOf = Cur.S; e = Q(Cur.S) + ".*"; p += 3; ty = "*"; }
                        else e = Expr(out ty);
                        if (alias == null)
                        {
                            if (Accept("AS")) { alias = Cur.S; p++; }
                            else if ((Cur.K == K.Id && (Cur.Quoted || !Reserved.Contains(Cur.U))) || Cur.K == K.Str) { alias = Cur.S; p++; }
                        }
                        sb.Append(e);
                        if (alias != null) sb.Append(" AS " + Q(alias));
                        else if (ty != "*" && !IsColumnRef(e)) sb.Append(" AS \"\"");
                        if (firstSelect) { if (types != null) types.AddRange(StarTypes(ty, starOf) ?? new List<string> { ty }); if (assign != null) assign.Add(asg); }
                    } while (AcceptOp(","));
                    if (Accept("INTO")) { into = TableNameRaw(out _); }
                    if (Accept("FROM")) sb.Append(" FROM " + FromSql(FromItems()));
                    string t2;
                    if (Accept("WHERE")) sb.Append(" WHERE " + Expr(out t2));
                    if (Accept("GROUP")) { Expect("BY"); sb.Append(" GROUP BY "); bool f = true; do { if (!f) sb.Append(", "); f = false; sb.Append(Expr(out t2)); } while (AcceptOp(",")); }
                    if (Accept("HAVING")) sb.Append(" HAVING " + Expr(out t2));
                }
                firstSelect = false;
                if (Is("UNION") || Is("EXCEPT") || Is("INTERSECT"))
                {
                    sb.Append(" " + Cur.U); p++; if (Accept("ALL")) sb.Append(" ALL"); sb.Append(" ");
                    continue;
                }
                break;
            }
            if (Accept("ORDER"))
            {
                Expect("BY"); sb.Append(" ORDER BY "); bool f = true; string t2;
                do { if (!f) sb.Append(", "); f = false; sb.Append(Expr(out t2)); if (Accept("DESC")) sb.Append(" DESC"); else Accept("ASC"); } while (AcceptOp(","));
            }
            if (limit != null) sb.Append(" LIMIT " + limit);
            // SQL Server supports FOR XML and FOR BROWSE, but this stub rejects them with error
            // 40000.
            if (Is("FOR") && (Peek().U == "BROWSE" || Peek().U == "XML")) throw new SqlError(40000, "FOR " + Peek().S + " is not supported by this server.");
            if (Accept("OPTION")) { ExpectOp("("); while (!AcceptOp(")")) p++; }
            return sb.ToString();
        }

        // The types of the columns a star stands for, where every table or view it covers is known (the only
        // source of a view's computed columns' types, which SQLite does not report).
        List<string> StarTypes(string ty, string of)
        {
            if (ty != "*") return null;
            var tables = scope.Where(s => of == null || s.Key.Equals(of, StringComparison.OrdinalIgnoreCase)).Select(s => db.Columns(s.Value)).ToList();
            if (tables.Count == 0 || tables.Any(c => c == null)) return null;
            return tables.SelectMany(c => c.Select(x => x.Type == "" ? null : x.Type)).ToList();
        }

        // the tables of this SELECT's FROM, read ahead so that the select list's column types resolve
        void PreScope()
        {
            int save = p, depth = 0;
            try
            {
                while (Cur.K != K.End)
                {
                    if (IsOp("(")) depth++;
                    else if (IsOp(")")) { if (--depth < 0) return; }
                    else if (depth == 0 && (Is("UNION") || IsOp(";") || (Cur.U != null && StatementStart.Contains(Cur.U) && !Is("SELECT")))) return;
                    else if (depth == 0 && Is("FROM")) break;
                    p++;
                }
                if (!Is("FROM")) return;
                p++;
                while (Cur.K == K.Id)
                {
                    var parts = new List<string> { Cur.S }; p++;
                    while (AcceptOp(".")) { if (Cur.K == K.Id) { parts.Add(Cur.S); p++; } }
                    string table = parts.Last(); Accept("AS");
                    string alias = Cur.K == K.Id && (Cur.Quoted || !Reserved.Contains(Cur.U)) ? t[p++].S : table;
                    if (db.Columns(table) != null) scope.Add(new KeyValuePair<string, string>(alias, table));
                    if (Is("WITH") || IsOp("(")) { while (Cur.K != K.End && !IsOp(")")) p++; p++; }
                    if (Accept("ON")) { int d = 0; while (Cur.K != K.End && !(d == 0 && (Is("INNER") || Is("LEFT") || Is("RIGHT") || Is("JOIN") || Is("FULL") || Is("CROSS") || Is("WHERE") || IsOp(",") || IsOp(")")))) { if (IsOp("(")) d++; else if (IsOp(")")) d--; p++; } }
                    if (!(AcceptOp(",") || Accept("JOIN") || ((Accept("INNER") || Accept("CROSS") || ((Accept("LEFT") || Accept("RIGHT") || Accept("FULL")) && (Accept("OUTER") || true))) && Accept("JOIN")))) break;
                }
            }
            catch (SqlError) { }
            finally { p = save; }
        }

        static bool IsColumnRef(string e)
        {
            if (!e.StartsWith("\"")) return false;
            var toks = Lexer.Lex(e);
            for (int i = 0; i < toks.Count - 1; i++)
                if (i % 2 == 0 ? !(toks[i].K == K.Id && toks[i].Quoted) : !(toks[i].K == K.Op && toks[i].S == ".")) return false;
            return true;
        }

        // ---------------------------------------------------------------- expressions
        // Each returns SQLite SQL and a static T-SQL type (null when only the values can tell).
        public string Expr(out string type) { return Or(out type); }

        string Or(out string type)
        {
            string a = And(out type);
            while (Accept("OR")) { string tb; a = a + " OR " + And(out tb); type = "bit"; }
            return a;
        }

        string And(out string type)
        {
            string a = Not(out type);
            while (Accept("AND")) { string tb; a = a + " AND " + Not(out tb); type = "bit"; }
            return a;
        }

        string Not(out string type)
        {
            if (Accept("NOT")) { string e = Not(out type); type = "bit"; return "NOT " + e; }
            return Compare(out type);
        }

        static readonly HashSet<string> CmpOps = new HashSet<string> { "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>" };

        string Compare(out string type)
        {
            int start = p;
            string a = Add(out type);
            while (true)
            {
                if (Cur.K == K.Op && CmpOps.Contains(Cur.S))
                {
                    string op = Cur.S; p++; if (op == "!<") op = ">="; else if (op == "!>") op = "<="; else if (op == "!=") op = "<>";
                    int rs = p; string tb; string b;
                    // SQL Server supports comparisons with ALL, ANY and SOME over a subquery, but
                    // this stub rejects them with error 40000.
                    if (Is("ALL") || Is("ANY") || Is("SOME")) throw new SqlError(40000, "ALL/ANY/SOME are not supported by this server.");
                    b = Add(out tb);
                    a = DateLit(a, tb, start) + " " + op + " " + DateLit(b, type, rs); type = "bit"; continue;
                }
                if (Is("IS")) { p++; bool not = Accept("NOT"); Expect("NULL"); a = a + (not ? " IS NOT NULL" : " IS NULL"); type = "bit"; continue; }
                bool neg = false;
                if (Is("NOT") && (Peek().U == "IN" || Peek().U == "LIKE" || Peek().U == "BETWEEN")) { p++; neg = true; }
                if (Accept("IN"))
                {
                    ExpectOp("(");
                    string list;
                    if (Is("SELECT") || Is("WITH")) list = Query();
                    else { var l = new List<string>(); string tb; do l.Add(DateLit(Expr(out tb), type, p)); while (AcceptOp(",")); list = string.Join(", ", l); }
                    ExpectOp(")"); a = a + (neg ? " NOT IN (" : " IN (") + list + ")"; type = "bit"; continue;
                }
                if (Accept("LIKE"))
                {
                    string tb; string b = Add(out tb);
                    a = "tsql_like(" + a + ", " + b; if (Accept("ESCAPE")) a += ", " + Add(out tb); a += ")";
                    if (neg) a = "NOT " + a; type = "bit"; continue;
                }
                if (Accept("BETWEEN"))
                {
                    string tb; int s1 = p; string lo = Add(out tb); Expect("AND"); int s2 = p; string hi = Add(out tb);
                    a = a + (neg ? " NOT BETWEEN " : " BETWEEN ") + DateLit(lo, type, s1) + " AND " + DateLit(hi, type, s2); type = "bit"; continue;
                }
                if (neg) throw Err();
                return a;
            }
        }

        // A string literal compared with something is written as a SQLite date text when it reads as a date.
        string DateLit(string sql, string otherType, int at)
        {
            var tk = t[at];
            if (tk.K != K.Str || t[at + 1].K == K.Op && t[at + 1].S == "+") return sql;
            if (otherType != null && !otherType.StartsWith("col:") && Values.BaseType(otherType) != "datetime" && Values.BaseType(otherType) != "smalldatetime") return sql;
            string d = Values.DateLiteral(tk.S);
            return d == null ? sql : Lit(d);
        }

        string Add(out string type)
        {
            string a = Mul(out type);
            while (Cur.K == K.Op && (Cur.S == "+" || Cur.S == "-" || Cur.S == "&" || Cur.S == "|" || Cur.S == "^"))
            {
                string op = Cur.S; p++; string tb; string b = Mul(out tb);
                a = Arith(a, type, op, b, tb, out type);
            }
            return a;
        }

        string Arith(string a, string ta, string op, string b, string tb, out string type)
        {
            ta = Resolve(ta); tb = Resolve(tb);
            string ba = Values.BaseType(Resolve(ta)), bb = Values.BaseType(Resolve(tb));
            if (op == "+")
            {
                bool sa = Values.IsTextType(ba), sb2 = Values.IsTextType(bb), na = Values.IsNumType(ba), nb = Values.IsNumType(bb);
                if (sa && sb2) { type = Values.IsUnicode(ba) || Values.IsUnicode(bb) ? "nvarchar" : "varchar"; return "(" + a + " || " + b + ")"; }
                if (na && nb) { type = Values.Wider(ta, tb); return "(" + a + " + " + b + ")"; }
                type = sa || sb2 ? (na || nb ? (na ? ta : tb) : (sa ? ta : tb)) : ba == "datetime" ? "datetime" : ta ?? tb;
                return "tsql_add(" + a + ", " + b + ")";
            }
            if (op == "-" && (ba == "datetime" || ba == "smalldatetime")) { type = "datetime"; return "tsql_sub(" + a + ", " + b + ")"; }
            type = Values.Wider(ta, tb);
            return "(" + a + " " + op + " " + b + ")";
        }

        string Mul(out string type)
        {
            string a = Unary(out type);
            while (Cur.K == K.Op && (Cur.S == "*" || Cur.S == "/" || Cur.S == "%"))
            {
                string op = Cur.S; p++; string tb; string b = Unary(out tb);
                string w = Values.Wider(Resolve(type), Resolve(tb));
                // Division is done in SQLite floating point unless both types are known to be int,
                // bigint or bit. A decimal quotient therefore carries binary rounding instead of
                // SQL Server's exact decimal result.
                if (op == "/" && !(Values.BaseType(w) == "int" || Values.BaseType(w) == "bigint" || Values.BaseType(w) == "bit")) a = "(CAST(" + a + " AS REAL) / " + b + ")";
                else a = "(" + a + " " + op + " " + b + ")";
                type = w;
            }
            return a;
        }

        string Unary(out string type)
        {
            if (IsOp("-")) { p++; return "(-" + Unary(out type) + ")"; }
            if (IsOp("+")) { p++; return Unary(out type); }
            if (IsOp("~")) { p++; return "(~" + Unary(out type) + ")"; }
            return Primary(out type);
        }

        string Resolve(string type)
        {
            if (type == null || !type.StartsWith("col:")) return type;
            string q = type.Substring(4); int dot = q.LastIndexOf('.');
            string qual = dot < 0 ? null : q.Substring(0, dot), col = q.Substring(dot + 1);
            foreach (var s in scope)
            {
                if (qual != null && !s.Key.Equals(qual, StringComparison.OrdinalIgnoreCase)) continue;
                var c = db.Columns(s.Value)?.FirstOrDefault(x => x.Name.Equals(col, StringComparison.OrdinalIgnoreCase));
                if (c != null) return c.Type;
            }
            return null;
        }

        public string ResolveType(string type) { return type == "*" ? null : Resolve(type); }

        string Primary(out string type)
        {
            var c = Cur;
            type = null;
            switch (c.K)
            {
                case K.Str: p++; type = c.N ? "nvarchar" : "varchar"; return Lit(c.S);
                case K.Num:
                    p++;
                    if (c.S.StartsWith("0x", StringComparison.OrdinalIgnoreCase)) { type = "varbinary"; return c.S.Length == 2 ? "X''" : "X'" + (c.S.Length % 2 == 1 ? "0" : "") + c.S.Substring(2) + "'"; }
                    // A whole-number literal is typed int here however large it is. SQL Server
                    // types one beyond the int range as numeric.
                    type = c.S.Contains('.') || c.S.Contains('e') || c.S.Contains('E') ? (c.S.Contains('e') || c.S.Contains('E') ? "float" : "decimal") : "int";
                    return c.S;
                case K.Var:
                    p++;
                    if (c.S.StartsWith("@@")) return SysVar(c.S.Substring(2).ToUpperInvariant(), out type);
                    string v = c.S.ToLowerInvariant(); Use(v); type = VarType(v);
                    return v;
                case K.Op:
                    if (c.S == "(")
                    {
                        p++;
                        if (Is("SELECT") || Is("WITH")) { var sub = new List<string>(); string into; string q = "(" + Query(sub, null, out into) + ")"; ExpectOp(")"); type = sub.Count == 1 ? Resolve(sub[0]) : null; return q; }
                        string e = Expr(out type);
                        if (AcceptOp(",")) { var l = new List<string> { e }; string tb; do l.Add(Expr(out tb)); while (AcceptOp(",")); e = string.Join(", ", l); }
                        ExpectOp(")"); return "(" + e + ")";
                    }
                    if (c.S == "*") { p++; return "*"; }
                    throw Err();
                case K.Id:
                    break;
                default: throw Err();
            }
            string u = c.U;
            if (u == "NULL") { p++; return "NULL"; }
            if (u == "CASE") return Case(out type);
            if (u == "EXISTS") { p++; ExpectOp("("); string q = Query(); ExpectOp(")"); type = "bit"; return "EXISTS (" + q + ")"; }
            if (u == "CAST" || u == "TRY_CAST") { p++; ExpectOp("("); string e = Expr(out string t0); Expect("AS"); type = TypeName(); ExpectOp(")"); return "tsql_conv(" + Lit(type) + ", " + e + ", NULL, " + Lit(Resolve(t0) ?? "") + ")"; }
            if (u == "CONVERT" || u == "TRY_CONVERT")
            {
                p++; ExpectOp("("); type = TypeName(); ExpectOp(","); string e = Expr(out string t0); string style = "NULL";
                if (AcceptOp(",")) style = Expr(out string t1);
                ExpectOp(")"); return "tsql_conv(" + Lit(type) + ", " + e + ", " + style + ", " + Lit(Resolve(t0) ?? "") + ")";
            }
            if (u == "CURRENT_TIMESTAMP") { p++; type = "datetime"; return "tsql_getdate()"; }
            // These return the fixed name 'dbo', not the current login or user that SQL Server
            // reports.
            if (u == "CURRENT_USER" || u == "SYSTEM_USER" || u == "SESSION_USER" || u == "USER") { p++; type = "nvarchar"; return "'dbo'"; }
            // names: a, a.b, a.b.c, function calls
            var parts = new List<Tok> { c }; p++;
            while (IsOp(".") && (Peek().K == K.Id || (Peek().K == K.Op && Peek().S == "."))) { p++; if (IsOp(".")) { parts.Add(new Tok { K = K.Id, S = "" }); continue; } parts.Add(Cur); p++; }
            if (IsOp("(") && !c.Quoted || (IsOp("(") && parts.Count > 1)) return Function(parts.Last().S.ToUpperInvariant(), out type, parts.Count > 1 ? parts.Last().S : null);
            var names = parts.Select(x => x.S).ToList();
            while (names.Count > 1 && (names[0].Equals("dbo", StringComparison.OrdinalIgnoreCase) || names[0] == "")) names.RemoveAt(0);
            if (names.Count >= 3 && (names[1] == "" || names[1].Equals("dbo", StringComparison.OrdinalIgnoreCase))) names.RemoveAt(1);
            if (names.Count == 1 && !c.Quoted && Reserved.Contains(u)) throw Err(c.S);
            type = "col:" + string.Join(".", names);
            return string.Join(".", names.Select(Q));
        }

        string SysVar(string name, out string type)
        {
            type = "int";
            switch (name)
            {
                case "IDENTITY": Use("@@identity"); type = "numeric(38,0)"; return "@__identity";
                case "ROWCOUNT": Use("@@rowcount"); return "@__rowcount";
                case "ERROR": Use("@@error"); return "@__error";
                case "TRANCOUNT": Use("@@trancount"); return "@__trancount";
                case "FETCH_STATUS": Use("@@fetch_status"); return "@__fetch_status";
                case "SPID": Use("@@spid"); return "@__spid";
                // @@VERSION is a fixed text with the SQLite version appended, not SQL Server's
                // product and build string.
                case "VERSION": type = "nvarchar"; return "'Microsoft SQL Server stand-in (SQLite ' || sqlite_version() || ')'";
                // These return a fixed name, not the machine and instance name SQL Server gives.
                case "SERVERNAME": case "SERVICENAME": type = "nvarchar"; return "'SQLSTUB'";
                // @@DATEFIRST is always 7 here, even after SET DATEFIRST, which changes it in SQL
                // Server.
                case "DATEFIRST": return "7";
                case "LANGUAGE": type = "nvarchar"; return "'us_english'";
                default: throw new SqlError(137, "Must declare the scalar variable \"@@" + name + "\".");
            }
        }

        string Case(out string type)
        {
            p++; var sb = new StringBuilder("CASE"); type = null; string t0;
            if (!Is("WHEN")) sb.Append(" " + Expr(out t0));
            while (Accept("WHEN")) { sb.Append(" WHEN " + Expr(out t0)); Expect("THEN"); string tv; sb.Append(" THEN " + Expr(out tv)); type = type ?? tv; }
            if (Accept("ELSE")) { string tv; sb.Append(" ELSE " + Expr(out tv)); type = type ?? tv; }
            Expect("END"); sb.Append(" END");
            return sb.ToString();
        }

        List<string> Args(out List<string> types)
        {
            ExpectOp("("); var l = new List<string>(); types = new List<string>();
            if (AcceptOp(")")) return l;
            do
            {
                if (Is("DISTINCT")) { p++; string t1; l.Add("DISTINCT " + Expr(out t1)); types.Add(t1); continue; }
                string ty; l.Add(Expr(out ty)); types.Add(ty);
            } while (AcceptOp(","));
            ExpectOp(")");
            return l;
        }

        /// <summary>
        /// This list lacks microsecond, nanosecond, iso_week, tzoffset and their abbreviations,
        /// which SQL Server accepts; here they raise error 155.
        /// </summary>
        static readonly string[] DateParts = "year yy yyyy quarter qq q month mm m dayofyear dy y day dd d week wk ww weekday dw hour hh minute mi n second ss s millisecond ms".Split(' ');

        string Function(string name, out string type, string udf = null)
        {
            type = null;
            if (name == "DATEADD" || name == "DATEDIFF" || name == "DATEPART" || name == "DATENAME")
            {
                ExpectOp("("); string part = Cur.K == K.Str ? Cur.S : Ident(); if (Cur.K == K.Str) p++;
                if (!DateParts.Contains(part.ToLowerInvariant())) throw new SqlError(155, "'" + part + "' is not a recognized " + name.ToLowerInvariant() + " option.");
                var rest = new List<string>(); string t0; while (AcceptOp(",")) { int at = p; string e = Expr(out t0); rest.Add(name == "DATEADD" && rest.Count == 0 ? e : DateLit(e, null, at)); }
                ExpectOp(")");
                type = name == "DATEADD" ? "datetime" : name == "DATENAME" ? "nvarchar" : "int";
                return "tsql_" + name.ToLowerInvariant() + "(" + Lit(part.ToLowerInvariant()) + ", " + string.Join(", ", rest) + ")";
            }
            List<string> ts; var a = Args(out ts);
            string first = a.Count > 0 ? a[0] : null, t1 = ts.Count > 0 ? ts[0] : null;
            Func<string, string> call = f => f + "(" + string.Join(", ", a) + ")";
            switch (name)
            {
                // ISNULL maps to SQLite ifnull, which returns the replacement unchanged. SQL
                // Server converts it to the first argument's type, for example cutting 'abcdef' to
                // 'abc' for a varchar(3) column.
                case "ISNULL": type = t1 ?? (ts.Count > 1 ? ts[1] : null); return call("ifnull");
                case "COALESCE": type = ts.FirstOrDefault(x => x != null); return call("coalesce");
                case "NULLIF": type = t1; return call("nullif");
                case "IIF": type = ts.Count > 1 ? ts[1] : null; return "CASE WHEN " + a[0] + " THEN " + a[1] + " ELSE " + a[2] + " END";
                case "GETDATE": case "SYSDATETIME": type = "datetime"; return "tsql_getdate()";
                case "GETUTCDATE": case "SYSUTCDATETIME": type = "datetime"; return "tsql_getutcdate()";
                case "LEN": type = "int"; return call("tsql_len");
                case "DATALENGTH": type = "int"; return call("tsql_datalength");
                case "CHARINDEX": case "PATINDEX": type = "int"; return call("tsql_" + name.ToLowerInvariant());
                case "REPLACE": case "RIGHT": case "LEFT": case "STUFF": case "SPACE": case "REPLICATE": case "STR": case "REVERSE": case "QUOTENAME":
                    type = name == "SPACE" || name == "STR" ? "varchar" : Values.IsTextType(Values.BaseType(Resolve(t1))) && Values.IsUnicode(Values.BaseType(Resolve(t1))) ? "nvarchar" : "varchar";
                    return call("tsql_" + name.ToLowerInvariant());
                // SUBSTRING maps to SQLite substr, which counts a negative start from the end.
                // SUBSTRING('abc', -1, 3) gives 'c' here but 'a' in SQL Server, which counts
                // positions -1, 0 and 1.
                case "SUBSTRING": type = Resolve(t1) ?? "varchar"; return call("substr");
                case "LTRIM": case "RTRIM": case "UPPER": case "LOWER": case "TRIM": type = Resolve(t1) ?? "varchar"; return call(name.ToLowerInvariant());
                case "ASCII": case "UNICODE": type = "int"; return call("unicode");
                // SQLite char() gives the character for any code point, while SQL Server's CHAR
                // returns NULL outside 0 to 255. NCHAR's result is also typed varchar here rather
                // than nvarchar.
                case "CHAR": case "NCHAR": type = "varchar"; return call("char");
                case "YEAR": case "MONTH": case "DAY": type = "int"; return "tsql_datepart(" + Lit(name.ToLowerInvariant()) + ", " + a[0] + ")";
                case "ABS": case "ROUND": case "CEILING": case "FLOOR": case "SIGN": type = t1;
                    return call(name == "CEILING" ? "tsql_ceiling" : name == "FLOOR" ? "tsql_floor" : name == "ROUND" ? "tsql_round" : name.ToLowerInvariant());
                case "POWER": case "SQRT": case "EXP": case "LOG": case "LOG10": case "PI": case "SQUARE": type = "float"; return call("tsql_" + name.ToLowerInvariant());
                // RAND ignores a seed argument and draws a new value on every call. In SQL Server,
                // RAND(seed) repeats a sequence, and a plain RAND() in a query is computed once
                // for all rows.
                case "RAND": type = "float"; return "(abs(random()) / 9223372036854775807.0)";
                case "NEWID": type = "uniqueidentifier"; return "tsql_newid()";
                case "ISNUMERIC": case "ISDATE": type = "int"; return call("tsql_" + name.ToLowerInvariant());
                // COUNT_BIG is typed int here, while SQL Server returns bigint.
                case "COUNT": case "COUNT_BIG": type = "int"; return a.Count == 0 ? "count(*)" : call("count");
                // SUM over a bit column yields an int here, while SQL Server rejects bit as an
                // operand of SUM.
                case "SUM": type = Values.BaseType(Resolve(t1)) == "bit" ? "int" : t1; return call("sum");
                case "AVG": type = t1; return call("avg");
                case "MIN": case "MAX": type = t1; return call(name.ToLowerInvariant());
                case "SCOPE_IDENTITY": case "IDENT_CURRENT": Use("@@identity"); type = "numeric(38,0)"; return name == "IDENT_CURRENT" ? "(SELECT seq FROM sqlite_sequence WHERE name = tsql_objname(" + a[0] + "))" : "@__identity";
                case "DB_NAME": type = "nvarchar"; return "tsql_db_name()";
                // A second argument naming the object type is ignored, so OBJECT_ID('x', 'U')
                // finds x of any type, unlike in SQL Server.
                case "OBJECT_ID": type = "int"; return "(SELECT id FROM sysobjects WHERE name = tsql_objname(" + a[0] + "))";
                case "OBJECT_NAME": type = "nvarchar"; return "(SELECT name FROM sysobjects WHERE id = " + a[0] + ")";
                case "OBJECTPROPERTY": type = "int"; return "tsql_objectproperty((SELECT xtype FROM sysobjects WHERE id = " + a[0] + "), " + a[1] + ")";
                case "COL_LENGTH": type = "int"; return "tsql_col_length(" + a[0] + ", " + a[1] + ")";
                case "USER_NAME": case "SUSER_SNAME": case "SUSER_NAME": case "HOST_NAME": case "APP_NAME": type = "nvarchar"; return "tsql_" + name.ToLowerInvariant() + "()";
                case "ERROR_MESSAGE": Use("@@error_message"); type = "nvarchar"; return "@__error_message";
                case "ERROR_NUMBER": Use("@@error"); type = "int"; return "@__error";
                // These always give 16. SQL Server returns the caught error's own severity and
                // state, and NULL outside a CATCH block.
                case "ERROR_SEVERITY": case "ERROR_STATE": type = "int"; return "16";
                // These property functions always give 0 here, whereas SQL Server returns the
                // named property's value, often text or NULL.
                case "FULLTEXTSERVICEPROPERTY": case "SERVERPROPERTY": case "DATABASEPROPERTYEX": type = "int"; return "0";
            }
            if (udf != null || db.IsFunction(name)) { type = db.FunctionType(udf ?? name); return "tsql_udf(" + Lit(udf ?? name) + (a.Count > 0 ? ", " : "") + string.Join(", ", a) + ")"; }
            throw new SqlError(195, "'" + name + "' is not a recognized built-in function name.");
        }
    }
}
