// Stands in for the DocEasy web API and the ARCHIVA b2b provider API: an HTTP server on 127.0.0.1 serving
// the endpoints the code calls, keeping what it receives under the data folder.
//
//   dotnet run --project stubs/DocEasyArchiva -- --port 18480 --data /tmp/doceasy --user utente:password --bearer TOKEN
//
// It prints "listening on http://127.0.0.1:<port>/" once ready; the settings UrlApiDocEasy / the ARCHIVA
// provider URL point at that address. Options: --user name:password (DocEasy logins accepted, repeatable),
// --apikey key:secret (APIKey/APISecret pairs accepted), --bearer token (ARCHIVA bearer token accepted).
// Nothing is accepted unless configured: a login or key that is not listed is refused with 401.
//
// DocEasy: POST api/identita/login, GET api/Identita/cambiocliente/{piva}, GET api/Identita/logout,
//   POST api/DocumentoAttivo, GET api/DocumentoAttivo/{id}, GET api/DocumentoAttivo/elenco/{fromId},
//   POST api/DocumentoAttivo/{id}/notificaSdI, POST api/DocumentoPassivo, GET api/DocumentoPassivo/elenco/{fromId},
//   GET api/DocumentoPassivo/{id}/file, POST api/LibroFiscale, POST api/LUL.
// ARCHIVA: POST api/b2b/SogeiInvoices (multipart file), GET api/b2b/filemetadati?folder=, GET api/b2b/filemetadato?folder=&id=,
//   GET api/b2b/fatturapassiva?folder=&id=<id>.xml (or .xml.p7m), GET api/b2b/delete?folder=&id=. A received invoice of
//   folder F is data/archiva/F/<id>.xml (or .xml.p7m) with its metadata data/archiva/F/<id>.json ({"NOME_FILE_INPUT": ...});
//   an uploaded one is kept so in folder "inviate". Only the upload carries the bearer token, so only it asks for one.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.Json;
using System.Text.Json.Nodes;
using System.Text.RegularExpressions;

namespace DocEasyArchivaStandIn
{
    public static class Program
    {
        static string data;
        static readonly Dictionary<string, string> users = new Dictionary<string, string>();
        static readonly Dictionary<string, string> apiKeys = new Dictionary<string, string>();
        static readonly HashSet<string> bearers = new HashSet<string>();
        static readonly HashSet<string> tokens = new HashSet<string>();
        static readonly object sync = new object();

        public static void Main(string[] args)
        {
            int port = 18480;
            data = Path.Combine(Path.GetTempPath(), "doceasy");
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                string v = args[i + 1];
                switch (args[i])
                {
                    case "--port": port = int.Parse(v); break;
                    case "--data": data = v; break;
                    case "--user": users[v.Split(':')[0]] = v.Substring(v.IndexOf(':') + 1); break;
                    case "--apikey": apiKeys[v.Split(':')[0]] = v.Substring(v.IndexOf(':') + 1); break;
                    case "--bearer": bearers.Add(v); break;
                }
            }
            Directory.CreateDirectory(data);
            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("listening on http://127.0.0.1:" + port + "/");
            while (true)
            {
                HttpListenerContext ctx = listener.GetContext();
                try { lock (sync) Handle(ctx); }
                catch (Exception ex) { Reply(ctx, 500, Json(new JsonObject { ["Messaggio"] = ex.Message })); }
            }
        }

        static void Handle(HttpListenerContext ctx)
        {
            HttpListenerRequest req = ctx.Request;
            string path = req.Url.AbsolutePath.TrimEnd('/');
            string lower = path.ToLowerInvariant();
            byte[] body;
            using (var ms = new MemoryStream()) { req.InputStream.CopyTo(ms); body = ms.ToArray(); }

            if (lower.StartsWith("/api/b2b/"))
            {
                string auth = req.Headers["Authorization"] ?? "";
                if (lower == "/api/b2b/sogeiinvoices" && (!auth.StartsWith("Bearer ") || !bearers.Contains(auth.Substring(7)))) { Reply(ctx, 401, ""); return; }
                Archiva(ctx, lower.Substring("/api/b2b/".Length), body);
                return;
            }
            if (lower == "/api/identita/login" && req.HttpMethod == "POST")
            {
                JsonNode login = JsonNode.Parse(Encoding.UTF8.GetString(body));
                string user = (string)login?["Username"], pwd = (string)login?["Password"];
                if (user == null || !users.TryGetValue(user, out string expected) || expected != pwd)
                { Reply(ctx, 401, Json(new JsonObject { ["Messaggio"] = "Credenziali non valide" })); return; }
                string token = Guid.NewGuid().ToString("N");
                tokens.Add(token);
                Reply(ctx, 200, Json(new JsonObject { ["AuthenticationToken"] = token, ["ApplicationVersion"] = "stand-in" }));
                return;
            }
            if (!Authorized(req)) { Reply(ctx, 401, Json(new JsonObject { ["Messaggio"] = "Non autorizzato" })); return; }

            string[] seg = path.Split('/', StringSplitOptions.RemoveEmptyEntries).Skip(1).ToArray(); // after "api"
            string area = seg.Length > 0 ? seg[0].ToLowerInvariant() : "";
            if (area == "identita")
            {
                if (seg.Length > 1 && seg[1].ToLowerInvariant() == "logout") tokens.Remove(req.Headers["Authentication"] ?? "");
                Reply(ctx, 200, Json(new JsonObject { ["Messaggio"] = null, ["CallStack"] = null }));
                return;
            }
            if (area == "documentoattivo" || area == "documentopassivo")
            {
                Documenti(ctx, area, seg, body);
                return;
            }
            if ((area == "librofiscale" || area == "lul") && req.HttpMethod == "POST")
            {
                JsonNode doc = JsonNode.Parse(Encoding.UTF8.GetString(body));
                int id = Salva(area, doc, (string)doc?["Documento"]);
                Reply(ctx, 200, id.ToString());
                return;
            }
            Reply(ctx, 404, Json(new JsonObject { ["Messaggio"] = "Risorsa non trovata: " + path }));
        }

