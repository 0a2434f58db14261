// Stand-in for the maker's and the SAT's SOAP web services, written for this project: one HttpListener host that reads
// each SOAP 1.1 request (SOAPAction and body) and answers in the proxy's namespace from data kept under a data folder.
// Usage: mono WebServices.exe [prefix, default http://localhost:8090/] [data folder, default ./data]
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace WebServices
{
    // One service: the answer to each operation (a string, or the content of the <opResult> element). It is given in the
    // namespace of the request, the proxy's own.
    public abstract class Servicio
    {
        public abstract object Responde(string op, Func<string, string> p, XElement peticion);
    }

    public static class Host
    {
        public static string Datos, Prefijo;
        public static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        public static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
        static readonly Dictionary<string, Servicio> servicios = new Dictionary<string, Servicio>(StringComparer.OrdinalIgnoreCase);

        static void Main(string[] args)
        {
            string prefijo = Prefijo = args.Length > 0 ? args[0] : "http://localhost:8090/";
            Datos = Path.GetFullPath(args.Length > 1 ? args[1] : "data");
            Directory.CreateDirectory(Datos);
            servicios["/ZaldaTra.asmx"] = new Timbrado();
            servicios["/CancelaCFDService.svc"] = new SatCancelacion();
            servicios["/ConsultaCFDIService.svc"] = new SatConsulta();
            servicios["/cydaro/ZaldaTra.asmx"] = new CydaroCancelacion();
            servicios["/timbrado/ZaldaTra.asmx"] = new TimbradoVentas();
            servicios["/pos.asmx"] = new Pos();
            servicios["/storage.asmx"] = new Facturacion();
            servicios["/wsCorreo.asmx"] = new Correo();
            servicios["/SQLiteWeb.asmx"] = new SQLiteWeb();
            servicios["/serverService.asmx"] = new ServerService();
            servicios["/MyCODI.asmx"] = new MyCODI();
            servicios["/SQLConnection.asmx"] = new SQLConnection();
            servicios["/TiempoAire.asmx"] = servicios["/PagosServicios.asmx"] = servicios["/wsActualizar.asmx"] = new TiempoAire();
            var listener = new HttpListener();
            // Any host name on the prefix's port: the SAT's schemas are asked for as a proxy, with the SAT's host name.
            listener.Prefixes.Add(prefijo.Replace(new Uri(prefijo).Host, "*"));
            listener.Start();
            Console.WriteLine("Listening on " + prefijo + ", data in " + Datos);
            while (true)
            {
                var ctx = listener.GetContext();
                lock (servicios) Atiende(ctx);
            }
        }

        static void Atiende(HttpListenerContext ctx)
        {
            if (ctx.Request.HttpMethod == "GET") { Esquema(ctx); return; }
            int codigo = 200;
            XElement cuerpo;
            try
            {
                Servicio s;
                if (!servicios.TryGetValue(ctx.Request.Url.AbsolutePath, out s))
                    throw new InvalidOperationException("No service at " + ctx.Request.Url.AbsolutePath);
                string texto;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) texto = r.ReadToEnd();
                var peticion = XDocument.Parse(texto).Root.Element(Soap + "Body").Elements().First();
                string op = peticion.Name.LocalName;
                Func<string, string> p = n => (string)peticion.Elements().FirstOrDefault(e => e.Name.LocalName == n);
                XNamespace ns = peticion.Name.Namespace;
                object resultado = s.Responde(op, p, peticion);
                if (resultado is bool) resultado = (bool)resultado ? "true" : "false";
                cuerpo = new XElement(ns + (op + "Response"), resultado == null ? null : new XElement(ns + (op + "Result"), resultado));
            }
            catch (Exception ex)
            {
                codigo = 500;
                cuerpo = new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", ex.Message));
                Console.Error.WriteLine(ex);
            }
            var sobre = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                new XAttribute(XNamespace.Xmlns + "xsi", Xsi.NamespaceName),
                new XAttribute(XNamespace.Xmlns + "xsd", "http://www.w3.org/2001/XMLSchema"), new XElement(Soap + "Body", cuerpo));
            var bytes = new UTF8Encoding(false).GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?>" + sobre.ToString(SaveOptions.DisableFormatting));
            ctx.Response.StatusCode = codigo;
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        // The SAT's schemas, asked for at www.sat.gob.mx through this host as the HTTP proxy: files under sat/.
        // An address without sitio_internet/ (www.sat.gob.mx/cfd/3/cfdv33.xsd) names the same file as the one with it.
        static void Esquema(HttpListenerContext ctx)
        {
            string archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sat" + ctx.Request.Url.AbsolutePath);
            if (!File.Exists(archivo)) archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sat/sitio_internet" + ctx.Request.Url.AbsolutePath);
            if (File.Exists(archivo))
            {
                var bytes = File.ReadAllBytes(archivo);
                ctx.Response.ContentType = "text/xml";
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            else ctx.Response.StatusCode = 404;
            ctx.Response.Close();
        }
    }
}
