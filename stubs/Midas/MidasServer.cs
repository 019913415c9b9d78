/*
 * Stand-in for MIDAS Gen, the host program whose web API the NortaFen MIDAS components call: a
 * small HTTP server on 127.0.0.1 (a free port chosen at start) keeping one model in memory. Every
 * request must carry the MAPI-Key header with the key the server was started with; any other key
 * is refused with 401. The model is one JSON object of tables (NODE, ELEM, THFC, THIS, THNL, NLCT,
 * ...), each a map from record id to record, plus SELECT, what the user has selected in the view.
 *
 *   GET  /mapikey/verify      the key check
 *   GET  /gen/db/NAME         {"NAME": table}
 *   POST /gen/db/NAME         {"Assign": {id: record}}: the records are set in the table
 *   GET  /gen/view/SELECT     {"SELECT": {"NODE_LIST": [...], "ELEM_LIST": [...]}}
 *   POST /gen/doc/SAVE        writes the model to its file as JSON
 *   POST /gen/doc/SAVEAS      {"Argument": path}: writes it there, which becomes its file
 *   POST /gen/doc/ANAL        runs the analysis (there is no solver here: it answers what it
 *                             would analyse, and refuses a model without elements)
 */
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Midas
{
    public sealed class MidasServer : IDisposable
    {
        readonly string key;
        readonly HttpListener listener = new HttpListener();
        readonly Thread thread;

        /// <summary>Starts serving a model (an empty one when null), saved to file by doc/SAVE.</summary>
        public MidasServer(string key, JObject model = null, string file = null)
        {
            this.key = key;
            Model = model ?? new JObject();
            File = file;
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            Url = $"http://127.0.0.1:{port}/gen";
            thread = new Thread(Serve) { IsBackground = true };
            thread.Start();
        }

        /// <summary>The base URL of the product, as the client takes it.</summary>
        public string Url { get; }

        public JObject Model { get; }

        /// <summary>The project file the model is saved to.</summary>
        public string File { get; private set; }

        void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                int status;
                JObject answer;
                try
                {
                    string body;
                    using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8)) body = reader.ReadToEnd();
                    lock (Model) (status, answer) = Answer(context.Request.HttpMethod, context.Request.Url.AbsolutePath, context.Request.Headers["MAPI-Key"], body);
                }
                catch (Exception e)
                {
                    (status, answer) = (400, Message(e.Message));
                }
                var bytes = Encoding.UTF8.GetBytes(answer.ToString(Formatting.None));
                context.Response.StatusCode = status;
                context.Response.ContentType = "application/json";
                context.Response.ContentLength64 = bytes.Length;
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        static JObject Message(string text) => new JObject { ["message"] = text };

        (int, JObject) Answer(string method, string path, string givenKey, string body)
        {
            if (givenKey != key) return (401, Message("MAPI-Key is not valid"));
            var parts = path.Trim('/').Split('/');
            if (method == "GET" && path == "/mapikey/verify")
                return (200, new JObject { ["program"] = "MIDAS Gen (stand-in)", ["keyVerified"] = true, ["status"] = "connected" });
            if (parts.Length != 3 || parts[0] != "gen") return (404, Message("no such endpoint: " + path));
            string kind = parts[1], name = parts[2];
            var request = body.Length == 0 ? new JObject() : JObject.Parse(body);
            switch ((method, kind))
            {
                case ("GET", "db"):
                    return (200, new JObject { [name] = Model[name] ?? new JObject() });
                case ("POST", "db"):
                    var assigned = request["Assign"] as JObject ?? throw new ArgumentException("the body has no Assign object");
                    var table = Model[name] as JObject ?? (JObject)(Model[name] = new JObject());
                    foreach (var record in assigned.Properties())
                    {
                        if (!int.TryParse(record.Name, out _)) throw new ArgumentException($"record id {record.Name} is not a number");
                        table[record.Name] = record.Value.DeepClone();
                    }
                    return (200, new JObject { [name] = assigned });
                case ("GET", "view") when name == "SELECT":
                    return (200, new JObject { ["SELECT"] = Model["SELECT"] ?? new JObject { ["NODE_LIST"] = new JArray(), ["ELEM_LIST"] = new JArray() } });
                case ("POST", "doc") when name == "SAVE" || name == "SAVEAS":
                    if (name == "SAVEAS") File = Path.GetFullPath((string)request["Argument"] ?? throw new ArgumentException("SAVEAS needs a file name as its Argument"));
                    if (File == null) return (400, Message("the project has no file yet: save it with SAVEAS"));
                    System.IO.File.WriteAllText(File, Model.ToString());
                    return (200, new JObject { [name] = new JObject { ["FILE"] = File } });
                case ("POST", "doc") when name == "ANAL":
                    int nodes = (Model["NODE"] as JObject)?.Count ?? 0, elements = (Model["ELEM"] as JObject)?.Count ?? 0;
                    if (elements == 0) return (400, Message("the model has no elements to analyse"));
                    return (200, new JObject { ["ANAL"] = new JObject { ["NODE"] = nodes, ["ELEM"] = elements } });
                default:
                    return (404, Message($"no such endpoint: {method} {path}"));
            }
        }

        public void Dispose()
        {
            listener.Close();
            thread.Join(5000);
        }
    }
}
