/*
 * Abstract xUnit base for the mail plug-in tests. Field initializers start a fresh Portal before
 * the constructor body builds a HostFolder, so the copied host config already points at that
 * portal's port. Each test seeds files in the portal's data folder (pnet, orm) or in the host's
 * EQComms folders. It then runs Host.exe once or more, chaining method calls with "+", and checks
 * both the printed output and the files left on each side. Subclasses supply the ProgIds and the
 * photo and image paths. Dispose deletes the host folder, then stops the portal and removes its
 * data.
 */
using System;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Xunit;

namespace Backend.Tests
{
    // The EVBERA and SYNOTIA plug-ins of a part as the host runs them: created by ProgId in
    // Host.exe, against the Portals stand-in. Each part names its plug-ins and where they take
    // the photos of outgoing quotes and the images of outgoing SYNOTIA mail.
    public abstract class MailPluginTests : IDisposable
    {
        protected abstract string Evbera { get; }
        protected abstract string Synotia { get; }
        /// <summary>
        /// Path parts under the host folder, passed to host.File, where the quote's photo must be
        /// put before SendMail runs.
        /// </summary>
        protected abstract string[] QuotePhoto { get; }
        /// <summary>
        /// Path parts under the host folder where the SYNOTIA image sent with Img_1234_5.xml must
        /// be put.
        /// </summary>
        protected abstract string[] SynotiaImage { get; }
        // The pattern of the Inbox file name of a mail.
        protected virtual string MailFile(string id, string number, string type) => id + "_quote" + number + "_" + type + @"\.xml";

        /// <summary>
        /// Login fragment embedded in every EVBERA outbox request written by EvberaSendMail.
        /// </summary>
        const string Credential = "<credential><userId>user</userId><password>pw</password></credential>";
        // A one-pixel JPEG.
        static readonly byte[] Jpeg = Convert.FromBase64String("/9j/4AAQSkZJRgABAQEASABIAAD/2wBDAP//////////////////////////////////////////////////////////////////////////////////////wgALCAABAAEBAREA/8QAFBABAAAAAAAAAAAAAAAAAAAAAP/aAAgBAQABPxA=");
        readonly Portal portal = new Portal();
        readonly HostFolder host;

        protected MailPluginTests() { host = new HostFolder(portal); }

        public void Dispose()
        {
            host.Dispose();
            portal.Dispose();
        }

        [Fact]
        public void EvberaGetMailsSavesEachMailWithItsPhotosAndDeletesIt()
        {
            // M1's photo is named from its request number 55, version 1 and image id 7, the same
            // name the Inbox is later expected to hold.
            File.WriteAllText(portal.File("pnet", "mail", "M1_QREQ.xml"), "<quoteRequestNumber>55</quoteRequestNumber><quoteRequestVersionNumber>1</quoteRequestVersionNumber><quoteRequestImageIds><quoteRequestImageId>7</quoteRequestImageId></quoteRequestImageIds>");
            File.WriteAllText(portal.File("pnet", "mail", "M2_QTDL.xml"), "<pnetQuoteNumber>77</pnetQuoteNumber>");
            File.WriteAllBytes(portal.File("pnet", "photos", "55_1_7.jpg"), Jpeg);

            // Each "+" starts another call in the same Host.exe process; the expected output lists
            // each call with its arguments and its indented result, and GetMails prints how many
            // mails it saved.
            var output = host.Run(Evbera, "SetCredentials", "user", "pw", "+", "GetMails", "+", "GetConnection", "user", "pw");

            Assert.Equal("SetCredentials user pw:\n  (Nothing)\nGetMails:\n  2\nGetConnection user pw:\n  user\n", output);
            // The empty last part makes the path the Inbox folder itself, and host.File creates
            // it, so Directory.GetFiles cannot fail on a missing folder.
            var inbox = host.File("EQComms", "EVBERA", "Inbox", "");
            // With the default MailFile this is the anchored pattern M1_quote55_QREQ\.xml: QREQ
            // mails take quoteRequestNumber, and QTDL mails take pnetQuoteNumber (77 for M2).
            Assert.Contains("<quoteRequestNumber>55</quoteRequestNumber>", File.ReadAllText(Saved(inbox, MailFile("M1", "55", "QREQ"))));
            Saved(inbox, MailFile("M2", "77", "QTDL"));
            Assert.Equal(new byte[] { 0xFF, 0xD8 }, File.ReadAllBytes(Path.Combine(inbox, "55_1_7.jpg")).Take(2));
            // Fetched mails are removed from the portal's mail folder.
            Assert.Empty(Directory.GetFiles(Path.Combine(portal.Data, "pnet", "mail")));

            // With skipDelete set in the host's config, a fetched mail stays on the portal.
            File.WriteAllText(portal.File("pnet", "mail", "M3_QTDL.xml"), "<pnetQuoteNumber>78</pnetQuoteNumber>");
            var config = host.File("Host.exe.config");
            // Inserts an appSettings section just before the config's closing tag, so the next run
            // reads skipDelete.
            File.WriteAllText(config, File.ReadAllText(config).Replace("</configuration>", "<appSettings><add key=\"skipDelete\" value=\"true\" /></appSettings></configuration>"));
            // Only M3 is left on the portal, since M1 and M2 were deleted by the first run, so
            // GetMails prints 1.
            Assert.EndsWith("GetMails:\n  1\n", host.Run(Evbera, "SetCredentials", "user", "pw", "+", "GetMails"));
            Saved(inbox, MailFile("M3", "78", "QTDL"));
            Assert.True(File.Exists(portal.File("pnet", "mail", "M3_QTDL.xml")));
        }

