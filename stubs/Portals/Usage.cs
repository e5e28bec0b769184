// Stand-in for the usage server that SendDatatoServer reports to. GET ...?authToken=KEY answers a
// new token when KEY is a line of keys.txt in its folder, else "unauthorized"; a POST carrying
// "Authorization: Bearer TOKEN" with a token it gave is stored as panel-N.json and answered 200.
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Linq;
using System.Net;

namespace Portals
{
    static class Usage
    {
        static readonly ConcurrentDictionary<string, bool> Tokens = new ConcurrentDictionary<string, bool>();

        public static void Handle(HttpListenerContext context, string folder)
        {
            var request = context.Request;
            if (request.HttpMethod == "GET")
            {
                var keys = Path.Combine(folder, "keys.txt");
                var key = request.QueryString["authToken"];
                if (key == null || !File.Exists(keys) || !File.ReadAllLines(keys).Contains(key))
                {
                    Program.Reply(context, 200, "unauthorized");
                    return;
                }
                var token = Guid.NewGuid().ToString("N");
                Tokens[token] = true;
                Program.Reply(context, 200, "\"" + token + "\"", "application/json");
                return;
            }
            var authorization = request.Headers["Authorization"] ?? "";
            if (!authorization.StartsWith("Bearer ") || !Tokens.ContainsKey(authorization.Substring(7)))
            {
                Program.Reply(context, 401, "unauthorized");
                return;
            }
            lock (Tokens)
            {
                var number = Directory.GetFiles(folder, "panel-*.json").Length + 1;
                File.WriteAllText(Path.Combine(folder, "panel-" + number + ".json"), Program.Body(context));
            }
            Program.Reply(context, 200, "OK");
        }
    }
}
