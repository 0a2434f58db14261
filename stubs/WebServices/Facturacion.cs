// Stand-in for the online-invoicing service storage (namespace https://solberix.com/), written for this project: a
// request for an invoice of a sale is recorded (data/facturacion.db) under the next folio of its series, for a user of
// the pos stand-in; articulo searches the concepts of the stamped invoices (Timbres.cs).
using System;
using System.Linq;
using System.Xml;
using System.Xml.Linq;

namespace WebServices
{
    public class Facturacion : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op == "articulo")
            {
                string busca = (p("busca") ?? "").ToUpperInvariant();
                using (var t = Timbres.Abre())
                    return new XElement("articulos", Db.Consulta(t, "SELECT xml FROM timbres").Rows.Cast<System.Data.DataRow>()
                        .SelectMany(r => XDocument.Parse((string)r[0]).Descendants(XName.Get("Concepto", Timbres.Cfdi)))
                        .Where(c => ((string)c.Attribute("Descripcion") ?? "").ToUpperInvariant().Contains(busca) || (string)c.Attribute("NoIdentificacion") == p("busca"))
                        .GroupBy(c => (string)c.Attribute("NoIdentificacion") + "|" + (string)c.Attribute("Descripcion")).Select(g => g.Last())
                        .Select(c => new XElement("articulo", c.Attributes().Where(a => a.Name != "Importe" && a.Name != "Cantidad")))).ToString();
            }
            if (op != "crearFacturaEnLinea" && op != "crearFacturaEnLineaConSerieFolio") throw new NotSupportedException(op);
            string rfc;
            using (var c = Pos.Abre())
            {
                rfc = Pos.ValidaUsuario(c, p("Usuario"), p("Password"));
                if (!rfc.StartsWith("Ok.")) return rfc;
                rfc = rfc.Substring(3);
            }
            if (rfc != (p("rfcEmisor") ?? "").Trim().ToUpper()) return "Error: el usuario no es de la cuenta " + p("rfcEmisor");
            try { XDocument.Parse(p("xmlVenta") ?? ""); } catch (XmlException ex) { return "Error: la venta no es XML: " + ex.Message; }
            using (var c = Db.Abre("facturacion", "CREATE TABLE IF NOT EXISTS solicitudes (rfc TEXT, serie TEXT, folio INTEGER, guid TEXT, xmlVenta TEXT, " +
                "tipo TEXT, rfcReceptor TEXT, nombreReceptor TEXT, codigopostalReceptor TEXT, correosReceptor TEXT, datos TEXT, fecha TEXT, PRIMARY KEY (rfc, serie, folio))"))
            {
                if (Db.Consulta(c, "SELECT 1 FROM solicitudes WHERE rfc = @0 AND guid = @1", rfc, p("GUID")).Rows.Count > 0) return "Error: la venta ya se solicitó";
                string serie = p("Serie") ?? "";
                long folio = op == "crearFacturaEnLinea" || string.IsNullOrEmpty(p("Folio"))
                    ? (long)Db.Consulta(c, "SELECT IFNULL(MAX(folio), 0) + 1 FROM solicitudes WHERE rfc = @0 AND serie = @1", rfc, serie).Rows[0][0] : long.Parse(p("Folio"));
                if (Db.Consulta(c, "SELECT 1 FROM solicitudes WHERE rfc = @0 AND serie = @1 AND folio = @2", rfc, serie, folio).Rows.Count > 0)
                    return "Error: el folio " + serie + folio + " ya existe";
                var datos = new XElement("receptor", peticion.Elements().Where(e => e.Name.LocalName.EndsWith("Receptor") || e.Name.LocalName.EndsWith("DePago") || e.Name.LocalName == "Observaciones")
                    .Select(e => new XElement(e.Name.LocalName, e.Value)));
                Db.Ejecuta(c, "INSERT INTO solicitudes VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, @9, @10, @11)", rfc, serie, folio, p("GUID"), p("xmlVenta"), p("tipo"),
                    p("rfcReceptor"), p("nombreReceptor"), p("codigopostalReceptor"), p("correosReceptor"), datos.ToString(), DateTime.Now.ToString("s"));
                return "Ok." + serie + "|" + folio;
            }
        }
    }
}