        /// <summary>
        /// Assert.Single passes only when exactly one file in the folder has a whole name matching
        /// the pattern, and returns that file's path.
        /// </summary>
        static string Saved(string folder, string pattern) =>
            Assert.Single(Directory.GetFiles(folder), f => Regex.IsMatch(Path.GetFileName(f), "^" + pattern + "$"));

        [Fact]
        public void EvberaSendMailSubmitsQuoteWithPhotosRepairStatusAndTaxInvoice()
        {
            File.WriteAllText(host.File("EQComms", "EVBERA", "Outbox", "Q100_55.xml"), "<submitQuote>" + Credential + "<quoteRequestNumber>55</quoteRequestNumber><imageCount>1</imageCount></submitQuote>");
            // The .txt beside a quote lists its photo file names, one per CRLF-ended line.
            File.WriteAllText(host.File("EQComms", "EVBERA", "Outbox", "Q100.txt"), "Q100_7.jpg\r\n");
            File.WriteAllBytes(host.File(QuotePhoto), Jpeg);
            File.WriteAllText(host.File("EQComms", "EVBERA", "Outbox", "COMP_55.xml"), "<updateRepairStatus>" + Credential + "<pnetQuoteNumber>1</pnetQuoteNumber></updateRepairStatus>");
            File.WriteAllText(host.File("EQComms", "EVBERA", "Outbox", "Inv_55.xml"), "<SubmitTaxInvoice>" + Credential + "<taxInvoiceNumber>T9</taxInvoiceNumber></SubmitTaxInvoice>");

            Assert.EndsWith("SendMail:\n  (Nothing)\n", host.Run(Evbera, "SetCredentials", "user", "pw", "+", "SendMail"));

            // Each sent outbox file leaves a Sent_ or SentInv_ file named after it, holding the
            // portal's answer.
            Assert.Equal("1_0", File.ReadAllText(host.File("EQComms", "EVBERA", "Sent_Q100_55.xml")));
            Assert.Equal("0 - Tax invoice T9 received", File.ReadAllText(host.File("EQComms", "EVBERA", "SentInv_Inv_55.xml")));
            // The portal numbers each kind of submission from 1, so the first quote, status and
            // invoice are all stored as 1.xml.
            Assert.Contains("<quoteRequestNumber>55</quoteRequestNumber>", File.ReadAllText(portal.File("pnet", "quotes", "1.xml")));
            // The photo Q100_7.jpg listed in Q100.txt arrives stored under the quote's number as
            // 7.jpg.
            Assert.True(File.Exists(portal.File("pnet", "quotes", "1", "7.jpg")));
            Assert.Contains("<pnetQuoteNumber>1</pnetQuoteNumber>", File.ReadAllText(portal.File("pnet", "statuses", "1.xml")));
            Assert.Contains("<taxInvoiceNumber>T9</taxInvoiceNumber>", File.ReadAllText(portal.File("pnet", "invoices", "1.xml")));
        }