        static bool Authorized(HttpListenerRequest req)
        {
            string token = req.Headers["Authentication"];
            if (token != null && tokens.Contains(token)) return true;
            string key = req.Headers["APIKey"], secret = req.Headers["APISecret"];
            return key != null && apiKeys.TryGetValue(key, out string s) && s == secret;
        }

        // ---- DocEasy documents: one JSON record per document in data/<area>/<id>.json, its file beside it.
        static void Documenti(HttpListenerContext ctx, string area, string[] seg, byte[] body)
        {
            string method = ctx.Request.HttpMethod;
            if (seg.Length == 1 && method == "POST")
            {
                JsonNode req = JsonNode.Parse(Encoding.UTF8.GetString(body));
                string base64 = (string)req?["DatiDocumento"];
                var rec = new JsonObject
                {
                    ["NomeFile"] = (string)req?["NomeFile"],
                    ["TipoFattura"] = "FATTURA/ALLEGATI",
                    ["StatoDocumento"] = area == "documentoattivo" ? ((bool?)req?["IsArchiviato"] == true ? "Archivio" : "DaInviare") : "Ricevuto",
                    ["DataRicezione"] = DateTime.Now.ToString("s")
                };
                string xml = base64 == null ? "" : Encoding.UTF8.GetString(Convert.FromBase64String(base64));
                Match numero = Regex.Match(xml, "<Numero>([^<]*)</Numero>"), dataDoc = Regex.Match(xml, "<Data>([^<]*)</Data>");
                rec["Numero"] = numero.Success ? numero.Groups[1].Value : null;
                rec["Data"] = dataDoc.Success ? dataDoc.Groups[1].Value : DateTime.Today.ToString("s");
                Reply(ctx, 200, Salva(area, rec, base64).ToString());
                return;
            }
            if (seg.Length == 3 && seg[1].ToLowerInvariant() == "elenco")
            {
                int from = int.TryParse(seg[2], out int f) ? f : 0;
                var list = new JsonArray();
                foreach (JsonNode n in Tutti(area).Where(n => (int)n["ID"] > from)) list.Add(n.DeepClone());
                Reply(ctx, 200, Json(list));
                return;
            }
            if (seg.Length >= 2 && int.TryParse(seg[1], out int id))
            {
                string recPath = Path.Combine(data, area, id + ".json");
                if (!File.Exists(recPath)) { Reply(ctx, 404, Json(new JsonObject { ["Messaggio"] = "Documento " + id + " non trovato" })); return; }
                JsonNode rec = JsonNode.Parse(File.ReadAllText(recPath));
                if (seg.Length == 2 && method == "GET") { Reply(ctx, 200, Json(rec)); return; }
                if (seg.Length == 3 && seg[2].ToLowerInvariant() == "file")
                {
                    string file = Path.Combine(data, area, id + ".file");
                    Reply(ctx, 200, File.Exists(file) ? File.ReadAllBytes(file) : new byte[0], "application/octet-stream");
                    return;
                }
                if (seg.Length == 3 && seg[2].ToLowerInvariant() == "notificasdi" && method == "POST")
                {
                    JsonNode notifica = JsonNode.Parse(Encoding.UTF8.GetString(body));
                    rec["StatoDocumento"] = (string)notifica?["Tipo"];
                    rec["UltimoMessaggio"] = (string)notifica?["Tipo"] + " " + (string)notifica?["Data"];
                    rec["EsitoCommittente"] = (string)notifica?["Tipo"];
                    File.WriteAllText(recPath, Json(rec));
                    File.AppendAllText(Path.Combine(data, area, id + ".notifiche"), Encoding.UTF8.GetString(body) + Environment.NewLine);
                    Reply(ctx, 200, "");
                    return;
                }
            }
            Reply(ctx, 404, Json(new JsonObject { ["Messaggio"] = "Risorsa non trovata" }));
        }

