// Stand-in for the Audatex BMS service (SOAP document/literal). Its folder holds what it serves,
// each file the inner XML of one element and named by the quote's display name, or its quote
// request number when the request gives no display name: tasks/<taskId>.xml (a task),
// quotes/<name>.xml (a quote body), claims/<name>.xml and vehicles/<name>.xml, and attachments as
// files/<name>/<attachmentId>.<extension>. Submitted lines, and a quote's final submitQuote, are kept
// in received/<name>/<operation>.xml and answered with the lines received (a list with none is left
// out); submitted files join the attachments.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Xml;

namespace Portals
{
    static class Audatex
    {
        public static void Handle(HttpListenerContext context, string folder)
        {
            var request = Soap.Request(context);
            var operation = request.LocalName.Replace("Request", "");
            var name = Soap.Text(request, "displayName") ?? Soap.Text(request, "quoteRequestNumber");
            string File(string kind) => Path.Combine(folder, kind, name + ".xml");
            string Element(XmlElement parent, string local) =>
                parent.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == local && e.HasChildNodes).Select(e => e.OuterXml).FirstOrDefault() ?? "";
            string reply;
            if (name == null && operation != "getTaskList") { Refuse(context, request, "No quote request or display name"); return; }
            switch (operation)
            {
                case "getTaskList":
                    // A filter such as displayName="ABC1" keeps the tasks whose fields have those values.
                    var wanted = Regex.Matches(Soap.Text(request, "filter") ?? "", "(\\w+)\\s*=\\s*\"([^\"]*)\"").Cast<Match>();
                    var tasks = Directory.CreateDirectory(Path.Combine(folder, "tasks")).GetFiles("*.xml").OrderBy(f => f.Name)
                        .Select(f => System.IO.File.ReadAllText(f.FullName))
                        .Where(task => wanted.All(w => Regex.IsMatch(task, "<" + w.Groups[1].Value + ">" + Regex.Escape(w.Groups[2].Value) + "</")));
                    reply = "<taskList>" + string.Concat(tasks.Select(t => "<task>" + t + "</task>")) + "</taskList>";
                    break;
                case "downloadQuote":
                    if (!System.IO.File.Exists(File("quotes"))) { Refuse(context, request, "No quote " + name); return; }
                    reply = "<quoteBody>" + System.IO.File.ReadAllText(File("quotes")) + "</quoteBody>";
                    break;
                case "getClaimInfo":
                case "getVehicleInfo":
                    var kind = operation == "getClaimInfo" ? "claim" : "vehicle";
                    if (!System.IO.File.Exists(File(kind + "s"))) { Refuse(context, request, "No " + kind + " " + name); return; }
                    reply = "<" + kind + ">" + System.IO.File.ReadAllText(File(kind + "s")) + "</" + kind + ">";
                    break;
                case "getFileList":
                case "downloadFile":
                    var attachments = Directory.CreateDirectory(Path.Combine(folder, "files", name)).GetFiles();
                    var id = Soap.Text(request, "attachmentId");
                    var chosen = attachments.Where(f => operation == "getFileList" || Path.GetFileNameWithoutExtension(f.Name) == id).ToList();
                    if (operation == "downloadFile" && chosen.Count == 0) { Refuse(context, request, "No attachment " + id); return; }
                    var items = chosen.Select(f => "<attachmentId>" + Path.GetFileNameWithoutExtension(f.Name) + "</attachmentId><bytesCount>" + f.Length
                        + "</bytesCount><fileName>" + f.Name + "</fileName><fileExtension>" + f.Extension.TrimStart('.') + "</fileExtension>"
                        + (operation == "downloadFile" ? "<attachment>" + Convert.ToBase64String(System.IO.File.ReadAllBytes(f.FullName)) + "</attachment>" : ""));
                    reply = operation == "getFileList" ? "<attachmentList>" + string.Concat(items.Select(a => "<attachment>" + a + "</attachment>")) + "</attachmentList>"
                        : "<attachment>" + items.Single() + "</attachment>";
                    break;
                case "submitFile":
                    var attachment = (XmlElement)request.SelectSingleNode("*[local-name()='attachment']");
                    var files = Directory.CreateDirectory(Path.Combine(folder, "files", name)).FullName;
                    var newId = (Directory.GetFiles(files).Length + 1).ToString();
                    System.IO.File.WriteAllBytes(Path.Combine(files, newId + "." + Soap.Text(attachment, "fileExtension")), Convert.FromBase64String(Soap.Text(attachment, "attachment") ?? ""));
                    reply = "<attachment><attachmentId>" + newId + "</attachmentId></attachment>";
                    break;
                default: // submitParts, submitLabour, submitPaint, submitSublets, submitQuote: the lines are kept and sent back
                    var received = Directory.CreateDirectory(Path.Combine(folder, "received", name)).FullName;
                    System.IO.File.WriteAllText(Path.Combine(received, operation + ".xml"), request.OuterXml);
                    reply = string.Concat(new[] { "audaNetParts", "nonAudaNetParts", "labours", "paints", "sublets" }.Select(list => Element(request, list)));
                    break;
            }
            Soap.Reply(context, operation + "Response", request.NamespaceURI,
                "<serviceResponse><Code>0</Code><Severity>0</Severity><Message>OK</Message></serviceResponse>" + Strip(reply));
        }

        // The reply's content is written without prefixes, so it takes the service's namespace.
        static string Strip(string xml) => Regex.Replace(xml, "(</?)\\w+:|\\s+xmlns(:\\w+)?=\"[^\"]*\"", "$1");

        // The service answers a request it cannot serve with an error in its serviceResponse.
        static void Refuse(HttpListenerContext context, XmlElement request, string message)
        {
            Soap.Reply(context, request.LocalName.Replace("Request", "Response"), request.NamespaceURI,
                "<serviceResponse><Code>E100</Code><Severity>2</Severity><Message>" + System.Security.SecurityElement.Escape(message) + "</Message></serviceResponse>");
        }
    }
}
