using System;
using System.Net;
using System.Net.Http;
using System.Text;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace TigerKinLib.MIDAS.API
{
    /// <summary>
    /// A connection to MIDAS's web API: the base URL of the product (such as
    /// https://server:443/gen) and the MAPI key, sent as the MAPI-Key header of every request.
    /// Bodies and answers are JSON; an answer other than success throws with MIDAS's message.
    /// </summary>
    public class MRequest
    {
        static readonly HttpClient client = new HttpClient();
        readonly string mapiKey;

        public MRequest(string url, string key)
        {
            BaseUrl = url.TrimEnd('/');
            mapiKey = key;
        }

        public string BaseUrl { get; }

        /// <summary>Asks MIDAS whether the key is valid (GET /mapikey/verify at the server's root).</summary>
        public async Task<bool> Validate()
        {
            using (var response = await Send(HttpMethod.Get, new Uri(new Uri(BaseUrl), "/mapikey/verify").ToString(), null))
            {
                if (response.StatusCode == HttpStatusCode.Unauthorized) return false;
                var answer = JObject.Parse(await Read(response));
                return answer.Value<bool?>("keyVerified") == true;
            }
        }

        /// <summary>GET of a path below the base URL (such as db/NODE), as its JSON text.</summary>
        public Task<string> Get(string path) => Call(HttpMethod.Get, path, null);

        /// <summary>POST of a body (serialised to JSON) to a path below the base URL.</summary>
        public Task<string> Post(string path, object body) => Call(HttpMethod.Post, path, body);

        /// <summary>GET of a path, read as T.</summary>
        public async Task<T> Get<T>(string path) => JsonConvert.DeserializeObject<T>(await Get(path));

        async Task<string> Call(HttpMethod method, string path, object body)
        {
            using (var response = await Send(method, BaseUrl + "/" + path.TrimStart('/'), body))
                return await Read(response);
        }

        Task<HttpResponseMessage> Send(HttpMethod method, string url, object body)
        {
            var request = new HttpRequestMessage(method, url);
            request.Headers.Add("MAPI-Key", mapiKey);
            if (body != null)
                request.Content = new StringContent(JsonConvert.SerializeObject(body, Settings), Encoding.UTF8, "application/json");
            return client.SendAsync(request);
        }

        static async Task<string> Read(HttpResponseMessage response)
        {
            var text = await response.Content.ReadAsStringAsync();
            if (!response.IsSuccessStatusCode)
            {
                string message = text;
                try { message = JObject.Parse(text).Value<string>("message") ?? text; } catch (JsonException) { }
                throw new InvalidOperationException($"MIDAS answered {(int)response.StatusCode} ({response.ReasonPhrase}) to {response.RequestMessage.Method} {response.RequestMessage.RequestUri.AbsolutePath}: {message}");
            }
            return text;
        }

        /// <summary>Enums travel by name; absent (null) values are left out.</summary>
        internal static readonly JsonSerializerSettings Settings = new JsonSerializerSettings
        {
            NullValueHandling = NullValueHandling.Ignore,
            Converters = { new Newtonsoft.Json.Converters.StringEnumConverter() },
        };

        /// <summary>The body that assigns one record of a table to its id: {"Assign": {"id": record}}.</summary>
        internal static object Assign(int id, object record) => Assign(new JObject { [id.ToString()] = JObject.FromObject(record, JsonSerializer.Create(Settings)) });

        internal static object Assign(JObject records) => new JObject { ["Assign"] = records };

        public override string ToString() => "MRequest " + BaseUrl;
    }
}
