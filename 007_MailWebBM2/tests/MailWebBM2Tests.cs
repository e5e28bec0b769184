/*
 * Points the shared MailPluginTests at MailWebBM2: its two services' type names and Qdocs image
 * paths. It keeps the base class's mail-file pattern.
 */
using Backend.Tests;

namespace MailWebBM2.Tests
{
    public class MailWebBM2Tests : MailPluginTests
    {
        protected override string Evbera => "MailWebBM2.EVBERAService2";
        protected override string Synotia => "MailWebBM2.SYNOTIAService2";
        protected override string[] QuotePhoto => new[] { "Qdocs", "Q100", "images", "Q100_7.jpg" };
        protected override string[] SynotiaImage => new[] { "Qdocs", "1234", "images", "1234_05.jpg" };
    }
}
