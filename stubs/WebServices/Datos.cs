// Stand-in for the maker's and the SAT's SOAP web services, written for this project: the SQLite files under the data folder.
using System.Collections.Generic;
using System.Data;
using System.IO;
using Mono.Data.Sqlite;

namespace WebServices
{
    public static class Db
    {
        // Opens (and creates) data/<name>.db; each statement takes its values as @0, @1, ...
        public static SqliteConnection Abre(string nombre, params string[] ddl)
        {
            var c = new SqliteConnection("Data Source=" + Path.Combine(Host.Datos, nombre + ".db") + ";Version=3;");
            c.Open();
            foreach (var s in ddl) Ejecuta(c, s);
            return c;
        }

        static SqliteCommand Comando(SqliteConnection c, string sql, object[] v)
        {
            var cmd = new SqliteCommand(sql, c);
            for (int i = 0; i < v.Length; i++) cmd.Parameters.AddWithValue("@" + i, v[i]);
            return cmd;
        }

        public static int Ejecuta(SqliteConnection c, string sql, params object[] v)
        {
            using (var cmd = Comando(c, sql, v)) return cmd.ExecuteNonQuery();
        }

        public static DataTable Consulta(SqliteConnection c, string sql, params object[] v)
        {
            var t = new DataTable("Table");
            using (var cmd = Comando(c, sql, v)) using (var r = cmd.ExecuteReader()) t.Load(r);
            return t;
        }
    }
}
