// Stand-in for the airtime (Tae.TiempoAire), bill-payment (PagoServicios.PagosServicios) and update (Actualiza.wsActualizar) SOAP services
// of 008_TiempoAire, written for this project: keeps terminals, balances, top-ups, payments and deposits in a DataSet
// XML file (tiempoaire.xml in the host's data folder) and answers the operations 008 calls from it. A top-up or bill
// payment is only recorded (its amount is held from the balance) and stays pending: it is never reported as made, and
// nothing else is told.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Linq;

namespace WebServices
{
    public class TiempoAire : Servicio
    {
        const string Tae = "http://servicios.tae.example/", Pagos = "http://servicios.pagos.example/", Act = "http://update.pos.example/";
        static DataSet db = new DataSet("tae");
        static string archivo;
        static Dictionary<string, string> p;

        static readonly Dictionary<string, Func<object>> ops = new Dictionary<string, Func<object>> {
            [Tae + "Operadores"] = () => Lista("Operadores", "operador", T("operadores").Rows.Cast<DataRow>().Select(r => r["operador"])),
            [Tae + "MontosRecargas"] = () => new XElement("montorecargas", Operador()?["montos"].ToString().Split(',').Select(m => new XElement("montos", new XElement("monto", m)))).ToString(),
            [Tae + "RecargaTiempoAire"] = Recarga,
            [Tae + "ConsultaSaldo"] = () => Saldo("saldo"),
            [Tae + "ConsultaRecargas"] = () => Movimientos("recargas", "Recargas", "operador", "numero"),
            [Tae + "ConsultaDespositos"] = () => Depositos("tae"),
            [Tae + "RepDeposito"] = () => Deposito("tae"),
            [Tae + "ConsultaBanco"] = Bancos,
            [Tae + "ConsultaCuentas"] = Cuentas,
            [Tae + "ConsultaCtaBanco"] = () => string.Join(";", T("bancos").Rows.Cast<DataRow>().Select(r => r["banco"] + "|Cuenta " + r["cuenta"])),
            [Tae + "URLdeServicio"] = () => Parametro("url"),
            [Tae + "TraeSiguiente"] = Siguiente,
            [Tae + "AltaPDV"] = Alta,
            [Tae + "RecuperaDatosDeIDPOS"] = () => { var t = Terminal(); return t != null && string.Equals(t["correo"].ToString(), p["Correo"], StringComparison.OrdinalIgnoreCase) ? t["nombre"] : ""; },
            [Pagos + "Servicios"] = () => Lista("Servicios", "servicio", T("servicios").Rows.Cast<DataRow>().Select(r => r["servicio"])),
            [Pagos + "SKUServicios"] = () => T("servicios").Select("servicio = '" + p["servicio"].Replace("'", "''") + "'").Select(r => r["sku"]).FirstOrDefault() ?? "",
            [Pagos + "PagoServicios"] = Pago,
            [Pagos + "SaldosServicios"] = () => Saldo("saldosrv"),
            [Pagos + "ConsultaOperaciones"] = () => Movimientos("pagos", "Recargas", "proveedor", "referencia"),
            [Pagos + "ConsultaDespositos"] = () => Depositos("srv"),
            [Pagos + "DepositosServicios"] = () => Deposito("srv"),
            [Pagos + "ConsultaBanco"] = Bancos,
            [Pagos + "ConsultaCuentas"] = Cuentas,
            [Pagos + "URLdeServicio"] = () => Parametro("url"),
            [Act + "NuevaVersionTAE"] = () => Parametro("version"),
            [Act + "InfoCambiosTAE"] = () => Parametro("cambios"),
            [Act + "LigadeDescargaTAE"] = () => Parametro("liga"),
        };

        public override object Responde(string op, Func<string, string> _, XElement peticion)
        {
            if (archivo == null)
            {
                archivo = Path.Combine(Host.Datos, "tiempoaire.xml");
                if (File.Exists(archivo)) db.ReadXml(archivo, XmlReadMode.ReadSchema); else Siembra();
            }
            p = peticion.Elements().ToDictionary(e => e.Name.LocalName, e => e.Value);
            string accion = peticion.Name.NamespaceName + op;
            if (!ops.ContainsKey(accion)) throw new Exception("Operación desconocida: " + accion);
            return Resultado(ops[accion]());
        }

        // A DataSet goes out as XmlSerializer writes one: its schema, then its diffgram.
        static object Resultado(object valor)
        {
            if (!(valor is DataSet ds)) return Convert.ToString(valor, CultureInfo.InvariantCulture);
            ds.AcceptChanges();
            var diffgram = new StringWriter();
            ds.WriteXml(diffgram, XmlWriteMode.DiffGram);
            return new[] { XDocument.Parse(ds.GetXmlSchema()).Root, XDocument.Parse(diffgram.ToString()).Root };
        }

