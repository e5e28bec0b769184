// Stand-in for the MYOB AccountRight API SDK (MYOB.AccountRight.SDK, which no package registry
// serves) and the accounting program behind it: the members that 013 calls. Each company file is a
// folder of AccountRight/ beside the program, named like the file (Acme.myox), holding its records
// as JSON arrays named after their type (TaxCode.json, Account.json, Customer.json, Supplier.json,
// Job.json, Category.json). GetRange answers from them ($filter with eq and and, paged by $top and
// $skip); Insert checks that the document's card, accounts, tax codes, job and category exist, and
// keeps it in MiscellaneousInvoice.json, MiscellaneousBill.json or MiscellaneousPurchaseOrder.json.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using MYOB.AccountRight.SDK.Contracts;
using MYOB.AccountRight.SDK.Contracts.Version2;
using Newtonsoft.Json;

namespace MYOB.AccountRight.SDK
{
    public interface IApiConfiguration { string ApiBaseUrl { get; } }

    public class ApiConfiguration : IApiConfiguration
    {
        public ApiConfiguration(string apiBaseUrl) { ApiBaseUrl = apiBaseUrl; }
        /// <summary>
        /// The client ID, secret, redirect URL and generateUris are ignored. Only the base URL is
        /// kept, whereas the real SDK uses the others for OAuth sign-in.
        /// </summary>
        public ApiConfiguration(string clientId, string clientSecret, string redirectUrl, string apiBaseUrl, bool generateUris) : this(apiBaseUrl) { }
        public string ApiBaseUrl { get; }
    }

    public interface ICompanyFileCredentials { }

    public class CompanyFileCredentials : ICompanyFileCredentials
    {
        /// <summary>
        /// The username and password are discarded, so no company-file login is ever checked. The
        /// real SDK sends them with each request.
        /// </summary>
        public CompanyFileCredentials(string username, string password) { }
    }

    public interface IOAuthKeyService { OAuthTokens OAuthResponse { get; set; } }

    public interface IWebRequestFactory { }

    public class Error
    {
        public string Message { get; set; }
        public string AdditionalDetails { get; set; }
    }

    public class ApiCommunicationException : Exception
    {
        public ApiCommunicationException(string message, string details) : base(message)
        {
            Errors = new List<Error> { new Error { Message = message, AdditionalDetails = details } };
        }
        public IList<Error> Errors { get; }
    }

    // The company files: the folders of AccountRight beside the program.
    static class Store
    {
        static readonly string Root = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AccountRight");

        public static CompanyFile[] Files(IApiConfiguration configuration) =>
            (Directory.Exists(Root) ? Directory.GetDirectories(Root) : new string[0]).OrderBy(d => d).Select(d => new CompanyFile
            {
                Name = Path.GetFileNameWithoutExtension(d), LibraryPath = d,
                Uri = new Uri(configuration.ApiBaseUrl.TrimEnd('/') + "/" + Uri.EscapeDataString(Path.GetFileName(d)))
            }).ToArray();

        public static List<T> Read<T>(CompanyFile file)
        {
            var path = Path.Combine(file.LibraryPath, typeof(T).Name + ".json");
            return File.Exists(path) ? JsonConvert.DeserializeObject<List<T>>(File.ReadAllText(path)) : new List<T>();
        }

        public static void Write<T>(CompanyFile file, List<T> records) =>
            File.WriteAllText(Path.Combine(file.LibraryPath, typeof(T).Name + ".json"), JsonConvert.SerializeObject(records, Formatting.Indented));
    }
}

namespace MYOB.AccountRight.SDK.Contracts
{
    public class CompanyFile
    {
        public string Name { get; set; }
        public string LibraryPath { get; set; }
        public Uri Uri { get; set; }
    }

    public class OAuthTokens
    {
        [JsonProperty("access_token")] public string AccessToken { get; set; }
        [JsonProperty("refresh_token")] public string RefreshToken { get; set; }
        [JsonProperty("expires_in")] public int ExpiresIn { get; set; }
    }
}

namespace MYOB.AccountRight.SDK.Contracts.Version2
{
    public class PagedCollection<T> { public T[] Items { get; set; } }
}

namespace MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
{
    public class Link { public Guid UID { get; set; } }
    public class AccountLink : Link { }
    public class TaxCodeLink : Link { }
    public class JobLink : Link { }
    public class CategoryLink : Link { }

    public class Category { public Guid UID { get; set; } public string DisplayID { get; set; } public string Name { get; set; } public bool IsActive { get; set; } }
    public class Job { public Guid UID { get; set; } public string Number { get; set; } public string Name { get; set; } public bool IsActive { get; set; } }
    public class TaxCode { public Guid UID { get; set; } public string Code { get; set; } public string Description { get; set; } public double Rate { get; set; } }
    public class Account
    {
        public Guid UID { get; set; }
        public string DisplayID { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public bool IsActive { get; set; }
        public bool IsHeader { get; set; }
        public TaxCodeLink TaxCode { get; set; }
    }
}

namespace MYOB.AccountRight.SDK.Contracts.Version2.Contact
{
    using GeneralLedger;

