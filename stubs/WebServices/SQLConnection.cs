// Stand-in for the web SQL service SQLConnection (namespace https://pos-service.example/), written for this project:
// runs the SQL on the SQL Server the request's connection string names (here, the SQL Server stand-in) and answers
// the SQLResult the proxy reads (table, IsOk, LastError, LastID). ExecRemoteProcess runs a script kept in that database's
// formatosdelta on this machine, through 006's own script runner (GalviRenToolsV20.RunFromDatabase, same arguments).
using System;
using System.Data;
using System.Data.SqlClient;
using System.Xml.Linq;

namespace WebServices
{
    public class SQLConnection : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op == "ExecRemoteProcess")
                return new SolbeTra.GalviRenToolsV20().RunFromDatabase(p("scriptName"), p("ConnectionString"), p("parameters"), p("Uid"), p("Estacion"), p("AppPath"));
            if (op != "SelectSQL" && op != "ExecSQL" && op != "ExecSQL_ID") throw new NotSupportedException(op);
            XNamespace ns = peticion.Name.Namespace;
            try
            {
                using (var c = new SqlConnection(p("ConnectionString")))
                {
                    c.Open();
                    if (op == "SelectSQL")
                    {
                        var t = new DataTable("Table");
                        new SqlDataAdapter(p("SQL"), c).Fill(t);
                        return SQLiteWeb.Resultado(ns, t, null, 0);
                    }
                    var cmd = new SqlCommand(op == "ExecSQL" ? p("SQL") : p("SQL") + "; SELECT CAST(SCOPE_IDENTITY() AS bigint)", c);
                    if (op == "ExecSQL") { cmd.ExecuteNonQuery(); return SQLiteWeb.Resultado(ns, null, null, 0); }
                    var id = cmd.ExecuteScalar();
                    return SQLiteWeb.Resultado(ns, null, null, id == null || id is DBNull ? 0 : Convert.ToInt64(id));
                }
            }
            catch (Exception ex) when (ex is SqlException || ex is InvalidOperationException || ex is ArgumentException)
            {
                return SQLiteWeb.Resultado(ns, null, ex.Message, 0);
            }
        }
    }
}
