// Stand-in for the mail service wsCorreo (namespace http://wsCorreo.solberix.com/), written for this project: each
// message is delivered as an .eml file in data/correo (SmtpClient's pickup folder).
using System;
using System.IO;
using System.Net.Mail;
using System.Xml.Linq;

namespace WebServices
{
    public class Correo : Servicio
    {
        public override object Responde(string op, Func<string, string> p, XElement peticion)
        {
            if (op != "EnviaCorreoCuenta" && op != "EnviaCorreoH") throw new NotSupportedException(op);
            string carpeta = Path.Combine(Host.Datos, "correo");
            Directory.CreateDirectory(carpeta);
            try
            {
                var m = new MailMessage(new MailAddress("facturas@" + (op == "EnviaCorreoH" ? "timbrado" : (p("cuenta") ?? "").ToLower() + ".cuenta") + ".local", p("fromAddressName")),
                    new MailAddress(p("toAddress"), p("toAddressName"))) { Subject = p("Subjet") };
                if (op == "EnviaCorreoH") { m.Body = p("alternate"); m.IsBodyHtml = true; }
                else
                {
                    m.Body = p("body");
                    m.IsBodyHtml = p("IsHtml") == "true";
                    foreach (var n in new[] { "1", "2" })
                        if (!string.IsNullOrEmpty(p("Attach" + n + "Name")))
                            m.Attachments.Add(new Attachment(new MemoryStream(Convert.FromBase64String(p("Attach" + n))), p("Attach" + n + "Name")));
                }
                new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = carpeta }.Send(m);
                return "Ok.";
            }
            catch (FormatException ex) { return "Error: " + ex.Message; }
        }
    }
}