    public class CardLink : Link { }
    public class CustomerLink : CardLink { }
    public class SupplierLink : CardLink { }

    public class Address
    {
        public string Street { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string PostCode { get; set; }
        public string Phone1 { get; set; }
        public string Phone2 { get; set; }
        public string Phone3 { get; set; }
        public string Fax { get; set; }
        public string Email { get; set; }
    }

    public abstract class Card
    {
        public Guid UID { get; set; }
        public string RowVersion { get; set; }
        public string DisplayID { get; set; }
        public string CompanyName { get; set; }
        public string LastName { get; set; }
        public string FirstName { get; set; }
        public bool IsIndividual { get; set; }
        public bool IsActive { get; set; }
        public IEnumerable<Address> Addresses { get; set; }
    }

    public class CustomerSellingDetails { public TaxCodeLink TaxCode { get; set; } public string ABN { get; set; } public AccountLink IncomeAccount { get; set; } public bool UseCustomerTaxCode { get; set; } }
    public class SupplierBuyingDetails { public TaxCodeLink TaxCode { get; set; } public string ABN { get; set; } public AccountLink ExpenseAccount { get; set; } public bool UseSupplierTaxCode { get; set; } }
    public class Customer : Card { public CustomerSellingDetails SellingDetails { get; set; } }
    public class Supplier : Card { public SupplierBuyingDetails BuyingDetails { get; set; } }
}

namespace MYOB.AccountRight.SDK.Contracts.Version2.Sale
{
    using Contact;
    using GeneralLedger;

    public class MiscellaneousInvoiceLine { public string Description { get; set; } public decimal Total { get; set; } public AccountLink Account { get; set; } public TaxCodeLink TaxCode { get; set; } public JobLink Job { get; set; } }
    public class MiscellaneousInvoice
    {
        public Guid UID { get; set; }
        public string Number { get; set; }
        public DateTime Date { get; set; }
        public CardLink Customer { get; set; }
        public bool IsTaxInclusive { get; set; }
        public string JournalMemo { get; set; }
        public string CustomerPurchaseOrderNumber { get; set; }
        public CategoryLink Category { get; set; }
        public IEnumerable<MiscellaneousInvoiceLine> Lines { get; set; }
    }
}

namespace MYOB.AccountRight.SDK.Contracts.Version2.Purchase
{
    using Contact;
    using GeneralLedger;

    public class MiscellaneousBillLine : Sale.MiscellaneousInvoiceLine { }
    public class MiscellaneousPurchaseOrderLine : Sale.MiscellaneousInvoiceLine { }
    public class MiscellaneousBill
    {
        public Guid UID { get; set; }
        public string Number { get; set; }
        public string SupplierInvoiceNumber { get; set; }
        public DateTime Date { get; set; }
        public CardLink Supplier { get; set; }
        public bool IsTaxInclusive { get; set; }
        public string JournalMemo { get; set; }
        public CategoryLink Category { get; set; }
        public IEnumerable<MiscellaneousBillLine> Lines { get; set; }
    }
    public class MiscellaneousPurchaseOrder
    {
        public Guid UID { get; set; }
        public string Number { get; set; }
        public string SupplierInvoiceNumber { get; set; }
        public DateTime Date { get; set; }
        public CardLink Supplier { get; set; }
        public bool IsTaxInclusive { get; set; }
        public bool IsReportable { get; set; }
        public string JournalMemo { get; set; }
        public CategoryLink Category { get; set; }
        public MiscellaneousPurchaseOrderLine[] Lines { get; set; }
    }
}

namespace MYOB.AccountRight.SDK.Services
{
    public class CompanyFileService
    {
        readonly IApiConfiguration configuration;
        public CompanyFileService(IApiConfiguration configuration, IWebRequestFactory factory = null, IOAuthKeyService keyService = null) { this.configuration = configuration; }
        /// <summary>
        /// The query string is ignored and every folder is listed. The real service sends the query
        /// to the API.
        /// </summary>
        public CompanyFile[] GetRange(string queryString = null) => Store.Files(configuration);
    }

    public abstract class Service<T>
    {
        /// <summary>
        /// The factory and key service are ignored, since nothing here makes a web request or needs
        /// an OAuth token.
        /// </summary>
        protected Service(IApiConfiguration configuration, IWebRequestFactory factory, IOAuthKeyService keyService) { }

