// Stand-in for the maker's and the SAT's SOAP web services, written for this project: the stamps issued and
// cancelled (data/timbres.db), shared by the stamping service, the SAT services and the cydaro cancel service.
using System;
using System.Data;
using System.Globalization;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
using Mono.Data.Sqlite;

namespace WebServices
{
    public static class Timbres
    {
        public const string Cfdi = "http://www.sat.gob.mx/cfd/3";
        public const string Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";

        public static SqliteConnection Abre() => Db.Abre("timbres",
            "CREATE TABLE IF NOT EXISTS timbres (uuid TEXT PRIMARY KEY, rfc TEXT, rfcReceptor TEXT, total TEXT, serie TEXT, folio TEXT, " +
            "fecha TEXT, certificado TEXT, xml TEXT, estado TEXT, estatusCancelacion TEXT, fechaCancelacion TEXT)",
            "CREATE TABLE IF NOT EXISTS ventas (rfc TEXT, guid TEXT, uuid TEXT, fecha TEXT)");

        public static XmlDocument Lee(string xml)
        {
            var doc = new XmlDocument { PreserveWhitespace = true };
            doc.LoadXml(xml);
            return doc;
        }

        // The UUID of the stamp in a CFDI, or "" when it has none.
        public static string Uuid(XmlDocument doc)
        {
            var tfd = doc.GetElementsByTagName("TimbreFiscalDigital", Tfd);
            return tfd.Count == 0 ? "" : ((XmlElement)tfd[0]).GetAttribute("UUID");
        }

        public static DataRow Busca(SqliteConnection c, string uuid)
        {
            var t = Db.Consulta(c, "SELECT * FROM timbres WHERE uuid = @0", (uuid ?? "").ToUpperInvariant());
            return t.Rows.Count == 0 ? null : t.Rows[0];
        }

        // The SAT's rules for a cancel request: an unknown UUID (205), one already cancelled (202), one of another
        // issuer (203); an invoice to the general public or of at most 5,000 is cancelled at once (201), any other waits
        // for its receiver's answer (AutorizaCancelacion).
        public static string Cancela(SqliteConnection c, string uuid, string rfcEmisor)
        {
            var r = Busca(c, uuid);
            if (r == null) return "205";
            if ((string)r["rfc"] != rfcEmisor) return "203";
            if ((string)r["estado"] == "Cancelado" || (string)r["estatusCancelacion"] == "En proceso") return "202";
            bool directa = (string)r["rfcReceptor"] == "XAXX010101000" || decimal.Parse((string)r["total"], CultureInfo.InvariantCulture) <= 5000m;
            if (directa)
                Db.Ejecuta(c, "UPDATE timbres SET estado = 'Cancelado', estatusCancelacion = 'Cancelado sin aceptación', fechaCancelacion = @1 WHERE uuid = @0",
                    r["uuid"], DateTime.Now.ToString("s"));
            else
                Db.Ejecuta(c, "UPDATE timbres SET estatusCancelacion = 'En proceso' WHERE uuid = @0", r["uuid"]);
            return "201";
        }

        // The seal of a CFDI 3.3 checked against the certificate it carries (SHA-256 over the original chain).
        public static bool SelloValido(XmlDocument doc, out X509Certificate2 cer)
        {
            var raiz = doc.DocumentElement;
            cer = new X509Certificate2(Convert.FromBase64String(raiz.GetAttribute("Certificado")));
            var rsa = (RSACryptoServiceProvider)cer.PublicKey.Key;
            return rsa.VerifyData(Encoding.UTF8.GetBytes(Cadena(doc)), "SHA256", Convert.FromBase64String(raiz.GetAttribute("Sello")));
        }

        static System.Xml.Xsl.XslCompiledTransform xslt;

        // The original chain through the project's own stylesheet (Anexo 20 rules).
        public static string Cadena(XmlDocument doc)
        {
            if (xslt == null)
            {
                xslt = new System.Xml.Xsl.XslCompiledTransform();
                xslt.Load(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cadenaoriginal_3_3.xslt"));
            }
            var sw = new System.IO.StringWriter();
            xslt.Transform(doc, null, sw);
            return sw.ToString();
        }
    }
}
