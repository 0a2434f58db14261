// Stand-in for the POS cloud service pos (namespace https://retailsync.example/), written for this project: strings and
// bytes kept as files under data/pos, messages, devices and users in data/pos.db, sales and folios from the stamps
// (Timbres.cs), postal codes from codigospostales.txt; the FenriBex blobs (upgrade packages) from the blob store 006
// uploads them to.
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Linq;
using Microsoft.WindowsAzure.Storage;
using Mono.Data.Sqlite;

namespace WebServices
{
    public class Pos : Servicio
    {
        public static SqliteConnection Abre() => Db.Abre("pos",
            "CREATE TABLE IF NOT EXISTS usuarios (usuario TEXT PRIMARY KEY, rfc TEXT, correo TEXT, nombre TEXT, clave TEXT, telefono TEXT, iddispositivo TEXT, fechaAlta TEXT, sistema TEXT)",
            "CREATE TABLE IF NOT EXISTS mensajes (guid TEXT PRIMARY KEY, rfc TEXT, emisor TEXT, receptor TEXT, xml TEXT, entendido INTEGER, fecha TEXT)",
            "CREATE TABLE IF NOT EXISTS dispositivos (guid TEXT PRIMARY KEY, rfc TEXT, concentrador TEXT, nombre TEXT, tipo TEXT, almacen TEXT, descuento INTEGER, sql TEXT)");

        public static string Hash(string s) => Convert.ToBase64String(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(s ?? "")));

        // "Ok." and the account's RFC when the user and password are right.
        public static string ValidaUsuario(SqliteConnection c, string usuario, string password)
        {
            var t = Db.Consulta(c, "SELECT rfc FROM usuarios WHERE usuario = @0 AND clave = @1", usuario, Hash(password));
            return t.Rows.Count == 0 ? "Error: usuario o contraseña incorrectos" : "Ok." + t.Rows[0][0];
        }

        static string Archivo(string tipo, string container, string file)
        {
            string dir = Path.Combine(Host.Datos, "pos", tipo, Path.GetFileName(container ?? ""));
            Directory.CreateDirectory(dir);
            return Path.Combine(dir, Path.GetFileName(file ?? ""));
        }

        static string Guarda(string archivo, byte[] datos) { File.WriteAllBytes(archivo, datos); return "Ok."; }

        static string Lee(string archivo) => File.Exists(archivo) ? File.ReadAllText(archivo) : "Error: no existe " + Path.GetFileName(archivo);

