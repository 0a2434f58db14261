// Stand-in for the stamping service ZaldaTra of part 006 (namespace http://evlalor.com/), written for this project:
// ventaFacturada tells whether a sale was billed by a stamped invoice (the sales Timbre33 was given, Timbres.cs).
using System;
using System.Xml.Linq;

namespace WebServices
{
    public class TimbradoVentas : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "ventaFacturada") throw new NotSupportedException(op);
            using (var c = Timbres.Abre())
            {
                var r = Db.Consulta(c, "SELECT v.uuid FROM ventas v JOIN timbres t ON t.uuid = v.uuid WHERE v.rfc = @0 AND v.guid = @1 AND t.estado = 'Vigente'", p("rfc"), p("GUID"));
                return r.Rows.Count == 0 ? "No facturada" : "Ok." + r.Rows[0][0];
            }
        }
    }
}
