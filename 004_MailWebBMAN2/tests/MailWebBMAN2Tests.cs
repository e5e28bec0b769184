/*
 * Points the shared MailPluginTests at MailWebBMAN2: the type names of its two services, the path
 * where quote and Synotia images are expected under Qdocs, and a mail file name of digits or dots,
 * then id, number and type joined by underscores.
 */
using Backend.Tests;

namespace MailWebBMAN2.Tests
{
    public class MailWebBMAN2Tests : MailPluginTests
    {
        protected override string Evbera => "MailWebBMAN2.EVBERAService2";
        protected override string Synotia => "MailWebBMAN2.SYNOTIAService2";
        protected override string[] QuotePhoto => new[] { "Qdocs", "Q100", "images", "Q100_7.jpg" };
        protected override string[] SynotiaImage => new[] { "Qdocs", "1234", "images", "1234_05.jpg" };
        protected override string MailFile(string id, string number, string type) => @"[0-9.]+_" + id + "_" + number + "_" + type + @"\.xml";
    }
}
