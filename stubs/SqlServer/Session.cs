// Stand-in for Microsoft SQL Server, written for this project: runs a batch on SQLite, translating the T-SQL the project writes.
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace SqlServer
{
    class Session
    {
        readonly SqliteConnection db;

        public Session(string file)
        {
            db = new SqliteConnection("Data Source=" + file + ";Version=3;Default Timeout=30");
            db.Open();
        }

        public void Close() { db.Close(); }

        // Runs the statements one by one; an error ends the batch. Returns False after an error.
        public bool Run(string batch, Dictionary<string, object> parameters, Tokens w, bool inProc)
        {
            List<string> statements = Split(batch);
            var variables = new Dictionary<string, object>(); // a batch's own, as in T-SQL
            for (int n = 0; n < statements.Count; n++)
            {
                int more = n < statements.Count - 1 ? 1 : 0;
                try
                {
                    Match m;
                    string sql = Translate(statements[n]);
                    // Only the first variable a DECLARE names is registered, and any initial value
                    // is dropped, so it starts as null; SQL Server accepts several variables and a
                    // "= value" in one DECLARE.
                    if ((m = Regex.Match(sql, @"^DECLARE\s+(@\w+)", RegexOptions.IgnoreCase)).Success)
                    {
                        variables[m.Groups[1].Value] = null;
                        continue;
                    }
                    bool assign = (m = Regex.Match(sql, @"^SELECT\s+(@\w+)\s*=", RegexOptions.IgnoreCase)).Success;
                    if (assign) sql = "SELECT " + sql.Substring(m.Length);
                    using (SqliteCommand cmd = db.CreateCommand())
                    {
                        cmd.CommandText = sql;
                        foreach (var p in variables) cmd.Parameters.Add(new SqliteParameter(p.Key, p.Value ?? DBNull.Value));
                        foreach (var p in parameters) cmd.Parameters.Add(new SqliteParameter(p.Key, p.Value ?? DBNull.Value));
                        using (SqliteDataReader r = cmd.ExecuteReader())
                        {
                            if (assign)
                            {
                                while (r.Read()) variables[m.Groups[1].Value] = r.GetValue(0);
                                continue;
                            }
                            if (r.FieldCount == 0)
                            {
                                bool counts = Regex.IsMatch(sql, @"^(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase);
                                w.Done(more, inProc ? 0xFF : 0, counts ? r.RecordsAffected : -1);
                                continue;
                            }
                            var names = new string[r.FieldCount];
                            var types = new Type[r.FieldCount];
                            var rows = new List<object[]>();
                            while (r.Read())
                            {
                                var row = new object[r.FieldCount];
                                for (int i = 0; i < row.Length; i++)
                                {
                                    if (rows.Count == 0) types[i] = r.GetFieldType(i);
                                    row[i] = r.GetValue(i);
                                }
                                rows.Add(row);
                            }
                            for (int i = 0; i < names.Length; i++)
                            {
                                names[i] = r.GetName(i);
                                if (rows.Count == 0) types[i] = r.GetDataTypeName(i) == "" ? typeof(string) : r.GetFieldType(i);
                            }
                            w.Columns(names, types);
                            foreach (object[] row in rows) w.Row(row, types);
                            w.Done(more, inProc ? 0xFF : 0, rows.Count);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // SQL Server lets the batch go on after many statement-level errors; here
                    // every exception, from SQLite or from the translation, stops it.
                    w.Error(ex.Message);
                    if (!inProc) w.Done(2, 0, -1);
                    return false;
                }
            }
            if (statements.Count == 0 && !inProc) w.Done(0, 0, -1);
            return true;
        }

        // Splits at semicolons outside quotes and brackets.
        static List<string> Split(string batch)
        {
            // Statements must be separated by semicolons here, while SQL Server needs none between
            // most statements; two unseparated statements reach SQLite as one command text.
            var list = new List<string>();
            int start = 0;
            char quote = '\0';
            for (int i = 0; i <= batch.Length; i++)
            {
                char c = i < batch.Length ? batch[i] : ';';
                if (quote != '\0') { if (c == quote) quote = '\0'; }
                else if (c == '\'' || c == '"') quote = c;
                else if (c == '[') quote = ']';
                else if (c == ';')
                {
                    string s = batch.Substring(start, Math.Min(i, batch.Length) - start).Trim();
                    if (s.Length > 0) list.Add(s);
                    start = i + 1;
                }
            }
            return list;
        }

        // The T-SQL the project writes that SQLite reads otherwise; string literals are left alone.
        string Translate(string sql)
        {
            string[] parts = Regex.Split(sql, @"('(?:[^']|'')*')");
            bool catalog = false;
            for (int i = 0; i < parts.Length; i += 2)
            {
                string s = parts[i];
                // last_insert_rowid() is the rowid of the connection's last insert into any table,
                // or 0 before any insert, while SCOPE_IDENTITY() counts identity inserts in the
                // current scope only and gives NULL when there is none.
                s = Regex.Replace(s, @"\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", RegexOptions.IgnoreCase);
                s = Regex.Replace(s, @"\[?dbo\]?\.", "", RegexOptions.IgnoreCase);
                // CURRENT_TIMESTAMP is UTC text to the second, while GETDATE() returns the local
                // date and time with milliseconds.
                s = Regex.Replace(s, @"\bGETDATE\s*\(\s*\)", "CURRENT_TIMESTAMP", RegexOptions.IgnoreCase);
                // The substitute has only a TABLE_NAME column and lists no views, while SQL
                // Server's view also has catalog, schema and table type.
                s = Regex.Replace(s, @"\bInformation_Schema\.Tables\b", "(SELECT name AS TABLE_NAME FROM main.sqlite_master WHERE type = 'table')", RegexOptions.IgnoreCase);
                // A clustered key on the identity column: the column is SQLite's rowid key already; the storage options go.
                if (Regex.IsMatch(s, @"\bIDENTITY\s*\(", RegexOptions.IgnoreCase))
                    s = Regex.Replace(s, @",\s*CONSTRAINT\s+\S+\s+PRIMARY\s+KEY\s+CLUSTERED\s*\(\s*\[?\w+\]?\s*(\(\s*Asc\s*\))?\s*\)\s*WITH\s*\([^)]*\)\s*ON\s+\[PRIMARY\]", "", RegexOptions.IgnoreCase);
                s = Regex.Replace(s, @"\s+ON\s+\[PRIMARY\]", "", RegexOptions.IgnoreCase);
                // The seed and increment are dropped: SQLite's AUTOINCREMENT starts one above the
                // largest rowid ever used, so 1 in a new table, and steps by 1.
                s = Regex.Replace(s, @"\[?\b(BIG)?INT\b\]?\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase);
                s = Regex.Replace(s, @"\(\s*MAX\s*\)", "(-1)", RegexOptions.IgnoreCase);
                if (Regex.IsMatch(s, @"\bsys\.", RegexOptions.IgnoreCase))
                {
                    s = Regex.Replace(s, @"\bsys\.(tables|columns|systypes)\b", "sys_$1", RegexOptions.IgnoreCase);
                    catalog = true;
                }
                parts[i] = s;
            }
            if (catalog) Catalog();
            return string.Concat(parts);
        }

        // SQL Server's type ids and sizes for the types a CREATE TABLE names.
        static readonly Dictionary<string, int[]> SystemTypes = new Dictionary<string, int[]>
        {
            {"int", new[] {56, 4}}, {"bigint", new[] {127, 8}}, {"smallint", new[] {52, 2}}, {"tinyint", new[] {48, 1}},
            {"bit", new[] {104, 1}}, {"float", new[] {62, 8}}, {"real", new[] {59, 4}}, {"money", new[] {60, 8}},
            {"decimal", new[] {106, 17}}, {"numeric", new[] {108, 17}}, {"datetime", new[] {61, 8}}, {"date", new[] {40, 3}},
            {"nvarchar", new[] {231, 2}}, {"nchar", new[] {239, 2}}, {"varchar", new[] {167, 1}}, {"char", new[] {175, 1}},
            {"text", new[] {35, 16}}, {"ntext", new[] {99, 16}}, {"varbinary", new[] {165, 1}}, {"uniqueidentifier", new[] {36, 16}},
        };

        // Fills temporary sys_tables, sys_columns and sys_systypes from SQLite's own schema.
        void Catalog()
        {
            Exec("DROP TABLE IF EXISTS temp.sys_tables; DROP TABLE IF EXISTS temp.sys_columns; DROP TABLE IF EXISTS temp.sys_systypes;" +
                 "CREATE TEMP TABLE sys_tables (object_id INT, name NVARCHAR(128));" +
                 "CREATE TEMP TABLE sys_columns (object_id INT, name NVARCHAR(128), column_id INT, system_type_id TINYINT, user_type_id INT," +
                 " max_length SMALLINT, precision TINYINT, scale TINYINT, is_nullable BIT, is_identity BIT);" +
                 "CREATE TEMP TABLE sys_systypes (name NVARCHAR(128), xtype TINYINT, xusertype SMALLINT, length SMALLINT);");
            foreach (var t in SystemTypes) Exec("INSERT INTO sys_systypes VALUES (@n, @x, @x, @l)", "@n", t.Key, "@x", t.Value[0], "@l", t.Value[1]);
            var tables = new List<object[]>();
            using (var cmd = new SqliteCommand("SELECT rowid, name FROM main.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%'", db))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) tables.Add(new[] { r.GetValue(0), r.GetValue(1) });
            foreach (object[] t in tables)
            {
                Exec("INSERT INTO sys_tables VALUES (@id, @n)", "@id", t[0], "@n", t[1]);
                using (var cmd = new SqliteCommand("PRAGMA main.table_info([" + t[1] + "])", db))
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                    {
                        Match m = Regex.Match(r.GetString(2).ToLower(), @"^(\w+)\s*(?:\(\s*(-?\d+)\s*(?:,\s*(\d+))?\))?");
                        string type = m.Groups[1].Value == "integer" ? "int" : m.Groups[1].Value;
                        int[] st = SystemTypes.ContainsKey(type) ? SystemTypes[type] : SystemTypes["nvarchar"];
                        int length = st[1];
                        if (m.Groups[2].Success && (st[0] == 231 || st[0] == 239 || st[0] == 167 || st[0] == 175 || st[0] == 165))
                            length = int.Parse(m.Groups[2].Value) < 0 ? -1 : int.Parse(m.Groups[2].Value) * st[1];
                        bool identity = r.GetInt32(5) == 1 && m.Groups[1].Value == "integer";
                        Exec("INSERT INTO sys_columns VALUES (@o, @n, @c, @s, @s, @l, @p, @sc, @nu, @i)", "@o", t[0], "@n", r.GetString(1),
                            "@c", r.GetInt32(0) + 1, "@s", st[0], "@l", length, "@p", st[1] == 17 && m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : 0,
                            "@sc", m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0, "@nu", r.GetInt32(3) == 0 && !identity, "@i", identity);
                    }
            }
        }

        void Exec(string sql, params object[] nameValues)
        {
            using (var cmd = new SqliteCommand(sql, db))
            {
                for (int i = 0; i < nameValues.Length; i += 2) cmd.Parameters.Add(new SqliteParameter((string)nameValues[i], nameValues[i + 1]));
                cmd.ExecuteNonQuery();
            }
        }
    }
}
