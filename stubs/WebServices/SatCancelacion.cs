// Stand-in for the SAT's CancelaCFDService (namespace http://cancelacfd.sat.gob.mx), written for this project: checks the
// request's XML signature against the certificate it carries and the one of each stamped CFDI, then cancels (Timbres.cs).
using System;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.Xml.Linq;

namespace WebServices
{
    public class SatCancelacion : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "CancelaCFD") throw new NotSupportedException(op);
            var cancelacion = peticion.Elements().First(e => e.Name.LocalName == "Cancelacion");
            string rfc = (string)cancelacion.Attribute("RfcEmisor");
            var uuids = cancelacion.Elements().Where(e => e.Name.LocalName == "Folios").Select(f => f.Elements().First().Value).ToList();
            // The request was signed as a document of its own, as XmlSerializer wrote it (with the xsi and xsd prefixes).
            var doc = new XmlDocument { PreserveWhitespace = true };
            var copia = new XElement(cancelacion);
            copia.SetAttributeValue(XNamespace.Xmlns + "xsi", Host.Xsi.NamespaceName);
            copia.SetAttributeValue(XNamespace.Xmlns + "xsd", "http://www.w3.org/2001/XMLSchema");
            doc.LoadXml(copia.ToString(SaveOptions.DisableFormatting));
            var firma = doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
            if (firma.Count == 0) return new XAttribute("CodEstatus", "302 Sello mal formado o inválido");
            var signed = new SignedXml(doc);
            signed.LoadXml((XmlElement)firma[0]);
            var cer = signed.KeyInfo.OfType<KeyInfoX509Data>().SelectMany(d => d.Certificates.Cast<X509Certificate2>()).FirstOrDefault();
            if (cer == null || !signed.CheckSignature(cer, true)) return new XAttribute("CodEstatus", "302 Sello mal formado o inválido");
            using (var c = Timbres.Abre())
            {
                var estatus = uuids.Select(u =>
                {
                    var r = Timbres.Busca(c, u);
                    if (r != null && (string)r["certificado"] != Convert.ToBase64String(cer.RawData)) return "203";
                    return Timbres.Cancela(c, u, rfc);
                }).ToList();
                return new object[] { new XAttribute("CodEstatus", estatus.FirstOrDefault() ?? "301"),
                    new XAttribute("RfcEmisor", rfc ?? ""), new XAttribute("Fecha", DateTime.Now.ToString("s")) };
            }
        }
    }
}
