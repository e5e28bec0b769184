/*
 * Points the shared MailPluginTests at MailWebBM. Here quote and Synotia images are expected
 * directly inside one images folder, and the base mail-file pattern applies.
 */
using Backend.Tests;

namespace MailWebBM.Tests
{
    public class MailWebBMTests : MailPluginTests
    {
        protected override string Evbera => "MailWebBM.EVBERAService";
        protected override string Synotia => "MailWebBM.SYNOTIAService";
        protected override string[] QuotePhoto => new[] { "images", "Q100_7.jpg" };
        protected override string[] SynotiaImage => new[] { "images", "1234_05.jpg" };
    }
}