        static DataTable T(string nombre) => db.Tables[nombre];
        static double Num(string k) => double.Parse(p[k], CultureInfo.InvariantCulture);
        static DateTime Fecha(string k) => XmlConvert.ToDateTimeOffset(p[k]).DateTime;
        static string Parametro(string nombre) => T("parametros").Select("nombre = '" + nombre + "'").Select(r => r["valor"].ToString()).FirstOrDefault() ?? "";
        static DataRow Operador() => T("operadores").Select("operador = '" + p["operador"].Replace("'", "''") + "'").FirstOrDefault();
        static string Llave(string k) => p.Keys.First(x => string.Equals(x, k, StringComparison.OrdinalIgnoreCase));

        // The terminal whose ID and PIN came in the call (PIN compared as a number: some operations send it as an integer).
        static DataRow Terminal()
        {
            string id = p[Llave("idpos")], pin = p[Llave("pin")];
            return T("terminales").Rows.Cast<DataRow>().FirstOrDefault(r => r["idpos"].ToString() == id && long.TryParse(pin, out long n) && n == long.Parse(r["pin"].ToString()));
        }

        static DataSet Lista(string tabla, string columna, IEnumerable<object> valores)
        {
            var ds = new DataSet();
            var t = ds.Tables.Add(tabla);
            t.Columns.Add(columna);
            foreach (var v in valores.Distinct()) t.Rows.Add(v);
            return ds;
        }

        static object Bancos() => Lista("Bancos", "banco", T("bancos").Rows.Cast<DataRow>().Select(r => r["banco"]));
        static object Cuentas() => Lista("Cuentas", "cuenta", T("bancos").Select("banco = '" + p["banco"].Replace("'", "''") + "'").Select(r => r["cuenta"]));

        static object Saldo(string columna)
        {
            var t = Terminal();
            return t == null ? "No es posible consultar su saldo en este momento." : ((double)t[columna]).ToString("0.00", CultureInfo.InvariantCulture);
        }

        static int Folio(string tabla) => T(tabla).Rows.Count + 1;

        static void Guarda() => db.WriteXml(archivo, XmlWriteMode.WriteSchema);

        static object Recarga()
        {
            var t = Terminal();
            if (t == null) return "El punto de venta o el PIN no son válidos";
            var o = Operador();
            double monto = Num("Monto");
            if (o == null || !o["montos"].ToString().Split(',').Select(m => double.Parse(m, CultureInfo.InvariantCulture)).Contains(monto)) return "El operador no ofrece ese monto";
            if ((double)t["saldo"] < monto) return "Saldo insuficiente";
            t["saldo"] = (double)t["saldo"] - monto;
            int folio = Folio("recargas");
            T("recargas").Rows.Add(folio, t["idpos"], p["operador"], p["Numero"], monto, Fecha("usufecha"), p["usuario"], int.Parse(p["venta"]));
            Guarda();
            return "Recarga registrada con folio " + folio + ", pendiente de confirmar por el operador. Saldo: " + ((double)t["saldo"]).ToString("0.00", CultureInfo.InvariantCulture);
        }

        static object Pago()
        {
            var t = Terminal();
            if (t == null) return "El punto de venta o el PIN no son válidos";
            if (!T("servicios").Select("sku = '" + p["sku"].Replace("'", "''") + "'").Any()) return "El servicio no existe";
            double monto = Num("Monto");
            if ((double)t["saldosrv"] < monto) return "Saldo insuficiente";
            t["saldosrv"] = (double)t["saldosrv"] - monto;
            int folio = Folio("pagos");
            T("pagos").Rows.Add(folio, t["idpos"], p["proveedor"], p["referencia"], monto, Fecha("usufecha"), p["usuario"], int.Parse(p["venta"]));
            Guarda();
            return "Pago registrado con folio " + folio + ", pendiente de confirmar por " + p["proveedor"] + ". Saldo: " + ((double)t["saldosrv"]).ToString("0.00", CultureInfo.InvariantCulture);
        }

        // A reported deposit is only recorded: the balance grows when someone confirms it, not here.
        static object Deposito(string servicio)
        {
            var t = Terminal();
            if (t == null) return "El punto de venta o el PIN no son válidos";
            if (!T("bancos").Select("banco = '" + p["banco"].Replace("'", "''") + "'").Any()) return "El banco no existe";
            T("depositos").Rows.Add(Folio("depositos"), servicio, t["idpos"], p["banco"], p.TryGetValue("cuenta", out var c) ? c : "", p["referencia"], Num("monto"), Fecha("f_operacion"), p["mensaje"]);
            Guarda();
            return "Ok.";
        }

