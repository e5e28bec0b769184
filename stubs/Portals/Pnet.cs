// Stand-in for the PNET portal's Quote4 and TaxInvoice2 services (SOAP document/literal). Its folder
// holds the mail it serves, mail/<messageId>_<TYPE>.xml (the inner XML of the reply to that mail's
// get operation), and photos/<quoteRequestNumber>_<version>_<imageId>.jpg; what it receives is
// numbered and kept: quotes/<n>.xml with their photos in quotes/<n>/, statuses/<n>.xml and
// invoices/<n>.xml; each mail's get request is kept as received/<messageId>_<operation>.xml. A
// quote that announces images stays Draft until they have all arrived.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Xml;

namespace Portals
{
    static class Pnet
    {
        // The get operations that serve each mail type.
        static readonly Dictionary<string, string[]> Operations = new Dictionary<string, string[]>
        {
            ["QREQ"] = new[] { "getQuoteRequest" }, ["QMQR"] = new[] { "getQuoteRequest", "getQuote" },
            ["ADQT"] = new[] { "getAdjustedQuote" }, ["AUQT"] = new[] { "getAuthorisedQuote" }, ["EWAP"] = new[] { "getAuthorisedQuote" },
            ["ARES"] = new[] { "getAssmntResult" }, ["RRQT"] = new[] { "getReqForRevQte" }, ["QRCN"] = new[] { "getQRCancellation" },
            ["QTDL"] = new[] { "getQuoteDeletion" }, ["BACA"] = new[] { "getBackoutAssmnt" }, ["MANQ"] = new[] { "getQuote" },
            ["BCQR"] = new[] { "getBackoutCancelledQR" },
        };

        public static void Handle(HttpListenerContext context, string folder)
        {
            var request = Soap.Request(context);
            var operation = request.LocalName;
            var ns = request.NamespaceURI;
            // The content of a reply takes the namespace that the service's schema gives it: Quote4
            // keeps its messages in the operation's namespace and the mail list in the suncorp one,
            // Quote4_1 keeps all of them in the suncorp one, and TaxInvoice2's are unqualified.
            var childNs = ns.Contains("taxinvoice") ? "" : operation == "getMails" || ns.Contains("quote4_1") ? ns.Replace("solvatra", "suncorp") : ns;
            if (string.IsNullOrEmpty(Soap.Text(request, "userId")) || string.IsNullOrEmpty(Soap.Text(request, "password")))
            {
                Soap.Fault(context, "Invalid credential");
                return;
            }
            var mailFolder = Directory.CreateDirectory(Path.Combine(folder, "mail")).FullName;
            var messageId = Soap.Text(request, "messageId");
            var mail = Directory.GetFiles(mailFolder, "*.xml").OrderBy(f => f)
                .Select(f => new { File = f, Name = Path.GetFileNameWithoutExtension(f) })
                .Select(m => new { m.File, Id = m.Name.Substring(0, m.Name.LastIndexOf('_')), Type = m.Name.Substring(m.Name.LastIndexOf('_') + 1) })
                .ToList();
            var message = mail.FirstOrDefault(m => m.Id == messageId);
            string reply = "";
            switch (operation)
            {
                case "getMails":
                    reply = "<mails>" + string.Concat(mail.Select(m => "<mail><messageId>" + m.Id + "</messageId><mailType>" + m.Type + "</mailType></mail>")) + "</mails>";
                    break;
                case "deleteMail":
                    if (message == null) { Soap.Fault(context, "No mail " + messageId); return; }
                    File.Delete(message.File);
                    break;
                case "getPhoto":
                    var photo = Path.Combine(folder, "photos", Soap.Text(request, "quoteRequestNumber") + "_" + Soap.Text(request, "quoteRequestVersionNumber") + "_" + Soap.Text(request, "quoteRequestImageId") + ".jpg");
                    if (!File.Exists(photo)) { Soap.Fault(context, "No photo " + Path.GetFileName(photo)); return; }
                    reply = "<image>" + Convert.ToBase64String(File.ReadAllBytes(photo)) + "</image>";
                    break;
                case "submitQuote":
                    var number = Store(folder, "quotes", request);
                    reply = "<pnetQuoteNumber>" + number + "</pnetQuoteNumber><quoteSubmissionStatus>" + Status(folder, number) + "</quoteSubmissionStatus>";
                    break;
                case "submitPhoto":
                    var quote = Soap.Text(request, "pnetQuoteNumber");
                    if (!File.Exists(Path.Combine(folder, "quotes", quote + ".xml"))) { Soap.Fault(context, "No quote " + quote); return; }
                    var photos = Directory.CreateDirectory(Path.Combine(folder, "quotes", quote)).FullName;
                    File.WriteAllBytes(Path.Combine(photos, Soap.Text(request, "quoteImageId") + ".jpg"), Convert.FromBase64String(Soap.Text(request, "image")));
                    reply = "<quoteSubmissionStatus>" + Status(folder, quote) + "</quoteSubmissionStatus>";
                    break;
                case "updateRepairStatus":
                    Store(folder, "statuses", request);
                    break;
                case "SubmitTaxInvoice":
                    Store(folder, "invoices", request);
                    reply = "<taxInvoiceNumber>" + Soap.Text(request, "taxInvoiceNumber") + "</taxInvoiceNumber><taxInvoiceDate>" + DateTime.Today.ToString("yyyy-MM-dd")
                        + "</taxInvoiceDate><responseStatus><code>0</code><description>Tax invoice " + Soap.Text(request, "taxInvoiceNumber") + " received</description></responseStatus>";
                    break;
                default:
                    if (message == null) { Soap.Fault(context, "No mail " + messageId); return; }
                    if (!Operations[message.Type].Contains(operation)) { Soap.Fault(context, "Mail " + messageId + " is a " + message.Type); return; }
                    File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(folder, "received")).FullName, messageId + "_" + operation + ".xml"), request.OuterXml);
                    reply = File.ReadAllText(message.File);
                    break;
            }
            Soap.Reply(context, operation + "Response", ns, reply, childNs);
        }

        static string Store(string folder, string kind, XmlElement request)
        {
            lock (Operations)
            {
                var target = Directory.CreateDirectory(Path.Combine(folder, kind)).FullName;
                var number = (Directory.GetFiles(target, "*.xml").Length + 1).ToString();
                File.WriteAllText(Path.Combine(target, number + ".xml"), request.OuterXml);
                return number;
            }
        }

        static string Status(string folder, string quote)
        {
            var document = new XmlDocument();
            document.Load(Path.Combine(folder, "quotes", quote + ".xml"));
            int.TryParse(Soap.Text(document.DocumentElement, "imageCount"), out var images);
            var photos = Path.Combine(folder, "quotes", quote);
            var received = Directory.Exists(photos) ? Directory.GetFiles(photos).Length : 0;
            return received < images ? "Draft" : "Submitted";
        }
    }
}
