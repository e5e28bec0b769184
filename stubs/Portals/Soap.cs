// SOAP 1.1 plumbing shared by the stand-in services: reads the operation element of a request and
// writes replies and faults. Elements are found by local name, whatever namespace a client uses.
using System.Linq;
using System.Net;
using System.Security;
using System.Xml;

namespace Portals
{
    static class Soap
    {
        const string Envelope = "http://schemas.xmlsoap.org/soap/envelope/";

        // The operation element: the first element inside the Body.
        public static XmlElement Request(HttpListenerContext context)
        {
            var document = new XmlDocument();
            document.LoadXml(Program.Body(context));
            var body = document.GetElementsByTagName("Body", Envelope)[0];
            return body.ChildNodes.OfType<XmlElement>().First();
        }

        public static string Text(XmlElement element, string name)
        {
            return element.SelectSingleNode(".//*[local-name()='" + name + "']")?.InnerText;
        }

        // content is the reply's inner XML without prefixes: it takes childNs, or else the operation's namespace.
        public static void Reply(HttpListenerContext context, string operation, string ns, string content, string childNs = null)
        {
            Program.Reply(context, 200, "<soap:Envelope xmlns:soap=\"" + Envelope + "\"><soap:Body><ns:" + operation + " xmlns:ns=\"" + ns
                + "\" xmlns=\"" + (childNs ?? ns) + "\">" + content + "</ns:" + operation + "></soap:Body></soap:Envelope>", "text/xml");
        }

        public static void Fault(HttpListenerContext context, string message)
        {
            Program.Reply(context, 500, "<soap:Envelope xmlns:soap=\"" + Envelope + "\"><soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>"
                + SecurityElement.Escape(message) + "</faultstring><detail><fault><message>" + SecurityElement.Escape(message)
                + "</message></fault></detail></soap:Fault></soap:Body></soap:Envelope>", "text/xml");
        }
    }
}