        static IEnumerable<JsonNode> Tutti(string area)
        {
            string dir = Path.Combine(data, area);
            if (!Directory.Exists(dir)) return new JsonNode[0];
            return Directory.GetFiles(dir, "*.json").Select(f => JsonNode.Parse(File.ReadAllText(f))).OrderBy(n => (int)n["ID"]).ToList();
        }

        static int Salva(string area, JsonNode rec, string base64)
        {
            string dir = Path.Combine(data, area);
            Directory.CreateDirectory(dir);
            int id = Directory.GetFiles(dir, "*.json").Length + 1;
            rec["ID"] = id;
            File.WriteAllText(Path.Combine(dir, id + ".json"), Json(rec));
            if (base64 != null) File.WriteAllBytes(Path.Combine(dir, id + ".file"), Convert.FromBase64String(base64));
            return id;
        }

        // ---- ARCHIVA b2b
        static void Archiva(HttpListenerContext ctx, string op, byte[] body)
        {
            string folder = Sicuro(ctx.Request.QueryString["folder"] ?? "");
            string id = Sicuro(ctx.Request.QueryString["id"] ?? "");
            string dir = Path.Combine(data, "archiva", folder);
            switch (op)
            {
                case "sogeiinvoices":
                    {
                        string ct = ctx.Request.ContentType ?? "";
                        Match b = Regex.Match(ct, "boundary=\"?([^\";]+)");
                        if (!b.Success) { Reply(ctx, 400, "{\"error\":\"multipart atteso\"}"); return; }
                        string outDir = Path.Combine(data, "archiva", "inviate");
                        Directory.CreateDirectory(outDir);
                        foreach (var part in Multipart(body, b.Groups[1].Value))
                        {
                            File.WriteAllBytes(Path.Combine(outDir, Sicuro(part.Key)), part.Value);
                            string idInviata = Regex.Replace(Sicuro(part.Key), @"\.xml(\.p7m)?$", "", RegexOptions.IgnoreCase);
                            File.WriteAllText(Path.Combine(outDir, idInviata + ".json"), Json(new JsonObject { ["NOME_FILE_INPUT"] = part.Key }));
                        }
                        Reply(ctx, 200, "{\"esito\":\"OK\"}");
                        return;
                    }
                case "filemetadati":
                    {
                        var ids = Directory.Exists(dir) ? Directory.GetFiles(dir, "*.json").Select(f => Path.GetFileNameWithoutExtension(f)).OrderBy(s => s).ToArray() : new string[0];
                        Reply(ctx, 200, JsonSerializer.Serialize(ids));
                        return;
                    }
                case "filemetadato":
                    ReplyFile(ctx, Path.Combine(dir, id + ".json"));
                    return;
                case "fatturapassiva":
                    ReplyFile(ctx, Path.Combine(dir, id));
                    return;
                case "delete":
                    if (Directory.Exists(dir))
                        foreach (string f in Directory.GetFiles(dir, id + ".*")) File.Delete(f);
                    Reply(ctx, 200, "");
                    return;
            }
            Reply(ctx, 404, "");
        }

        static string Sicuro(string name)
        {
            return string.Concat(name.Split(Path.GetInvalidFileNameChars())).Replace("..", "");
        }

        static IEnumerable<KeyValuePair<string, byte[]>> Multipart(byte[] body, string boundary)
        {
            string latin = Encoding.Latin1.GetString(body);
            foreach (string part in latin.Split("--" + boundary))
            {
                int headerEnd = part.IndexOf("\r\n\r\n");
                if (headerEnd < 0) continue;
                Match fn = Regex.Match(part.Substring(0, headerEnd), "filename=\"([^\"]*)\"");
                if (!fn.Success) continue;
                string content = part.Substring(headerEnd + 4);
                if (content.EndsWith("\r\n")) content = content.Substring(0, content.Length - 2);
                yield return new KeyValuePair<string, byte[]>(fn.Groups[1].Value, Encoding.Latin1.GetBytes(content));
            }
        }

        static void ReplyFile(HttpListenerContext ctx, string file)
        {
            if (file == null || !File.Exists(file)) Reply(ctx, 404, "");
            else Reply(ctx, 200, File.ReadAllBytes(file), "application/octet-stream");
        }

        static string Json(JsonNode n) { return n.ToJsonString(); }

        static void Reply(HttpListenerContext ctx, int status, string text)
        {
            Reply(ctx, status, Encoding.UTF8.GetBytes(text ?? ""), "application/json; charset=utf-8");
        }

        static void Reply(HttpListenerContext ctx, int status, byte[] bytes, string contentType)
        {
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = contentType;
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }
    }
}
