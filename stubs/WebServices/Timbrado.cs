// Stand-in for the stamping service ZaldaTra (namespace http://timbrado.example/), written for this project:
// Timbre33 checks the seal and adds the TimbreFiscalDigital; the cancel operations follow the SAT's rules (Timbres.cs).
using System;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Security;

namespace WebServices
{
    /// <summary>
    /// Answers the stamping operations against the stamp database, opened once per request.
    /// Timbre33 parses the CFDI and checks its version, the issuer's RFC, that it has no earlier
    /// stamp and that its seal is valid. It then adds a TimbreFiscalDigital to the Complemento,
    /// signed with a key made locally, and records the stamp and the sales it bills. The cancel
    /// request checks the issuer's certificate and key, then hands the UUID to Timbres.Cancela.
    /// AutorizaCancelacion settles a pending request for its receiver. Any other operation throws
    /// NotSupportedException.
    /// </summary>
    public class Timbrado : Servicio
    {
        public const string RfcProvCertif = "ZTS000101AA0";
        public const string NoCertificadoSAT = "00001000000500000001";

        static string Error(string texto) => "<ERROR>" + System.Security.SecurityElement.Escape(texto) + "</ERROR>";

        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            using (var c = Timbres.Abre())
                switch (op)
                {
                    case "Timbre33": return Timbre33(c, p("rfc"), p("xmlString"), p("ventas"));
                    case "ConsultaTimbres":
                        return Db.Consulta(c, "SELECT COUNT(*) FROM timbres WHERE rfc = @0", p("RFC")).Rows[0][0].ToString();
                    case "cancelaFacturaRFacil":
                        return CancelaRFacil(c, p("cfdiXML"), Convert.FromBase64String(p("certificadoEmisor")),
                            Convert.FromBase64String(p("llavePrivadaEmisor")), p("llavePrivadaPassword"));
                    case "ConsultaEstadoCancelacion":
                        {
                            string uuid = p("Id");
                            try { uuid = Timbres.Uuid(Timbres.Lee(p("cfdiXML"))); } catch (XmlException) { }
                            var r = Timbres.Busca(c, uuid);
                            string estado = r == null ? Error("205 UUID no encontrado")
                                : new XElement("EstadoCancelacion", new XAttribute("UUID", r["uuid"]), new XAttribute("Estado", r["estado"]),
                                    new XAttribute("EstatusCancelacion", r["estatusCancelacion"])).ToString();
                            return new object[] { new XAttribute(Host.Xsi + "type", "xsd:string"), estado };
                        }
                    case "ConsAutPendientes":
                        return new XElement("UUIDS", Db.Consulta(c, "SELECT uuid FROM timbres WHERE rfcReceptor = @0 AND estatusCancelacion = 'En proceso'",
                            p("RFC")).Rows.Cast<System.Data.DataRow>().Select(r => new XElement("UUID", r[0]))).ToString();
                    case "AutorizaCancelacion": return Autoriza(c, p("RFC"), p("UUID"), p("Respuesta"));
                }
            throw new NotSupportedException(op);
        }

        // ventas: the GUIDs of the sales the invoice bills, separated by commas, semicolons, bars or spaces.
        string Timbre33(Mono.Data.Sqlite.SqliteConnection c, string rfc, string xml, string ventas)
        {
            XmlDocument doc;
            try { doc = Timbres.Lee(xml); } catch (XmlException ex) { return Error("301 XML mal formado: " + ex.Message); }
            var raiz = doc.DocumentElement;
            if (raiz.NamespaceURI != Timbres.Cfdi || raiz.LocalName != "Comprobante" || raiz.GetAttribute("Version") != "3.3")
                return Error("301 No es un CFDI 3.3");
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cfdi", Timbres.Cfdi);
            var emisor = (XmlElement)raiz.SelectSingleNode("cfdi:Emisor", ns);
            var receptor = (XmlElement)raiz.SelectSingleNode("cfdi:Receptor", ns);
            if (emisor == null || emisor.GetAttribute("Rfc") != rfc) return Error("303 El RFC del emisor no es el del comprobante");
            if (Timbres.Uuid(doc) != "") return Error("307 El CFDI contiene un timbre previo");
            System.Security.Cryptography.X509Certificates.X509Certificate2 cer;
            try { if (!Timbres.SelloValido(doc, out cer)) return Error("302 Sello mal formado o inválido"); }
            catch (Exception ex) when (ex is FormatException || ex is CryptographicException) { return Error("302 Sello mal formado o inválido: " + ex.Message); }

            string uuid = Guid.NewGuid().ToString().ToUpperInvariant(), fecha = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
            string selloCfd = raiz.GetAttribute("Sello");
            var tfd = doc.CreateElement("tfd", "TimbreFiscalDigital", Timbres.Tfd);
            var xsi = doc.CreateAttribute("xsi", "schemaLocation", Host.Xsi.NamespaceName);
            xsi.Value = Timbres.Tfd + " http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd";
            tfd.Attributes.Append(xsi);
            tfd.SetAttribute("Version", "1.1");
            tfd.SetAttribute("UUID", uuid);
            tfd.SetAttribute("FechaTimbrado", fecha);
            tfd.SetAttribute("RfcProvCertif", RfcProvCertif);
            tfd.SetAttribute("SelloCFD", selloCfd);
            tfd.SetAttribute("NoCertificadoSAT", NoCertificadoSAT);
            string cadena = "||1.1|" + uuid + "|" + fecha + "|" + RfcProvCertif + "|" + selloCfd + "|" + NoCertificadoSAT + "||";
            // Unlike a real stamp, SelloSAT here is signed with the key that LlaveSat creates and
            // keeps on disk. NoCertificadoSAT is a fixed number, so this seal matches no
            // certificate issued by the SAT.
            tfd.SetAttribute("SelloSAT", Convert.ToBase64String(LlaveSat().SignData(Encoding.UTF8.GetBytes(cadena), "SHA256")));
            var complemento = raiz.SelectSingleNode("cfdi:Complemento", ns);
            if (complemento == null)
            {
                complemento = doc.CreateElement("cfdi", "Complemento", Timbres.Cfdi);
                var addenda = raiz.SelectSingleNode("cfdi:Addenda", ns);
                if (addenda == null) raiz.AppendChild(complemento); else raiz.InsertBefore(complemento, addenda);
            }
            complemento.AppendChild(tfd);
            Db.Ejecuta(c, "INSERT INTO timbres VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, 'Vigente', '', '')", uuid, rfc,
                receptor == null ? "" : receptor.GetAttribute("Rfc"), raiz.GetAttribute("Total"), raiz.GetAttribute("Serie"),
                raiz.GetAttribute("Folio"), fecha, raiz.GetAttribute("Certificado"), doc.OuterXml);
            foreach (var venta in (ventas ?? "").Split(new[] { ',', ';', '|', ' ' }, StringSplitOptions.RemoveEmptyEntries))
                Db.Ejecuta(c, "INSERT INTO ventas VALUES (@0, @1, @2, @3)", rfc, venta, uuid, fecha);
            return doc.OuterXml;
        }

