/*
 * Drives the service through a HostFolder process against a Portal that serves canned cyrodor
 * files, and checks the text each call prints along with the files the service leaves behind. The
 * constructor serves every reply the tests need. Run puts Connect in front of each batch and
 * separates calls with "+". The tests then read users.txt, access.txt, the jobs folder and the
 * host's registry folder to see side effects. Every test except the first calls Register before
 * anything else, because an unregistered user gets "Unknown user".
 */
using System;
using System.IO;
using System.Linq;
using Backend.Tests;
using Xunit;

namespace Taldetro.Tests
{
    // CYRODORWebService as the host runs it, through Host.exe, against the Portals stand-in.
    public class CYRODORWebServiceTests : IDisposable
    {
        /// <summary>
        /// The type name Host.exe is asked to create. It must match the service's registered name.
        /// </summary>
        const string Service = "Taldetro.CYRODOR.ActiveX.CYRODORWebService";
        readonly Portal portal = new Portal();
        readonly HostFolder host;
        readonly string url;

        public CYRODORWebServiceTests()
        {
            host = new HostFolder(portal);
            // The service is pointed at the portal's cyrodor path. Each Serve below drops a reply
            // file into that same folder.
            url = $"http://127.0.0.1:{portal.Port}/cyrodor/services/CYRODOR";
            // These rates are multiplied by hours in RatesComeFromTheHoursAndAJobGetsAnId, so
            // changing them changes that test's expected numbers.
            Serve("rates.txt", "repair=60\npaintLoading=12\npaintAdditional=8.5\npaint.METALLIC=70\n");
            Serve("GetMakeList.xml", "<MakeData><makeID>TOY</makeID><makeName>TOYOTA</makeName></MakeData>");
            Serve("GetYearList_TOY_COR.xml", "<int>2019</int><int>2020</int>");
            Serve("GetModelList_TOY_2020.xml", "<ModelData><modelID>COR</modelID><modelName>COROLLA</modelName></ModelData>");
            // Variant fields are given here in a different order from the one the output prints
            // them in. The assertion checks the printed order, not the XML order.
            Serve("GetModelVariantList_TOY_COR_2020.xml", "<ModelVariant><nvic>N1</nvic><variantDoors>5</variantDoors><variantId>V1</variantId><variantName>ASCENT</variantName><variantYear>2020</variantYear></ModelVariant>");
            Serve("GetVehicleDescription_N1.xml", "<makeName>TOYOTA</makeName><modelName>COROLLA</modelName><variantId>V1</variantId><variantNVIC>N1</variantNVIC><variantYear>2020</variantYear>");
            Serve("GetCrashList.xml", "<sectionList><Section><id>1</id><name>FRONT</name><operationList><Operation><id>11</id><name>Bumper</name><order>1</order></Operation></operationList><order>1</order></Section></sectionList><version>3</version>");
            Serve("GetOperationTimeList_N1.xml", "<OperationTime><operationId>11</operationId><timeREF>1.5</timeREF><timeRR>0.8</timeRR></OperationTime>");
            Serve("GetSundryItems.xml", "<sundryItemList><SundryItem><Description>Waste</Description><Id>5</Id><Rule>JOB</Rule></SundryItem></sundryItemList><version>2</version>");
            Serve("GetVehicleSundryItems_1.xml", "<VehicleSundryItem><Id>5</Id><Price>12.50</Price></VehicleSundryItem>");
        }

        public void Dispose()
        {
            host.Dispose();
            portal.Dispose();
        }

        void Serve(string name, string content) => File.WriteAllText(portal.File("cyrodor", name), content);

        /// <summary>
        /// Every run starts with Connect, the portal URL and two fixed strings, then "+". Each
        /// later call is followed by its own arguments, and "+" separates one call from the next.
        /// </summary>
        string Run(params string[] calls) => host.Run(new[] { Service, "Connect", url, "reg", "pw", "+" }.Concat(calls).ToArray());

        /// <summary>
        /// Gives an empty array when the portal has recorded no access check yet, so Assert.Empty
        /// works before any login exists.
        /// </summary>
        string[] AccessChecks() => File.Exists(portal.File("cyrodor", "access.txt")) ? File.ReadAllLines(portal.File("cyrodor", "access.txt")) : new string[0];

        void Register() => Run("GetUserRegistrationKey", "Taldetro.CYRODOR.ActiveX.CompanyRecord{BusinessName=Acme;City=Sydney}");

