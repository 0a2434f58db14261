// Stand-in for the DataStax Cassandra C# driver, written for this project: a session runs CQL on SQLite.
// Table ks.t is the SQLite table "ks.t"; the table keyspaces lists the keyspaces. Names are lower-cased
// as Cassandra does with unquoted names. INSERT replaces a row with the same primary key (an upsert).
// Column types text, bigint, decimal and timestamp come back as String, Long, Decimal and DateTimeOffset;
// a timestamp is kept as UTC text, and toTimestamp(now()) gives the current UTC time.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace Cassandra
{
    public interface ISession : IDisposable
    {
        RowSet Execute(string cql);
    }

    class Session : ISession
    {
        const RegexOptions I = RegexOptions.IgnoreCase | RegexOptions.Singleline;
        static RowSet Empty => new RowSet(new CqlColumn[0], new List<Row>());
        readonly SqliteConnection db;
        string keyspace;

        internal Session(string file, string keyspace)
        {
            db = new SqliteConnection("Data Source=" + file + ";Version=3");
            db.Open();
            try
            {
                Command("CREATE TABLE IF NOT EXISTS keyspaces (name TEXT PRIMARY KEY)", null).ExecuteNonQuery();
                if (keyspace != null) Use(keyspace);
            }
            catch
            {
                db.Dispose();
                throw;
            }
        }

        // One statement, or BEGIN BATCH ... APPLY BATCH with statements ended by ';', applied all or none.
        public RowSet Execute(string cql)
        {
            var batch = Regex.Match(cql, @"^\s*BEGIN\s+(?:UNLOGGED\s+)?BATCH\b(.*)\bAPPLY\s+BATCH\s*;?\s*$", I);
            var statements = Split(batch.Success ? batch.Groups[1].Value : cql);
            if (!batch.Success && statements.Count != 1) throw new ArgumentException("Execute takes one CQL statement: " + cql);
            RowSet result = Empty;
            using (var tx = db.BeginTransaction())
            {
                foreach (var statement in statements) result = Run(statement);
                tx.Commit();
            }
            return result;
        }

        // Splits on ';' outside string literals.
        static List<string> Split(string cql)
        {
            var list = new List<string>();
            bool quoted = false;
            int start = 0;
            for (int i = 0; i <= cql.Length; i++)
            {
                if (i < cql.Length && cql[i] == '\'') quoted = !quoted;
                else if (i == cql.Length || (cql[i] == ';' && !quoted))
                {
                    string s = cql.Substring(start, i - start).Trim();
                    if (s.Length > 0) list.Add(s);
                    start = i + 1;
                }
            }
            return list;
        }

        RowSet Run(string cql)
        {
            var m = Regex.Match(cql, @"^CREATE\s+KEYSPACE\s+(IF\s+NOT\s+EXISTS\s+)?(\w+)", I);
            if (m.Success)
            {
                string insert = m.Groups[1].Success ? "INSERT OR IGNORE" : "INSERT";
                return Query(insert + " INTO keyspaces VALUES (@p)", m.Groups[2].Value.ToLowerInvariant());
            }
            m = Regex.Match(cql, @"^USE\s+(\w+)$", I);
            if (m.Success)
            {
                Use(m.Groups[1].Value);
                return Empty;
            }
            if (Regex.IsMatch(cql, @"^CREATE\s+TABLE\b", I)) cql = cql.ToLowerInvariant();

            m = Regex.Match(cql, @"^(INSERT\s+INTO|UPDATE|DELETE\s+FROM|SELECT\s+[^']*?\s+FROM|CREATE\s+TABLE(?:\s+IF\s+NOT\s+EXISTS)?)\s+(?:(\w+)\s*\.\s*)?(\w+)", I);
            if (!m.Success) throw new NotSupportedException("CQL statement not supported: " + cql);
            string ks = m.Groups[2].Success ? m.Groups[2].Value.ToLowerInvariant() : keyspace;
            if (ks == null) throw new InvalidOperationException("No keyspace has been specified. USE a keyspace, or name it with the table: " + cql);
            string head = m.Groups[1].Value.StartsWith("INSERT", StringComparison.OrdinalIgnoreCase) ? "INSERT OR REPLACE INTO" : m.Groups[1].Value;
            string sql = head + " \"" + ks + "." + m.Groups[3].Value.ToLowerInvariant() + "\"" + cql.Substring(m.Length);
            sql = Regex.Replace(sql, @"('(?:[^']|'')*')|\btoTimestamp\s*\(\s*now\s*\(\s*\)\s*\)",
                x => x.Groups[1].Success ? x.Value : "strftime('%Y-%m-%d %H:%M:%f','now')", I);
            return Query(sql, null);
        }

        void Use(string name)
        {
            name = name.ToLowerInvariant();
            if (!Query("SELECT name FROM keyspaces WHERE name = @p", name).GetEnumerator().MoveNext())
                throw new InvalidOperationException("Keyspace '" + name + "' does not exist");
            keyspace = name;
        }

        SqliteCommand Command(string sql, string parameter)
        {
            var command = new SqliteCommand(sql, db);
            if (parameter != null) command.Parameters.AddWithValue("@p", parameter);
            return command;
        }

        RowSet Query(string sql, string parameter)
        {
            using (var command = Command(sql, parameter))
            using (var reader = command.ExecuteReader())
            {
                var columns = new CqlColumn[reader.FieldCount];
                for (int i = 0; i < columns.Length; i++)
                    columns[i] = new CqlColumn(reader.GetName(i), ClrType(reader.GetDataTypeName(i)) ?? reader.GetFieldType(i));
                var rows = new List<Row>();
                while (reader.Read())
                {
                    var values = new object[columns.Length];
                    for (int i = 0; i < values.Length; i++)
                        values[i] = reader.IsDBNull(i) ? null : Value(reader.GetValue(i), columns[i].Type);
                    rows.Add(new Row(columns, values));
                }
                return new RowSet(columns, rows);
            }
        }

        static Type ClrType(string cqlType)
        {
            switch ((cqlType ?? "").ToLowerInvariant())
            {
                case "text": return typeof(string);
                case "bigint": return typeof(long);
                case "decimal": return typeof(decimal);
                case "timestamp": return typeof(DateTimeOffset);
                default: return null;
            }
        }

        static object Value(object value, Type type)
        {
            if (type != typeof(DateTimeOffset)) return Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
            var time = value as DateTime? ?? DateTime.Parse(value.ToString(), CultureInfo.InvariantCulture);
            return new DateTimeOffset(DateTime.SpecifyKind(time, DateTimeKind.Utc));
        }

        public void Dispose() => db.Dispose();
    }
}