        [Fact]
        public void SynotiaConnectsGetsMessagesAndImagesAndSendsQuotesAndImages()
        {
            File.WriteAllText(portal.File("orm", "xml", "m1.xml"), "<QML_Quote><QuoteNo>1234</QuoteNo><MessageNo>7</MessageNo></QML_Quote>");
            File.WriteAllText(portal.File("orm", "images", "i1.xml"), "<QML_Image><QuoteNo>1234</QuoteNo><ImageNo>3</ImageNo></QML_Image>");
            File.WriteAllBytes(portal.File("orm", "images", "i1.jpg"), Jpeg);
            File.WriteAllText(host.File("EQComms", "SYNOTIA", "Outbox", "Q_1234.xml"), "<QML_Quote><QuoteNo>1234</QuoteNo></QML_Quote>");
            File.WriteAllText(host.File("EQComms", "SYNOTIA", "Outbox", "Img_1234_5.xml"), "<QML_ImageInfo><QuoteNo>1234</QuoteNo></QML_ImageInfo>");
            File.WriteAllBytes(host.File(SynotiaImage), Jpeg);

            // Here GetConnection runs before SetCredentials, and every call still gives a result.
            var output = host.Run(Synotia, "GetConnection", "u", "p", "+", "SetCredentials", "u", "p", "+", "GetMails", "+", "SendMail");

            Assert.Equal("GetConnection u p:\n  Connected as u\nSetCredentials u p:\n  (Nothing)\nGetMails:\n  1\nSendMail:\n  (Nothing)\n", output);
            var inbox = host.File("EQComms", "SYNOTIA", "Inbox", "");
            // The Inbox name starts with QuoteNo 1234 and MessageNo 7 of the fetched message.
            Assert.Single(Directory.GetFiles(inbox, "1234_7*.xml"));
            // Images go to an images subfolder, named from QuoteNo 1234 and ImageNo 3.
            Assert.True(File.Exists(Path.Combine(inbox, "images", "1234_3.jpg")));
            Assert.True(File.Exists(host.File("EQComms", "SYNOTIA", "sent", "Q_1234.xml")));
            // Both outbox files leave the Outbox after sending; the quote is kept under sent.
            Assert.Empty(Directory.GetFiles(host.File("EQComms", "SYNOTIA", "Outbox", "")));
            Assert.Equal(3, Directory.GetFiles(portal.File("orm", "received", "")).Length);
        }

        [Fact]
        public void MailNeedsCredentialsAndARefusedOneLeavesAFaultFile()
        {
            // Each Run is a new Host.exe process, and neither run calls SetCredentials first.
            Assert.Contains("GetMails:\n  error: Credentials must be set prior to calling this method.", host.Run(Evbera, "GetMails"));
            Assert.Contains("SendMail:\n  error: Credentials must be set prior to calling this method.", host.Run(Synotia, "SendMail"));

            // The portal refuses empty credentials; GetMails reports a generic error, and the
            // portal's fault text is kept in a fault file.
            Assert.Contains("error: Unable to read mails.", host.Run(Evbera, "SetCredentials", "", "", "+", "GetMails"));
            Assert.Contains("Invalid credential", File.ReadAllText(Assert.Single(Directory.GetFiles(host.File("EQComms", "EVBERA", ""), "fault_*_getMails.xml"))));
        }

        [Fact]
        public void AnEmptyMailboxGivesNothing()
        {
            // No mail files are seeded, so GetMails prints 0 and no Inbox file is written.
            Assert.Equal("SetCredentials u p:\n  (Nothing)\nGetMails:\n  0\n", host.Run(Evbera, "SetCredentials", "u", "p", "+", "GetMails"));
            Assert.Empty(Directory.GetFiles(host.File("EQComms", "EVBERA", "Inbox", "")));
        }
    }
}