        // The cancel request carries the issuer's .cer and .key: the .cer must be the one in the CFDI, and the key must
        // open with its password and belong to it.
        string CancelaRFacil(Mono.Data.Sqlite.SqliteConnection c, string xml, byte[] cer, byte[] key, string password)
        {
            XmlDocument doc;
            try { doc = Timbres.Lee(xml); } catch (XmlException ex) { return Error("301 XML mal formado: " + ex.Message); }
            var raiz = doc.DocumentElement;
            if (Convert.ToBase64String(cer) != raiz.GetAttribute("Certificado")) return Error("304 El certificado no es el del comprobante");
            RsaPrivateCrtKeyParameters llave;
            try { llave = (RsaPrivateCrtKeyParameters)PrivateKeyFactory.DecryptKey((password ?? "").ToCharArray(), key); }
            catch (Exception) { return Error("305 La llave privada no abre con la contraseña"); }
            var publica = (RSACryptoServiceProvider)new System.Security.Cryptography.X509Certificates.X509Certificate2(cer).PublicKey.Key;
            if (!publica.ExportParameters(false).Modulus.SequenceEqual(llave.Modulus.ToByteArrayUnsigned()))
                return Error("305 La llave privada no corresponde al certificado");
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cfdi", Timbres.Cfdi);
            string rfc = ((XmlElement)raiz.SelectSingleNode("cfdi:Emisor", ns)).GetAttribute("Rfc"), uuid = Timbres.Uuid(doc);
            string estatus = Timbres.Cancela(c, uuid, rfc);
            var r = Timbres.Busca(c, uuid);
            return new XElement("Acuse", new XAttribute("Fecha", DateTime.Now.ToString("s")), new XAttribute("RfcEmisor", rfc),
                new XElement("Folios", new XElement("UUID", uuid), new XElement("EstatusUUID", estatus),
                    new XElement("EstatusCancelacion", r == null ? "" : r["estatusCancelacion"]))).ToString();
        }

        // The receiver accepts ("Aceptacion") or refuses ("Rechazo") a pending cancel request.
        string Autoriza(Mono.Data.Sqlite.SqliteConnection c, string rfc, string uuid, string respuesta)
        {
            var r = Timbres.Busca(c, uuid);
            if (r == null || (string)r["rfcReceptor"] != rfc || (string)r["estatusCancelacion"] != "En proceso")
                return "1001 No existen peticiones de cancelación en espera de respuesta para el UUID y el RFC receptor";
            bool acepta = respuesta.StartsWith("A", StringComparison.OrdinalIgnoreCase);
            Db.Ejecuta(c, "UPDATE timbres SET estado = @1, estatusCancelacion = @2, fechaCancelacion = @3 WHERE uuid = @0", r["uuid"],
                acepta ? "Cancelado" : "Vigente", acepta ? "Cancelado con aceptación" : "Solicitud rechazada", acepta ? DateTime.Now.ToString("s") : "");
            return "1000 Se recibió la respuesta de la petición de forma exitosa";
        }

        // The stand-in's own stamping key, made once and kept in the data folder.
        static RSACryptoServiceProvider LlaveSat()
        {
            var rsa = new RSACryptoServiceProvider(2048);
            string archivo = System.IO.Path.Combine(Host.Datos, "llave-timbrado.xml");
            if (System.IO.File.Exists(archivo)) rsa.FromXmlString(System.IO.File.ReadAllText(archivo));
            else System.IO.File.WriteAllText(archivo, rsa.ToXmlString(true));
            return rsa;
        }
    }
}
