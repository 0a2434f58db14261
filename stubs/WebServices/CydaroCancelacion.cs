// Stand-in for the cydaro cancel service ZaldaTra (namespace https://solberix.como/), written for this project:
// cancelaCFDI cancels a UUID of the issuer by the SAT's rules (Timbres.cs). The stand-in keeps no CSD of its
// clients, so the seal password is not checked.
using System;
using System.Xml.Linq;

namespace WebServices
{
    public class CydaroCancelacion : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "cancelaCFDI") throw new NotSupportedException(op);
            XNamespace ns = peticion.Name.Namespace;
            using (var c = Timbres.Abre())
            {
                string estatus = Timbres.Cancela(c, p("uuid"), p("rfc"));
                var r = Timbres.Busca(c, p("uuid"));
                bool ok = estatus == "201";
                string mensaje = ok ? "Solicitud de cancelación recibida: " + r["estatusCancelacion"]
                    : estatus == "202" ? "UUID previamente cancelado" : estatus == "203" ? "UUID no corresponde al emisor" : "UUID no encontrado";
                return new[] {
                    new XElement(ns + "Acuse", ok ? new XElement("Acuse", new XAttribute("RfcEmisor", p("rfc")), new XAttribute("Fecha", DateTime.Now.ToString("s")),
                        new XElement("Folios", new XElement("UUID", r["uuid"]), new XElement("EstatusUUID", estatus))).ToString() : ""),
                    new XElement(ns + "Code", estatus), new XElement(ns + "Message", mensaje), new XElement(ns + "SubCode", ""),
                    new XElement(ns + "IsOk", ok ? "true" : "false"), new XElement(ns + "ErrorMessage", ok ? "" : mensaje) };
            }
        }
    }
}
