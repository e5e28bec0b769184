// Stand-in for the outside servers that the plug-ins talk to: one HTTP server on the loopback
// address, one file per service, each keeping what it serves and receives in its own sub-folder
// of the data folder. Start: mono Portals.exe [port] [data folder]
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace Portals
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var port = args.Length > 0 ? int.Parse(args[0]) : 8731;
            var dataFolder = Path.GetFullPath(args.Length > 1 ? args[1] : "data");
            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("Portals listening on http://127.0.0.1:" + port + "/");
            while (true)
            {
                var context = listener.GetContext();
                ThreadPool.QueueUserWorkItem(_ => Handle(context, dataFolder));
            }
        }

        // The first segment of the path names the service: /usage/..., /pnet/..., /orm/..., /audatex/..., /cyrodor/...
        static void Handle(HttpListenerContext context, string dataFolder)
        {
            var segments = context.Request.Url.Segments;
            var service = segments.Length > 1 ? segments[1].Trim('/').ToLowerInvariant() : "";
            var folder = Path.Combine(dataFolder, service);
            try
            {
                Directory.CreateDirectory(folder);
                switch (service)
                {
                    case "usage": Usage.Handle(context, folder); break;
                    case "pnet": Pnet.Handle(context, folder); break;
                    case "orm": Orm.Handle(context, folder); break;
                    case "audatex": Audatex.Handle(context, folder); break;
                    case "cyrodor": Cyrodor.Handle(context, folder); break;
                    default: Reply(context, 404, "no such service"); break;
                }
            }
            catch (Exception e)
            {
                Reply(context, 500, e.Message);
            }
        }

        public static string Body(HttpListenerContext context)
        {
            using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8)) return reader.ReadToEnd();
        }

        public static void Reply(HttpListenerContext context, int status, string body, string contentType = "text/plain")
        {
            var data = Encoding.UTF8.GetBytes(body);
            context.Response.StatusCode = status;
            context.Response.ContentType = contentType + "; charset=utf-8";
            context.Response.ContentLength64 = data.Length;
            context.Response.OutputStream.Write(data, 0, data.Length);
            context.Response.Close();
        }
    }
}