        static DataSet Movimientos(string tabla, string nombre, string c1, string c2)
        {
            DateTime ini = Fecha("fInicial").Date, fin = Fecha(Llave("ffinal")).Date.AddDays(1);
            var ds = new DataSet();
            var r = ds.Tables.Add(nombre);
            foreach (var c in new[] { "folio", "fecha", c1, c2, "monto" }) r.Columns.Add(c, T(tabla).Columns[c].DataType);
            foreach (DataRow f in T(tabla).Rows)
                if (f["idpos"].ToString() == p["IdPOS"] && (DateTime)f["fecha"] >= ini && (DateTime)f["fecha"] < fin) r.Rows.Add(f["folio"], f["fecha"], f[c1], f[c2], f["monto"]);
            return ds;
        }

        static DataSet Depositos(string servicio)
        {
            DateTime ini = Fecha("fInicial").Date, fin = Fecha(Llave("ffinal")).Date.AddDays(1);
            var ds = new DataSet();
            var r = ds.Tables.Add("Depositos");
            foreach (var c in new[] { "folio", "fecha", "banco", "cuenta", "referencia", "monto" }) r.Columns.Add(c, T("depositos").Columns[c].DataType);
            foreach (DataRow f in T("depositos").Rows)
                if ((string)f["servicio"] == servicio && f["idpos"].ToString() == p["IdPOS"] && (DateTime)f["fecha"] >= ini && (DateTime)f["fecha"] < fin)
                    r.Rows.Add(f["folio"], f["fecha"], f["banco"], f["cuenta"], f["referencia"], f["monto"]);
            return ds;
        }

        static object Siguiente()
        {
            var r = T("contadores").Select("dato = '" + p["dato"].Replace("'", "''") + "'").FirstOrDefault() ?? T("contadores").Rows.Add(p["dato"], 0);
            r["valor"] = (int)r["valor"] + 1;
            Guarda();
            return r["valor"];
        }

        static object Alta()
        {
            if (T("terminales").Select("idpos = '" + p["IDPOS"].Replace("'", "''") + "'").Any()) return "El punto de venta " + p["IDPOS"] + " ya está registrado";
            T("terminales").Rows.Add(p["IDPOS"], p["pin"], p["nombre"], p["correo"], 0.0, 0.0);
            Guarda();
            return "Ok.";
        }

        // First start: the carriers, services and bank accounts offered, and one registered terminal with balances.
        static void Siembra()
        {
            Tabla("terminales", "idpos", "pin", "nombre", "correo", "saldo:d", "saldosrv:d");
            Tabla("operadores", "operador", "montos");
            Tabla("servicios", "servicio", "sku");
            Tabla("bancos", "banco", "cuenta");
            Tabla("recargas", "folio:i", "idpos", "operador", "numero", "monto:d", "fecha:t", "usuario", "venta:i");
            Tabla("pagos", "folio:i", "idpos", "proveedor", "referencia", "monto:d", "fecha:t", "usuario", "venta:i");
            Tabla("depositos", "folio:i", "servicio", "idpos", "banco", "cuenta", "referencia", "monto:d", "fecha:t", "mensaje");
            Tabla("contadores", "dato", "valor:i");
            Tabla("parametros", "nombre", "valor");
            T("terminales").Rows.Add("1001", "4321", "Tienda Centro", "tienda@example.com", 500.0, 300.0);
            T("operadores").Rows.Add("Telcel", "20,30,50,100,200,500");
            T("operadores").Rows.Add("Movistar", "20,30,50,100");
            T("servicios").Rows.Add("CFE", "SKU-CFE");
            T("servicios").Rows.Add("Telmex", "SKU-TMX");
            T("bancos").Rows.Add("Banamex", "0123456789");
            T("bancos").Rows.Add("BBVA", "9876543210");
            T("contadores").Rows.Add("IDPOS", 1001);
            T("parametros").Rows.Add("url", "about:blank");
            Guarda();
        }

        static void Tabla(string nombre, params string[] columnas)
        {
            var t = db.Tables.Add(nombre);
            foreach (var c in columnas)
            {
                var n = c.Split(':');
                t.Columns.Add(n[0], n.Length == 1 ? typeof(string) : n[1] == "d" ? typeof(double) : n[1] == "i" ? typeof(int) : typeof(DateTime));
            }
        }
    }
}