        // $filter=Name eq 'x' and IsActive eq true, $skip=n, $top=n.
        public PagedCollection<T> GetRange(CompanyFile cf, string queryString, ICompanyFileCredentials credentials)
        {
            // Only eq clauses joined by and, plus $skip and $top, are understood. Other OData
            // operators, such as or, ne or $orderby, are not applied as the API would apply them,
            // and a $filter naming an unknown property throws NullReferenceException here instead
            // of an API error. Values are compared as text, ignoring case.
            var query = (queryString ?? "").Split('&').Where(p => p.Contains('=')).ToDictionary(p => p.Substring(0, p.IndexOf('=')), p => p.Substring(p.IndexOf('=') + 1));
            IEnumerable<T> records = Store.Read<T>(cf);
            if (query.TryGetValue("$filter", out var filter))
                foreach (var clause in filter.Split(new[] { " and " }, StringSplitOptions.None).Select(c => c.Split(new[] { " eq " }, StringSplitOptions.None)))
                    records = records.Where(r => string.Equals(Convert.ToString(typeof(T).GetProperty(clause[0].Trim()).GetValue(r)), clause[1].Trim().Trim('\''), StringComparison.OrdinalIgnoreCase));
            if (query.TryGetValue("$skip", out var skip)) records = records.Skip(int.Parse(skip));
            if (query.TryGetValue("$top", out var top)) records = records.Take(int.Parse(top));
            return new PagedCollection<T> { Items = records.ToArray() };
        }

        // A document whose card, accounts, tax codes, job or category the company file lacks is refused.
        protected void Insert<TCard>(CompanyFile cf, T document, Guid card, IEnumerable<Contracts.Version2.Sale.MiscellaneousInvoiceLine> lines, Contracts.Version2.GeneralLedger.Link category)
            where TCard : Contracts.Version2.Contact.Card
        {
            // Insert validates only that the linked records exist. It does not check the other
            // rules the real API enforces, such as required fields.
            void Known<TRecord>(Guid uid, Func<TRecord, Guid> key, string what)
            {
                if (!Store.Read<TRecord>(cf).Any(r => key(r) == uid)) throw new ApiCommunicationException("Encountered a validation error", what + " " + uid + " not found");
            }
            Known<TCard>(card, c => c.UID, typeof(TCard).Name);
            if (category != null) Known<Contracts.Version2.GeneralLedger.Category>(category.UID, c => c.UID, "Category");
            foreach (var line in lines ?? Enumerable.Empty<Contracts.Version2.Sale.MiscellaneousInvoiceLine>())
            {
                Known<Contracts.Version2.GeneralLedger.Account>(line.Account?.UID ?? Guid.Empty, a => a.UID, "Account");
                Known<Contracts.Version2.GeneralLedger.TaxCode>(line.TaxCode?.UID ?? Guid.Empty, t => t.UID, "TaxCode");
                if (line.Job != null) Known<Contracts.Version2.GeneralLedger.Job>(line.Job.UID, j => j.UID, "Job");
            }
            var kept = Store.Read<T>(cf);
            // The JSON round trip stores a copy exactly as given. The UID is not assigned here,
            // unlike the API, which creates one for a new record.
            kept.Add(JsonConvert.DeserializeObject<T>(JsonConvert.SerializeObject(document)));
            Store.Write(cf, kept);
        }
    }
}

namespace MYOB.AccountRight.SDK.Services.GeneralLedger
{
    using Contracts.Version2.GeneralLedger;
    public class CategoryService : Service<Category> { public CategoryService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
    public class JobService : Service<Job> { public JobService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
    public class TaxCodeService : Service<TaxCode> { public TaxCodeService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
    public class AccountService : Service<Account> { public AccountService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
}

namespace MYOB.AccountRight.SDK.Services.Contact
{
    using Contracts.Version2.Contact;
    public class CustomerService : Service<Customer> { public CustomerService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
    public class SupplierService : Service<Supplier> { public SupplierService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { } }
}

namespace MYOB.AccountRight.SDK.Services.Sale
{
    using Contracts.Version2.Contact;
    using Contracts.Version2.Sale;
    public class MiscellaneousInvoiceService : Service<MiscellaneousInvoice>
    {
        public MiscellaneousInvoiceService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { }
        public void Insert(CompanyFile cf, MiscellaneousInvoice entity, ICompanyFileCredentials credentials) =>
            Insert<Customer>(cf, entity, entity.Customer?.UID ?? Guid.Empty, entity.Lines, entity.Category);
    }
}

namespace MYOB.AccountRight.SDK.Services.Purchase
{
    using Contracts.Version2.Contact;
    using Contracts.Version2.Purchase;
    public class MiscellaneousBillService : Service<MiscellaneousBill>
    {
        public MiscellaneousBillService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { }
        public void Insert(CompanyFile cf, MiscellaneousBill entity, ICompanyFileCredentials credentials) =>
            Insert<Supplier>(cf, entity, entity.Supplier?.UID ?? Guid.Empty, entity.Lines, entity.Category);
    }
    public class MiscellaneousPurchaseOrderService : Service<MiscellaneousPurchaseOrder>
    {
        public MiscellaneousPurchaseOrderService(IApiConfiguration c, IWebRequestFactory f, IOAuthKeyService k) : base(c, f, k) { }
        public void Insert(CompanyFile cf, MiscellaneousPurchaseOrder entity, ICompanyFileCredentials credentials) =>
            Insert<Supplier>(cf, entity, entity.Supplier?.UID ?? Guid.Empty, entity.Lines, entity.Category);
    }
}
