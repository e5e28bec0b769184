// Stand-in for Microsoft Web Services Enhancements 3 (Microsoft.Web.Services3), which no package
// registry serves: the members that 003 calls. A client protocol carries a request context whose
// security tokens go into each request as a WS-Security header, as WSE writes them.
using System.Collections.Generic;
using System.Web.Services.Protocols;
using System.Xml;

namespace Microsoft.Web.Services3
{
    public class WebServicesClientProtocol : SoapHttpClientProtocol
    {
        public SoapContext RequestSoapContext { get; } = new SoapContext();

        protected override XmlWriter GetWriterForMessage(SoapClientMessage message, int bufferSize)
        {
            var tokens = RequestSoapContext.Security.Tokens;
            if (tokens.Count > 0)
            {
                var document = new XmlDocument();
                var security = document.CreateElement("wsse", "Security", Security.Security.Namespace);
                foreach (var token in tokens) security.AppendChild(token.GetXml(document));
                message.Headers.Add(new SoapUnknownHeader { Element = security });
            }
            return base.GetWriterForMessage(message, bufferSize);
        }
    }

    public class SoapContext
    {
        public Security.Security Security { get; set; } = new Security.Security();
    }
}

namespace Microsoft.Web.Services3.Security
{
    public class Security
    {
        internal const string Namespace = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";

        public List<Tokens.UsernameToken> Tokens { get; } = new List<Tokens.UsernameToken>();
    }
}

namespace Microsoft.Web.Services3.Security.Tokens
{
    public enum PasswordOption { SendNone, SendHashed, SendPlainText }

    public class UsernameToken
    {
        readonly string username;
        readonly string password;

        public UsernameToken(string username, string password, PasswordOption passwordOption)
        {
            this.username = username;
            this.password = passwordOption == PasswordOption.SendNone ? null : password;
        }

        internal XmlElement GetXml(XmlDocument document)
        {
            var ns = Security.Namespace;
            var token = document.CreateElement("wsse", "UsernameToken", ns);
            token.AppendChild(document.CreateElement("wsse", "Username", ns)).InnerText = username;
            if (password != null)
            {
                var element = (XmlElement)token.AppendChild(document.CreateElement("wsse", "Password", ns));
                // SendHashed is written here like SendPlainText, as the plain password with no
                // Nonce or Created element, unlike WSE 3, which sends a SHA-1 digest for
                // SendHashed.
                element.SetAttribute("Type", "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-username-token-profile-1.0#PasswordText");
                element.InnerText = password;
            }
            return token;
        }
    }
}
