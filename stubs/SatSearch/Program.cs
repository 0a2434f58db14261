// Stand-in for the Azure Search index "productossatindex" of SAT product codes, written for this project.
// GET <prefix>indexes/productossatindex/docs?api-version=...&search=words answers as the search REST API
// does: {"@odata.context": ..., "value": [documents]}, the documents of the shipped catalogue
// (productossat.json, fields in index order) that hold any of the words, the best matches first;
// "*" or no words gives them all. Words match whole words of any field, without case or accents.
using System;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json.Linq;

static class Program
{
    static void Main()
    {
        string prefix = ConfigurationManager.AppSettings["prefix"];
        var catalogue = JArray.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "productossat.json")));
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        Console.WriteLine("SAT product index on " + prefix);
        while (true)
        {
            var context = listener.GetContext();
            var response = context.Response;
            string path = context.Request.Url.AbsolutePath.TrimEnd('/');
            if (context.Request.HttpMethod != "GET" || !path.EndsWith("/indexes/productossatindex/docs", StringComparison.OrdinalIgnoreCase))
                response.StatusCode = 404;
            else
            {
                string[] words = Words(context.Request.QueryString["search"] ?? "*").Where(w => w != "*").ToArray();
                var found = catalogue.Cast<JObject>()
                    .Select(d => new { d, score = words.Count(w => d.Properties().Any(p => Words(p.Value.ToString()).Contains(w))) })
                    .Where(x => words.Length == 0 || x.score > 0)
                    .OrderByDescending(x => x.score)
                    .Select(x => { var d = new JObject(new JProperty("@search.score", x.score)); d.Merge(x.d); return d; });
                var body = new JObject(
                    new JProperty("@odata.context", prefix + "indexes('productossatindex')/$metadata#docs"),
                    new JProperty("value", new JArray(found)));
                byte[] bytes = Encoding.UTF8.GetBytes(body.ToString());
                response.ContentType = "application/json; charset=utf-8";
                response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            response.Close();
        }
    }

    static string[] Words(string text)
    {
        string plain = new string(text.ToLowerInvariant().Normalize(NormalizationForm.FormD)
            .Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark).ToArray());
        return plain.Split(new[] { ' ', ',', ';', '.', '(', ')', '-', '+', '"' }, StringSplitOptions.RemoveEmptyEntries);
    }
}