        [Fact]
        public void RegistrationStoresTheIssuedLoginWhichLaterCallsCarry()
        {
            // Before registration the call fails, and the portal records no access check.
            Assert.Contains("GetMakeList:\n  error: Unknown user", Run("GetMakeList"));
            Assert.Empty(AccessChecks());

            var key = Run("GetUserRegistrationKey", "Taldetro.CYRODOR.ActiveX.CompanyRecord{BusinessName=Acme;City=Sydney}");
            // users.txt holds exactly one line of the form login:password, so Single throws if
            // registration issued zero logins or more than one.
            var issued = File.ReadAllLines(portal.File("cyrodor", "users.txt")).Single().Split(':');
            Assert.EndsWith("  Login = " + issued[0] + "\n  Password = " + issued[1] + "\n", key);
            // The issued login must also be written into the host's machine registry under
            // e-cyrodor, so that later runs can send it.
            Assert.Contains(">" + issued[0] + "<", File.ReadAllText(host.File("registry", "LocalMachine", "software", "e-cyrodor", "values.xml")));

            Assert.EndsWith("GetMakeList:\n  - MakeId = TOY\n  - MakeName = TOYOTA\n", Run("GetMakeList"));
            // After registration, one successful call records exactly one access check, and its
            // line starts with the login.
            Assert.StartsWith(issued[0] + " ", Assert.Single(AccessChecks()));
        }

        [Fact]
        public void AVehicleIsFoundByMakeYearModelAndVariant()
        {
            Register();
            var output = Run("GetYearList", "TOY", "COR", "+", "GetModelList", "TOY", "2020", "+", "GetModelVariantList", "TOY", "COR", "2020", "+", "GetVehicleDescription", "N1");
            Assert.Contains("GetYearList TOY COR:\n  - 2019\n  - 2020\n", output);
            Assert.Contains("GetModelList TOY 2020:\n  - ModelId = COR\n  - ModelName = COROLLA\n", output);
            Assert.Contains("  - VariantId = V1\n  - VariantName = ASCENT\n  - VariantYear = 2020\n  - VariantDoors = 5\n", output);
            Assert.Contains("GetVehicleDescription N1:\n  VariantId = V1\n  MakeName = TOYOTA\n  ModelName = COROLLA\n  VariantYear = 2020\n", output);
            // N2 has no served file. The error names the file stem the service asked for.
            Assert.Contains("GetVehicleDescription N2:\n  error: Nothing for GetVehicleDescription_N2", Run("GetVehicleDescription", "N2"));
        }

        [Fact]
        public void CatalogueListsComeWithTheirVersions()
        {
            Register();
            var output = Run("GetCrashList", "+", "IsNewCrashListAvailable", "2", "+", "IsNewCrashListAvailable", "3", "+", "GetOperationTimeList", "N1",
                "+", "GetSundryItems", "+", "IsNewSundryItemsListAvailable", "2", "+", "GetVehicleSundryItems", "1");
            Assert.Contains("GetCrashList:\n  Version = 3\n", output);
            // The served crash list has version 3. So asking with 2 answers True (newer exists)
            // and asking with 3 answers False. The sundry check below works the same way against
            // version 2.
            Assert.Contains("IsNewCrashListAvailable 2:\n  True\nIsNewCrashListAvailable 3:\n  False\n", output);
            Assert.Contains("  - OperationId = 11\n  - TimeRR = 0.8\n  - TimeREF = 1.5\n", output);
            Assert.Contains("GetSundryItems:\n  Version = 2\n", output);
            Assert.Contains("IsNewSundryItemsListAvailable 2:\n  False\n", output);
            // The price prints as 12.50, trailing zero included, just as it was served.
            Assert.Contains("GetVehicleSundryItems 1:\n  - Id = 5\n  - Price = 12.50\n", output);

            // A sundry list with no items still comes with its version.
            Serve("GetSundryItems.xml", "<version>4</version>");
            Assert.Contains("GetSundryItems:\n  Version = 4\n", Run("GetSundryItems"));
        }

        [Fact]
        public void RatesComeFromTheHoursAndAJobGetsAnId()
        {
            Register();
            // Each figure is hours times a rate from rates.txt: repair 1.5 × 60 = 90, loading 2 ×
            // 12 = 24, additional 2 × 8.5 = 17. The METALLIC paint rate is read as 70. The first
            // job ID issued is CYR1.
            Assert.EndsWith("GetRepair 1.5:\n  90\nGetPaintRate METALLIC:\n  70\nGetPaintLoading 2:\n  24\nGetPaintAdditional 2:\n  17\nGetCYRODORJobID J9 1 {3;4}:\n  CYR1\n",
                Run("GetRepair", "1.5", "+", "GetPaintRate", "METALLIC", "+", "GetPaintLoading", "2", "+", "GetPaintAdditional", "2", "+", "GetCYRODORJobID", "J9", "1", "{3;4}"));
            // The job is stored under its issued ID. It holds the caller's J9 and the last entry
            // of {3;4}.
            var job = File.ReadAllText(portal.File("cyrodor", "jobs", "CYR1.xml"));
            Assert.Contains(">J9<", job);
            Assert.Contains(">4<", job);
        }

        [Fact]
        public void AnExpiredAccountIsCheckedAgainBeforeTheFaultReachesTheHost()
        {
            Register();
            // user1 is the login the registration issued in this fresh portal. Listing it marks
            // the account expired.
            File.WriteAllText(portal.File("cyrodor", "expired.txt"), "user1\n");

            Assert.EndsWith("GetMakeList:\n  error: Account expired\n", Run("GetMakeList"));
            // Two access checks for one call: the expired answer makes the service check once more
            // before it returns the error.
            Assert.Equal(2, AccessChecks().Length);
        }
    }
}
