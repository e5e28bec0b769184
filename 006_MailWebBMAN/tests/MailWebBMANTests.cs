/*
 * Points the shared MailPluginTests at MailWebBMAN. It matches the BMAN2 setup except for the
 * unsuffixed service names and images placed under an images/<id>/images folder rather than Qdocs.
 */
using Backend.Tests;

namespace MailWebBMAN.Tests
{
    public class MailWebBMANTests : MailPluginTests
    {
        protected override string Evbera => "MailWebBMAN.EVBERAService";
        protected override string Synotia => "MailWebBMAN.SYNOTIAService";
        protected override string[] QuotePhoto => new[] { "images", "Q100", "images", "Q100_7.jpg" };
        protected override string[] SynotiaImage => new[] { "images", "1234", "images", "1234_05.jpg" };
        protected override string MailFile(string id, string number, string type) => @"[0-9.]+_" + id + "_" + number + "_" + type + @"\.xml";
    }
}
