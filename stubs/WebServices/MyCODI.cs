// Stand-in for the CoDi payment service MyCODI (namespace https://pos.example/), written for this project: it records
// each payment request (data/mycodi.db) as pending and answers its number; no payment is ever reported as made.
using System;
using System.Globalization;
using System.Xml.Linq;

namespace WebServices
{
    public class MyCODI : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "createMessage" && op != "createQRMessage" && op != "createQRMessage22") throw new NotSupportedException(op);
            using (var c = Db.Abre("mycodi", "CREATE TABLE IF NOT EXISTS cobros (id INTEGER PRIMARY KEY, operacion TEXT, guid TEXT UNIQUE, cuenta TEXT, " +
                "referencia TEXT, monto TEXT, datos TEXT, fecha TEXT, estado TEXT)"))
            {
                string guid = p("sGuid"), cuenta = p("cuentaBeneficiario") ?? p("numeroCelular") ?? p("cuentaBeneficiario2");
                if (string.IsNullOrEmpty(guid) || string.IsNullOrEmpty(cuenta)) return "Error: falta la cuenta o el identificador del cobro";
                if (op == "createMessage" && decimal.Parse(p("monto"), CultureInfo.InvariantCulture) <= 0) return "Error: el monto debe ser mayor que cero";
                if (Db.Consulta(c, "SELECT 1 FROM cobros WHERE guid = @0", guid).Rows.Count > 0) return "Error: el cobro " + guid + " ya se registró";
                Db.Ejecuta(c, "INSERT INTO cobros (operacion, guid, cuenta, referencia, monto, datos, fecha, estado) VALUES (@0, @1, @2, @3, @4, @5, @6, 'Pendiente')",
                    op, guid, cuenta, p("numeroDeReferencia"), p("monto") ?? "", p("sJasonData"), DateTime.Now.ToString("s"));
                return "Ok." + Db.Consulta(c, "SELECT last_insert_rowid()").Rows[0][0];
            }
        }
    }
}
