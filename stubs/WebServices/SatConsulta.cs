// Stand-in for the SAT's ConsultaCFDIService (namespace http://tempuri.org/), written for this project: the state of
// a CFDI that the stamping stand-in stamped, found by the printed expression ?re=&rr=&tt=&id=.
using System;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace WebServices
{
    public class SatConsulta : Servicio
    {
        static readonly XNamespace Acuse = "http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio";

        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "Consulta") throw new NotSupportedException(op);
            var q = (p("expresionImpresa") ?? "").TrimStart('?').Split('&').Select(s => s.Split(new[] { '=' }, 2))
                .Where(s => s.Length == 2).ToDictionary(s => s[0], s => s[1]);
            string v(string k) => q.TryGetValue(k, out var x) ? x : "";
            using (var c = Timbres.Abre())
            {
                var r = Timbres.Busca(c, v("id"));
                decimal tt;
                bool encontrado = r != null && (string)r["rfc"] == v("re") && (string)r["rfcReceptor"] == v("rr")
                    && decimal.TryParse(v("tt"), NumberStyles.Number, CultureInfo.InvariantCulture, out tt)
                    && tt == decimal.Parse((string)r["total"], CultureInfo.InvariantCulture);
                // The answer carries only CodigoEstatus and Estado, while the SAT's acuse also has
                // EsCancelable and EstatusCancelacion, which this stub never sends.
                return new[] {
                    new XElement(Acuse + "CodigoEstatus", encontrado ? "S - Comprobante obtenido satisfactoriamente." : "N - 602: Comprobante no encontrado."),
                    new XElement(Acuse + "Estado", encontrado ? r["estado"] : "No Encontrado") };
            }
        }
    }
}
