// Stands in for SQL Server: the instance's databases on SQLite, its sys views, and a thin T-SQL dialect layer.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

// The seed is split by "-- database: A[, B...]" lines. Block "sys" (sys.-qualified statements) is the instance
// catalogue, run into a private "sys" schema attached to every connection; other blocks run once into their
// database, an in-memory SQLite database shared by all connections and kept open here.
sealed class Instance
{
    readonly Dictionary<string, StringBuilder> blocks = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<string, string> names = new(StringComparer.OrdinalIgnoreCase);
    readonly List<SqliteConnection> keep = new();
    readonly SqliteConnection catalog;
    public string SysSql => blocks.TryGetValue("sys", out var b) ? b.ToString() : "";
    public readonly Dictionary<string, string> Props = new(StringComparer.OrdinalIgnoreCase);

    public Instance(string seedPath)
    {
        string[] current = null;
        foreach (var line in File.ReadAllLines(seedPath))
        {
            var m = Regex.Match(line, @"^--\s*database:\s*(.+)$", RegexOptions.IgnoreCase);
            if (m.Success) current = m.Groups[1].Value.Split(',').Select(s => s.Trim()).ToArray();
            else if (current != null)
                foreach (var d in current) (blocks.TryGetValue(d, out var b) ? b : blocks[d] = new StringBuilder()).AppendLine(line);
        }
        catalog = Open(null);
        foreach (var n in Query(catalog, "SELECT name FROM sys.databases").Select(r => (string)r[0]).Concat(blocks.Keys))
            if (!n.Equals("sys", StringComparison.OrdinalIgnoreCase) && names.TryAdd(n, n))
            {
                var c = new SqliteConnection(Source(n));
                c.Open();
                if (blocks.TryGetValue(n, out var b)) Exec(c, b.ToString());
                keep.Add(c);
            }
        foreach (var r in Query(catalog, "SELECT name, value FROM sys.server_properties")) Props[(string)r[0]] = Convert.ToString(r[1], CultureInfo.InvariantCulture);
        Props["ServerName"] = Props["ComputerNamePhysicalNetBIOS"] = Environment.MachineName;
    }

    static string Source(string db) => $"Data Source={db};Mode=Memory;Cache=Shared";

    // Default database of a login whose password matches, or null.
    public string Login(string user, string password)
    {
        lock (catalog)
            return Query(catalog, "SELECT default_database_name FROM sys.sql_logins WHERE name = $p0 AND password = $p1", user, password)
                .Select(r => r[0] as string).FirstOrDefault();
    }

    public string Canonical(string db) => db != null && names.TryGetValue(db, out var n) ? n : null;

    // A connection whose main database is db (null: a private empty one), with the sys schema attached.
    public SqliteConnection Open(string db)
    {
        var c = new SqliteConnection(db == null ? "Data Source=:memory:" : Source(db));
        c.Open();
        Exec(c, "ATTACH DATABASE ':memory:' AS sys");
        Exec(c, SysSql);
        Exec(c, "CREATE TABLE sys.database_files AS SELECT file_id, type_desc, name, physical_name, size FROM sys.master_files " +
            "WHERE database_id = (SELECT database_id FROM sys.databases WHERE name = $p0); CREATE TABLE sys.tables (name TEXT COLLATE NOCASE, type TEXT, type_desc TEXT)", db ?? "");
        c.CreateFunction<object, object>("SERVERPROPERTY", n => n is string s && Props.TryGetValue(s, out var v) ? v : null);
        c.CreateFunction<object, object, object>("CHARINDEX", (f, s) => f is DBNull || s is DBNull ? null :
            (long)Str(s).IndexOf(Str(f), StringComparison.OrdinalIgnoreCase) + 1);
        c.CreateFunction<object, object, object, object>("SUBSTRING", (s, start, len) =>
        {
            if (s is DBNull || start is DBNull || len is DBNull) return null;
            long from = Math.Max((long)start, 1), to = Math.Min((long)start + (long)len, Str(s).Length + 1L);
            if ((long)len < 0) throw new ArgumentException("Invalid length parameter passed to the substring function.");
            return to <= from ? "" : Str(s).Substring((int)from - 1, (int)(to - from));
        });
        c.CreateFunction<string, object, object>("CONVERT", (type, v) => v is DBNull ? null :
            Regex.IsMatch(type, "int$|^bit$", RegexOptions.IgnoreCase) ? Convert.ToInt64(v is string t ? t.Trim() : v, CultureInfo.InvariantCulture) :
            Regex.IsMatch(type, "char|text", RegexOptions.IgnoreCase) ? Str(v) : v);
        return c;
    }

    static string Str(object v) => Convert.ToString(v, CultureInfo.InvariantCulture);

    // T-SQL text to SQLite text, outside string literals: NBSP as space, @@X as SERVERPROPERTY('@@X'),
    // CONVERT(type[(n)], e) as CONVERT('type', e). SQLite itself takes 'alias' after AS and [names].
    public static string Rewrite(string sql)
    {
        var parts = Regex.Split(sql, "('(?:[^']|'')*')");
        for (int i = 0; i < parts.Length; i += 2)
        {
            var p = parts[i].Replace('\u00A0', ' ');
            p = Regex.Replace(p, @"@@(\w+)", "SERVERPROPERTY('@@$1')");
            parts[i] = Regex.Replace(p, @"\bCONVERT\s*\(\s*(\w+)\s*(\(\s*(\d+|max)\s*\))?\s*,", "CONVERT('$1',", RegexOptions.IgnoreCase);
        }
        return string.Concat(parts);
    }

    // sys.tables lists the connection's own tables as they are now.
    public static void RefreshTables(SqliteConnection c) =>
        Exec(c, "DELETE FROM sys.tables; INSERT INTO sys.tables SELECT name, 'U', 'USER_TABLE' FROM main.sqlite_master WHERE type = 'table'");

    public static void Exec(SqliteConnection c, string sql, params object[] args)
    {
        using var cmd = Command(c, sql, args);
        cmd.ExecuteNonQuery();
    }

    static List<object[]> Query(SqliteConnection c, string sql, params object[] args)
    {
        using var cmd = Command(c, sql, args);
        using var r = cmd.ExecuteReader();
        var rows = new List<object[]>();
        while (r.Read()) { var v = new object[r.FieldCount]; r.GetValues(v); rows.Add(v); }
        return rows;
    }

    static SqliteCommand Command(SqliteConnection c, string sql, object[] args)
    {
        var cmd = c.CreateCommand();
        cmd.CommandText = sql;
        for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("$p" + i, args[i]);
        return cmd;
    }
}
