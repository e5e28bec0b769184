// Stand-in for the ORM service behind SYNOTIA (SOAP RPC/encoded). Its folder holds what it serves:
// xml/<name>.xml messages for getXML, images/<name>.jpg with <name>.xml for getImage, and
// acks/<name>.txt for getAcknowledgement, each removed when acknowledged by its name. What it
// receives is kept in received/ under a new identifier, and each receipt that names its quote
// (QuoteNo) queues an acknowledgement: the insurer takes up no other.
// Like the real service it asks for HTTP Basic credentials.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Security;
using System.Text;
using System.Xml;

namespace Portals
{
    static class Orm
    {
        public static void Handle(HttpListenerContext context, string folder)
        {
            var authorization = context.Request.Headers["Authorization"] ?? "";
            if (!authorization.StartsWith("Basic "))
            {
                context.Response.AddHeader("WWW-Authenticate", "Basic realm=\"ORM\"");
                Program.Reply(context, 401, "unauthorized");
                return;
            }
            var user = Encoding.UTF8.GetString(Convert.FromBase64String(authorization.Substring(6))).Split(':')[0];
            var request = Soap.Request(context);
            var operation = request.LocalName;
            string Report(string id, int status, string error = "", string more = "") =>
                "<" + operation + "Return><uniqueIdentifier>" + id + "</uniqueIdentifier><transactionStatus>" + status
                + "</transactionStatus><errorMessage>" + SecurityElement.Escape(error) + "</errorMessage>" + more + "</" + operation + "Return>";
            string reply;
            lock (typeof(Orm))
            {
                switch (operation)
                {
                    case "testConnection":
                        reply = "<testConnectionReturn>Connected as " + SecurityElement.Escape(user) + "</testConnectionReturn>";
                        break;
                    case "getXML":
                    case "getImage":
                    case "getAcknowledgement":
                        var kind = operation == "getXML" ? "xml" : operation == "getImage" ? "images" : "acks";
                        var next = Directory.CreateDirectory(Path.Combine(folder, kind)).GetFiles(kind == "acks" ? "*.txt" : "*.xml").OrderBy(f => f.Name).FirstOrDefault();
                        if (next == null) { reply = Report("", -1); break; }
                        var id = Path.GetFileNameWithoutExtension(next.Name);
                        var more = kind == "acks" ? "" : "<xml>" + SecurityElement.Escape(File.ReadAllText(next.FullName)) + "</xml>";
                        if (kind == "images") more += "<image>" + Convert.ToBase64String(File.ReadAllBytes(Path.ChangeExtension(next.FullName, ".jpg"))) + "</image>";
                        reply = Report(id, 0, "", more);
                        break;
                    case "ackXML":
                    case "ackImage":
                    case "ackAcknowledgement":
                        var uniqueId = Soap.Text(request, "uniqueId");
                        var queue = Path.Combine(folder, operation == "ackXML" ? "xml" : operation == "ackImage" ? "images" : "acks");
                        var done = Directory.Exists(queue) ? Directory.GetFiles(queue, uniqueId + ".*") : new string[0];
                        foreach (var file in done) File.Delete(file);
                        reply = done.Length > 0 ? Report(uniqueId, 0) : Report(uniqueId, 5001, "Cannot get acknowledgement");
                        break;
                    default: // sendXML, sendImage
                        var xml = Soap.Text(request, "xml");
                        var message = new XmlDocument();
                        try { message.LoadXml(xml); }
                        catch (XmlException e) { reply = Report("", 1, "Invalid XML: " + e.Message); break; }
                        var received = Guid.NewGuid().ToString("N");
                        var target = Directory.CreateDirectory(Path.Combine(folder, "received")).FullName;
                        File.WriteAllText(Path.Combine(target, received + ".xml"), xml);
                        if (operation == "sendImage") File.WriteAllBytes(Path.Combine(target, received + ".jpg"), Convert.FromBase64String(Soap.Text(request, "image")));
                        if (message.SelectSingleNode("//*[local-name()='QuoteNo']") != null)
                            File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(folder, "acks")).FullName, received + ".txt"), operation);
                        reply = Report(received, 0);
                        break;
                }
            }
            Soap.Reply(context, operation + "Response", request.NamespaceURI, reply, "");
        }
    }
}
