/*
 * Calls SendDatatoServerServices directly against seeded databases and a Portal that serves a
 * usage endpoint. The constructor writes the accepted key, seeds company, quote, order and comms
 * settings, and points BMSettings at the portal. Tests then read the posted panel files and the
 * BMSettings row to see what was sent and logged. Settings can be called again inside a test to
 * swap the key or the port before a send.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Backend.Tests;
using BusinessManagerDatabase.Tests;
using Xunit;

namespace SendDatatoServer.Tests
{
    public class SendDatatoServerTests : IDisposable
    {
        readonly Portal portal = new Portal();
        readonly string usage;
        int port => portal.Port;

        public SendDatatoServerTests()
        {
            // The usage folder is taken from the path the portal gives for one of its files. Files
            // written there, keys.txt in, panel-*.json out, are what the endpoint reads and
            // writes.
            usage = Path.GetDirectoryName(portal.File("usage", "keys.txt"));
            File.WriteAllText(Path.Combine(usage, "keys.txt"), "key-1\n");
            var now = DateTime.Now;
            Databases.Make("Bpsystem", "INSERT INTO CompanyOpts (CompId, CompName) VALUES ('ACME', 'Acme Repairs');");
            // One quote is dated this month and one last month, giving QuoteCount 1. Both orders
            // fall in this month, the 1st and today, giving PoCount 2.
            Databases.Make("EQ", $"INSERT INTO QuoteHeader VALUES ('{now:yyyy-MM}-01 00:00:00'), ('{now.AddMonths(-1):yyyy-MM}-20 00:00:00');");
            Databases.Make("PO", $"INSERT INTO Orders VALUES ('{now:yyyy-MM}-01 00:00:00'), ('{now:yyyy-MM-dd} 00:00:00');");
            Settings("key-1", port);
        }

        public void Dispose() => portal.Dispose();

        /// <summary>
        /// Binds port 0 so the system picks a free port, then releases it. Nothing is left
        /// listening there, which makes the server unreachable.
        /// </summary>
        static int FreePort()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        static void Settings(string key, int port)
        {
            Databases.Make("MelneroUser",
                "INSERT INTO CommsPartners (Partner, Enabled, CompanyCode, Address, Username, Password, ProxyPort, ProxyUsername, Debug) " +
                $"VALUES ('BMSettings', 1, 'acme', 'http://127.0.0.1:{port}/usage/', 'token', '{key}', 0, 'panel', 0), ('Audanet', 0, '', '', '', '', 0, '', 0), ('IAG', 1, '', '', '', '', 0, '', 0);" +
                "INSERT INTO CommsProtocols VALUES ('IAG', 'ORM');");
        }

        static string Row(string column) => Convert.ToString(Databases.Query("MelneroUser", $"SELECT {column} FROM CommsPartners WHERE Partner = 'BMSettings'"));

        [Fact]
        public void SendDataPostsTheMonthsFiguresAndLogsTheSend()
        {
            // The expiry "05/03/2027" is read day first, giving 5 March 2027. The version 7.1
            // becomes the user agent.
            var panel = new SendDatatoServerServices().sendData("7.1", true, "05/03/2027");

            Assert.Equal(("Acme Repairs", 1, 2, false, false, true, true), (panel.CompanyName, panel.QuoteCount, panel.PoCount, panel.Audatex, panel.Pnet, panel.Orm, panel.Readonly));
            Assert.Equal(new DateTime(2027, 3, 5), panel.ExpiryDate);
            Assert.Equal("BusinessManager/7.1", panel.UserAgent);
            var posted = File.ReadAllText(Path.Combine(usage, "panel-1.json"));
            Assert.Contains("\"CompanyName\":\"Acme Repairs\",\"Year\":" + DateTime.Now.Year, posted);
            // The quote count, order count and a True flag are written back into the BMSettings
            // row.
            Assert.Equal(("1", "2", "True"), (Row("Miscellaneous1"), Row("Miscellaneous2"), Row("Miscellaneous4")));
            Assert.EndsWith("  - Data Send", Row("LogFile"));
        }

        [Fact]
        public void GetTokenAnswersTheTokenOrTheRefusal()
        {
            var service = new SendDatatoServerServices();
            // An accepted key gives a quoted 32-digit hex token. A refused key gives the bare word
            // unauthorized.
            Assert.Matches("^\"[0-9a-f]{32}\"$", service.getToken($"http://127.0.0.1:{port}/usage/token", "key-1"));
            Assert.Equal("unauthorized", service.getToken($"http://127.0.0.1:{port}/usage/token", "key-2"));
        }

        [Fact]
        public void ARefusedKeyOrAnUnreachableServerSendsAndLogsNothing()
        {
            Settings("key-2", port);
            Assert.Null(new SendDatatoServerServices().sendData("7.1", false, ""));
            Settings("key-1", FreePort());
            Assert.Null(new SendDatatoServerServices().sendData("7.1", false, ""));

            // Neither failed attempt posted a panel or wrote a log line.
            Assert.Empty(Directory.GetFiles(usage, "panel-*"));
            Assert.Equal("", Row("LogFile"));
        }

        [Fact]
        public void AnExpiryNotInDayMonthYearFormAbandonsTheSend()
        {
            // An ISO-style date is not day/month/year, so sendData gives null and nothing is
            // posted.
            Assert.Null(new SendDatatoServerServices().sendData("7.1", false, "2027-03-05"));
            Assert.Empty(Directory.GetFiles(usage, "panel-*"));
        }
    }
}
