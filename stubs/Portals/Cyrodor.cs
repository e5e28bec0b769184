// Stand-in for the CYRODOR vehicle-data service (SOAP document/literal, wrapped). Its folder holds
// what it serves, each file the content of one reply, named after the operation and its arguments:
// GetMakeList.xml, GetModelList_<make>_<year>.xml, GetYearList_<make>_<model>.xml,
// GetModelVariantList_<make>_<model>_<year>.xml, GetVehicleDescription_<NVIC>.xml,
// GetOperationTimeList_<NVIC>.xml, GetCrashList.xml, GetSundryItems.xml and
// GetVehicleSundryItems_<variant>.xml; rates.txt holds repair=, paintLoading=, paintAdditional=
// (per hour) and paint.<code>= lines. registerUser issues a login kept in users.txt; the other
// calls need the WS-Security token of such a login, and a login listed in expired.txt gets
// fault 310 and is refused access. Access checks are logged in access.txt, jobs kept in jobs/.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security;
using System.Xml;

namespace Portals
{
    static class Cyrodor
    {
        const string Types = "java:cyrodor";

        public static void Handle(HttpListenerContext context, string folder)
        {
            var request = Soap.Request(context);
            var operation = request.LocalName;
            var arguments = request.ChildNodes.OfType<XmlElement>().Select(e => e.InnerText).ToArray();
            var users = Path.Combine(folder, "users.txt");
            string Lines(string file) => File.Exists(Path.Combine(folder, file)) ? File.ReadAllText(Path.Combine(folder, file)) : "";
            string reply;
            if (operation == "registerUser")
            {
                lock (typeof(Cyrodor))
                {
                    var login = "user" + (Lines("users.txt").Split('\n').Count(l => l.Length > 0) + 1);
                    var password = Guid.NewGuid().ToString("N").Substring(0, 12);
                    File.AppendAllText(users, login + ":" + password + "\n");
                    reply = "<login>" + login + "</login><password>" + password + "</password>";
                }
                Reply(context, request, reply, false);
                return;
            }
            var header = (XmlElement)request.OwnerDocument.SelectSingleNode("//*[local-name()='UsernameToken']");
            var user = header == null ? null : Soap.Text(header, "Username") + ":" + Soap.Text(header, "Password");
            if (user == null || !Lines("users.txt").Split('\n').Contains(user)) { Fault(context, "300", "Unknown user"); return; }
            var expired = Lines("expired.txt").Split('\n').Contains(user.Split(':')[0]);
            if (expired && operation != "validateAccess") { Fault(context, "310", "Account expired"); return; }
            var rates = Lines("rates.txt").Split('\n').Where(l => l.Contains('=')).ToDictionary(l => l.Split('=')[0].Trim(), l => double.Parse(l.Split('=')[1], CultureInfo.InvariantCulture));
            double Hours() => double.Parse(arguments[0], CultureInfo.InvariantCulture);
            string Number(double value) => value.ToString(CultureInfo.InvariantCulture);
            switch (operation)
            {
                case "validateAccess":
                    File.AppendAllText(Path.Combine(folder, "access.txt"), user.Split(':')[0] + " " + Soap.Text(request, "cpuId") + " " + Soap.Text(request, "machineName") + "\n");
                    reply = "<accessGranted>" + (!expired).ToString().ToLowerInvariant() + "</accessGranted>";
                    break;
                case "GetRepair": reply = Number(Hours() * rates["repair"]); break;
                case "GetPaintLoading": reply = Number(Hours() * rates["paintLoading"]); break;
                case "GetPaintAdditional": reply = Number(Hours() * rates["paintAdditional"]); break;
                case "GetPaintRate": reply = Number(rates.TryGetValue("paint." + arguments[0], out var rate) ? rate : 0); break;
                case "IsNewCrashListAvailable":
                case "IsNewSundryItemsListAvailable":
                    var list = new XmlDocument();
                    list.LoadXml("<list>" + Lines(operation == "IsNewCrashListAvailable" ? "GetCrashList.xml" : "GetSundryItems.xml") + "</list>");
                    reply = (int.Parse(list.SelectSingleNode("/list/version")?.InnerText ?? "0") > int.Parse(arguments[0])).ToString().ToLowerInvariant();
                    break;
                case "GetCYRODORJobID":
                    lock (typeof(Cyrodor))
                    {
                        var jobs = Directory.CreateDirectory(Path.Combine(folder, "jobs")).FullName;
                        var id = "CYR" + (Directory.GetFiles(jobs).Length + 1);
                        File.WriteAllText(Path.Combine(jobs, id + ".xml"), request.OuterXml);
                        reply = id;
                    }
                    break;
                default:
                    var file = Path.Combine(folder, string.Join("_", new[] { operation }.Concat(arguments)) + ".xml");
                    if (!File.Exists(file)) { Fault(context, "404", "Nothing for " + Path.GetFileNameWithoutExtension(file)); return; }
                    Reply(context, request, File.ReadAllText(file), operation.EndsWith("List") && operation != "GetCrashList" && operation != "GetSundryItems" || operation == "GetVehicleSundryItems");
                    return;
            }
            Reply(context, request, reply, false);
        }

        // The return element and the items of a returned array take the service's namespace, the
        // fields of the data types java:cyrodor.
        static void Reply(HttpListenerContext context, XmlElement request, string content, bool array)
        {
            var ns = request.NamespaceURI;
            var document = new XmlDocument();
            document.LoadXml("<ns:return xmlns:ns=\"" + ns + "\" xmlns=\"" + Types + "\">" + content + "</ns:return>");
            if (array)
                foreach (var item in document.DocumentElement.ChildNodes.OfType<XmlElement>().ToList())
                {
                    var renamed = document.CreateElement("ns", item.LocalName, ns);
                    while (item.HasChildNodes) renamed.AppendChild(item.FirstChild);
                    document.DocumentElement.ReplaceChild(renamed, item);
                }
            Soap.Reply(context, request.LocalName + "Response", ns, document.DocumentElement.OuterXml);
        }

        static void Fault(HttpListenerContext context, string code, string message)
        {
            Program.Reply(context, 500, "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body><soap:Fault><faultcode>" + code
                + "</faultcode><faultstring>" + SecurityElement.Escape(message) + "</faultstring></soap:Fault></soap:Body></soap:Envelope>", "text/xml");
        }
    }
}
