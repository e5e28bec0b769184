/*
 * Tests the data classes against SQLite files that Databases.Make rebuilds for each test. It
 * covers quote and order counts over a date range, module enablement through partners and
 * protocols, a partial partner update, and the null and exception results for empty tables and a
 * missing file.
 */
using System;
using BusinessManagerDatabase.DataClass;
using BusinessManagerDatabase.Enum;
using BusinessManagerDatabase.Model.MelneroUser;
using Xunit;

namespace BusinessManagerDatabase.Tests
{
    public class DatabaseTests
    {
        [Fact]
        public void CountsTakeBothDaysOfTheRangeUpToMidnightOfTheLast()
        {
            // Only the three quotes from 1 February 00:00 to 29 February 00:00 count; 31 January
            // 23:00, 29 February 08:00 and 1 March 00:00 fall outside the range.
            Databases.Make("EQ", "INSERT INTO QuoteHeader VALUES ('2024-01-31 23:00:00'), ('2024-02-01 00:00:00'), ('2024-02-15 10:00:00'), ('2024-02-29 00:00:00'), ('2024-02-29 08:00:00'), ('2024-03-01 00:00:00');");
            Databases.Make("PO", "INSERT INTO Orders VALUES ('2024-02-01 00:00:00'), ('2024-02-29 00:00:00'), ('2024-02-29 08:00:00');");

            Assert.Equal(3, new EqDB().GetQuoteCount(new DateTime(2024, 2, 1), new DateTime(2024, 2, 29)));
            Assert.Equal(2, new PoDB().GetPOCount(new DateTime(2024, 2, 1), new DateTime(2024, 2, 29)));
            // A range that matches no rows gives 0, not null.
            Assert.Equal(0, new PoDB().GetPOCount(new DateTime(2023, 2, 1), new DateTime(2023, 2, 28)));
        }

        [Fact]
        public void AModuleIsEnabledOnlyThroughAnEnabledPartnerWithThatProtocol()
        {
            // The lowercase 'pnet' still links to partner PNET. IAG carries ORM but is disabled,
            // and no row carries ARNIE.
            Databases.Make("MelneroUser",
                "INSERT INTO CommsPartners (Partner, Enabled) VALUES ('PNET', 1), ('IAG', 0);" +
                "INSERT INTO CommsProtocols VALUES ('pnet', 'PNET'), ('IAG', 'ORM');");
            var db = new MelneroUsersDB();

            Assert.True(db.IsModuleEnable(Modules.PNET));
            Assert.False(db.IsModuleEnable(Modules.ORM));
            Assert.False(db.IsModuleEnable(Modules.ARNIE));
        }

        [Fact]
        public void UpdateCommsPartnerWritesTheLogAndMiscellaneousOfThatPartnerOnly()
        {
            Databases.Make("MelneroUser",
                "INSERT INTO CommsPartners (Partner, Enabled, Address, ProxyPort, Debug, Miscellaneous1) VALUES ('BMSettings', 1, 'http://x/', 8, 1, 'old'), ('Other', 1, 'http://y/', 0, 0, 'keep');");
            // Sixty characters, so the stored log shows it is cut to fifty.
            var log = new string('L', 60);

            // The lowercase name still matches BMSettings, and fields left unset on the passed
            // object do not overwrite address, port, debug or enabled.
            new MelneroUsersDB().UpdateCommsPartner("bmsettings", new CommsPartners
            {
                logFile = log, miscellaneous1 = "4", miscellaneous2 = "2", miscellaneous3 = "05/03/2025", miscellaneous4 = "True", miscellaneous5 = "now"
            });

            var rows = new MelneroUsersDB().GetData();
            var bm = rows.Find(r => r.partner == "BMSettings");
            Assert.Equal(log.Substring(0, 50), bm.logFile);
            Assert.Equal(new[] { "4", "2", "05/03/2025", "True", "now" }, new[] { bm.miscellaneous1, bm.miscellaneous2, bm.miscellaneous3, bm.miscellaneous4, bm.miscellaneous5 });
            Assert.Equal(("http://x/", 8, 1, true), (bm.address, bm.proxyPort, bm.debug, bm.enabled));
            // The other partner's row keeps its own value.
            Assert.Equal("keep", rows.Find(r => r.partner == "Other").miscellaneous1);
        }

        [Fact]
        public void EmptyTablesGiveNullAndAMissingFileThrows()
        {
            Databases.Make("MelneroUser");
            Databases.Make("Bpsystem");
            Assert.Null(new MelneroUsersDB().GetData());
            Assert.Null(new BpsystemDB().GetCompanyOpts());
            // No Make("PO") runs in this test, so the count must fail once the file is gone;
            // File.Delete also succeeds when the file is already absent.
            System.IO.File.Delete(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DB", "PO.mdb"));
            Assert.ThrowsAny<Exception>(() => new PoDB().GetPOCount(DateTime.Today, DateTime.Today));
        }
    }
}
