// Stand-in for the Web Pay Plus payment-link gateway, written for this project. A POST whose form body is
// xml=<Base64 of IV + AES-128-CBC of the request XML> (the business's key, a setting) gets back, encrypted
// the same way, <P_RESPONSE> with cd_response "success" and nb_url, the link of a new pending payment,
// or cd_response "error" and nb_response. The link's page says the payment is pending: nothing is ever paid.
using System;
using System.Collections.Concurrent;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Web;
using System.Xml.Linq;

/// <summary>
/// Serves one request at a time in an endless HttpListener loop, on the prefix and with the hex key
/// from the settings. A POST is decrypted, becomes a pending link kept in memory under /pago/ and a
/// new GUID, and gets an encrypted answer. A GET of a stored link shows its description; any other
/// request gets 404. Links last only as long as the process.
/// </summary>
static class Program
{
    static byte[] key;

    static void Main()
    {
        string prefix = ConfigurationManager.AppSettings["prefix"];
        string hex = ConfigurationManager.AppSettings["key"];
        key = Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(2 * i, 2), 16)).ToArray();
        var links = new ConcurrentDictionary<string, string>();
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        Console.WriteLine("Payment gateway on " + prefix);
        while (true)
        {
            var context = listener.GetContext();
            string answer;
            if (context.Request.HttpMethod == "GET" && links.TryGetValue(context.Request.Url.AbsolutePath, out string payment))
                answer = "<html><body><p>" + HttpUtility.HtmlEncode(payment) + ": pago pendiente.</p></body></html>";
            else if (context.Request.HttpMethod == "POST")
            {
                string body = new StreamReader(context.Request.InputStream, Encoding.UTF8).ReadToEnd();
                string reply;
                try
                {
                    var request = XElement.Parse(Decrypt(HttpUtility.ParseQueryString(body)["xml"]));
                    var url = request.Element("url");
                    string description = string.Format("{0} {1} {2} {3}", request.Element("business").Element("id_company").Value,
                        url.Element("reference").Value, decimal.Parse(url.Element("amount").Value, System.Globalization.CultureInfo.InvariantCulture), url.Element("moneda").Value);
                    string path = "/pago/" + Guid.NewGuid().ToString("N");
                    links[path] = description;
                    reply = "<P_RESPONSE><cd_response>success</cd_response><nb_response></nb_response><nb_url>" + prefix.TrimEnd('/') + path + "</nb_url></P_RESPONSE>";
                }
                catch (Exception ex)
                {
                    reply = "<P_RESPONSE><cd_response>error</cd_response><nb_response>" + HttpUtility.HtmlEncode(ex.Message) + "</nb_response></P_RESPONSE>";
                }
                answer = Encrypt(reply);
            }
            else
            {
                context.Response.StatusCode = 404;
                answer = "";
            }
            byte[] bytes = Encoding.UTF8.GetBytes(answer);
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }

    static string Decrypt(string base64)
    {
        byte[] data = Convert.FromBase64String(base64);
        using (var aes = Aes.Create())
        using (var decryptor = aes.CreateDecryptor(key, data.Take(16).ToArray()))
            return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 16, data.Length - 16));
    }

    static string Encrypt(string text)
    {
        using (var aes = Aes.Create())
        {
            aes.Key = key;
            byte[] plain = Encoding.UTF8.GetBytes(text);
            byte[] cipher = aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length);
            return Convert.ToBase64String(aes.IV.Concat(cipher).ToArray());
        }
    }
}
