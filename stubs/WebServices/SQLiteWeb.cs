// Stand-in for the cloud SQL service SQLiteWeb (namespace http://solberix.com/), written for this project: each
// account (RFC) has its own SQLite file data/cuentas/<RFC>.db, made from cuenta.sql the first time. The stand-in has
// no database users, so the user and password are not checked.
using System;
using System.Data;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using Mono.Data.Sqlite;

namespace WebServices
{
    public class SQLiteWeb : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "SelectSQL" && op != "ExecSQL" && op != "ExecSQL_ID") throw new NotSupportedException(op);
            XNamespace ns = peticion.Name.Namespace;
            string rfc = Path.GetFileName((p("RFC") ?? "").Trim().ToUpperInvariant());
            if (rfc == "") return Resultado(ns, null, "No se indicó la cuenta", 0);
            Directory.CreateDirectory(Path.Combine(Host.Datos, "cuentas"));
            bool nueva = !File.Exists(Path.Combine(Host.Datos, "cuentas", rfc + ".db"));
            using (var c = Db.Abre(Path.Combine("cuentas", rfc), nueva ? new[] { File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cuenta.sql")) } : new string[0]))
            {
                try
                {
                    if (op == "SelectSQL") return Resultado(ns, Db.Consulta(c, p("SQL")), null, 0);
                    Db.Ejecuta(c, p("SQL"));
                    return Resultado(ns, null, null, op == "ExecSQL_ID" ? (long)Db.Consulta(c, "SELECT last_insert_rowid()").Rows[0][0] : 0);
                }
                catch (SqliteException ex) { Console.Error.WriteLine(p("SQL") + " => " + ex.Message); return Resultado(ns, null, ex.Message, 0); }
            }
        }

        // SQLiteResult (and SQLConnection's SQLResult): the table as XmlSerializer writes a DataTable (schema and diffgram), IsOk, LastError, LastID.
        public static object[] Resultado(XNamespace ns, DataTable t, string error, long id)
        {
            var sb = new System.Text.StringBuilder();
            using (var w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("Table", ns.NamespaceName);
                if (t != null) ((IXmlSerializable)t).WriteXml(w);
                w.WriteEndElement();
            }
            var tabla = XElement.Parse(sb.ToString());
            return new object[] { t == null ? null : tabla, new XElement(ns + "IsOk", error == null ? "true" : "false"),
                new XElement(ns + "LastError", error ?? ""), new XElement(ns + "LastID", id) };
        }
    }

    // Stand-in for serverService (namespace https://retailsync.example/): every account's SQLiteWeb is this host's.
    public class ServerService : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "servidor") throw new NotSupportedException(op);
            return Host.Prefijo + "SQLiteWeb.asmx";
        }
    }
}