        static string[][] codigos;
        static string[][] Codigos(string cp) => (codigos ?? (codigos = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "codigospostales.txt"))
            .Where(l => !l.StartsWith("#")).Select(l => l.Split('|')).ToArray())).Where(l => l[0] == cp).ToArray();

        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            switch (op)
            {
                case "insertarPOSString": return Guarda(Archivo("posstring", p("container"), p("file")), Encoding.UTF8.GetBytes(p("Data") ?? ""));
                case "obtienePOSString": return Lee(Archivo("posstring", p("container"), p("fileName")));
                case "insertarString": return Guarda(Archivo("string", p("container"), p("file")), Encoding.UTF8.GetBytes(p("Data") ?? ""));
                case "obtieneString": return Lee(Archivo("string", p("container"), p("fileName")));
                case "insertarBytes": return Guarda(Archivo("bytes", p("container"), p("file")), Convert.FromBase64String(p("Data") ?? ""));
                case "obtenerBytes":
                    {
                        string a = Archivo("bytes", p("container"), p("file"));
                        if (!File.Exists(a)) throw new FileNotFoundException("No existe " + p("file"));
                        return Convert.ToBase64String(File.ReadAllBytes(a));
                    }
                case "obtenerBytesFenriBex":
                    {
                        // The store of 006's storageTool (SolbeTra.insertarBytes, insertaUpgrade): its setting ventas1, on azurite.
                        var blob = CloudStorageAccount.Parse(SolbeTra.gf.keyString("", "3284388892433223434", "ventas1")).CreateCloudBlobClient()
                            .GetContainerReference((p("container") ?? "").ToLower()).GetBlockBlobReference(p("file") ?? "");
                        if (!blob.Exists()) throw new FileNotFoundException("No existe " + p("file"));
                        var datos = new MemoryStream();
                        blob.DownloadToStream(datos);
                        return Convert.ToBase64String(datos.ToArray());
                    }
                case "ColoniasDeCodigoPOSTAL":
                    {
                        var cs = Codigos(p("codigopostal"));
                        return new XElement("colonias", new XAttribute("codigopostal", p("codigopostal") ?? ""),
                            cs.Select(l => new XElement("colonia", new XAttribute("municipio", l[2]), new XAttribute("estado", l[3]), l[1]))).ToString();
                    }
                case "latitudLongitud":
                    {
                        var l = Codigos(p("codigopostal")).FirstOrDefault(x => string.IsNullOrEmpty(p("SubLocality")) || x[1].Equals(p("SubLocality"), StringComparison.OrdinalIgnoreCase));
                        return l == null ? "" : l[4] + "," + l[5];
                    }
            }
            using (var t = Timbres.Abre())
                switch (op)
                {
                    case "uuidSerieFolio":
                    case "uuidPorSerieFolio":
                        {
                            var r = Db.Consulta(t, "SELECT uuid FROM timbres WHERE rfc = @0 AND serie = @1 AND folio = @2", p("rfc"), p("Serie") ?? "", p("Folio"));
                            string uuid = r.Rows.Count == 0 ? "" : (string)r.Rows[0][0];
                            return op == "uuidSerieFolio" || uuid == "" ? uuid : "Ok." + uuid;
                        }
                    case "obtieneVentas":
                        {
                            // The continuation is the row after which the listing goes on; filtro is a sale or a UUID.
                            long desde; long.TryParse(p("ContinuationString"), out desde);
                            var r = Db.Consulta(t, "SELECT rowid, guid, uuid, fecha FROM ventas WHERE rfc = @0 AND rowid > @1 AND (@2 = '' OR guid = @2 OR uuid = @2) ORDER BY rowid LIMIT 100",
                                p("rfc"), desde, p("filtro") ?? "");
                            var filas = r.Rows.Cast<System.Data.DataRow>().ToList();
                            return new XElement("ventas", new XAttribute("continuacion", filas.Count == 100 ? filas[99][0].ToString() : ""),
                                filas.Select(f => new XElement("venta", new XAttribute("guid", f[1]), new XAttribute("uuid", f[2]), new XAttribute("fecha", f[3])))).ToString();
                        }
                }
            using (var c = Abre())
                switch (op)
                {
                    case "nuevoUsuarioCydaRoGlobo":
                        if (Db.Consulta(c, "SELECT 1 FROM usuarios WHERE usuario = @0", p("usuario")).Rows.Count > 0) return "Error: el usuario ya existe";
                        Db.Ejecuta(c, "INSERT INTO usuarios VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8)", p("usuario"), (p("rfc") ?? "").Trim().ToUpper(), p("correo"),
                            p("nombre"), Hash(p("password")), p("telefono"), p("iddispositivo"), p("fechaAlta"), p("sistema"));
                        return "Ok.";
                    case "validaUsuarioCydaRo": return ValidaUsuario(c, p("usuario"), p("password"));
                    case "consultaUsuario":
                        {
                            string r = ValidaUsuario(c, p("usuario"), p("password"));
                            return r.StartsWith("Ok.") && r.Substring(3) != (p("rfc") ?? "").Trim().ToUpper() ? "Error: el usuario no es de la cuenta" : r;
                        }
                    case "insertaMensajes":
                        {
                            string guid = Guid.NewGuid().ToString();
                            Db.Ejecuta(c, "INSERT INTO mensajes VALUES (@0, @1, @2, @3, @4, 0, @5)", guid, p("rfc"), p("emisor"), p("receptor"), p("xmlMensaje"), DateTime.Now.ToString("s"));
                            return "Ok." + guid;
                        }
                    case "obtieneMensajes":
                        return new XElement("mensajes", Db.Consulta(c, "SELECT guid, emisor, fecha FROM mensajes WHERE rfc = @0 AND receptor = @1 AND entendido = 0 ORDER BY fecha",
                            p("rfc"), p("receptor")).Rows.Cast<System.Data.DataRow>().Select(f => new XElement("mensaje", new XAttribute("guidMensaje", f[0]),
                            new XAttribute("emisor", f[1]), new XAttribute("fecha", f[2])))).ToString();
                    case "obtieneMensaje":
                        {
                            var r = Db.Consulta(c, "SELECT xml FROM mensajes WHERE rfc = @0 AND guid = @1", p("rfc"), p("guidMensaje"));
                            return r.Rows.Count == 0 ? "Error: no existe el mensaje" : r.Rows[0][0];
                        }
                    case "entendidoMensaje":
                        return Db.Ejecuta(c, "UPDATE mensajes SET entendido = 1 WHERE rfc = @0 AND guid = @1", p("rfc"), p("guidMensaje")) == 0 ? "Error: no existe el mensaje" : "Ok.";
                    case "insertaDispositivos":
                        {
                            string guid = Guid.NewGuid().ToString();
                            Db.Ejecuta(c, "INSERT INTO dispositivos VALUES (@0, @1, @2, @3, @4, @5, @6, @7)", guid, p("rfc"), p("concentrador"), p("nombre"), p("tipo"),
                                p("almacen"), int.Parse(p("descuento")), p("SQLString"));
                            return guid;
                        }
                    case "obtenerDispositivo":
                        {
                            // concentrador:nombre:tipo:almacen:descuento:SQL (SolbeTra.almacen reads the fourth field).
                            var r = Db.Consulta(c, "SELECT concentrador, nombre, tipo, almacen, descuento, sql FROM dispositivos WHERE rfc = @0 AND guid = @1", p("rfc"), p("guidDispositivo"));
                            return r.Rows.Count == 0 ? "Error: no existe el dispositivo" : string.Join(":", r.Rows[0].ItemArray);
                        }
                }
            throw new NotSupportedException(op);
        }
    }
}
