/*
 * Describes one quote header record as a flat set of auto-properties, one per column, covering
 * customer and insurer references, vehicle details, money amounts, workflow dates and posting
 * flags. The class has no access modifier, so it is internal to this assembly. No property is
 * nullable, so any reader that fills it must substitute a default for database nulls.
 */
using System;

namespace BusinessManagerDatabase.Model.EQ
{
    class QuoteHeaders
    {
        /// <summary>
        /// Codes and references such as compCode, policyNo and claimNo are kept as text, so leading
        /// zeros and letters survive as stored.
        /// </summary>
        public string compCode {get; set; }
        /// <summary>
        /// When filled through SmartDataReader.GetInt32, the value is unboxed, so the column must
        /// be a 32-bit integer, and a null becomes 0.
        /// </summary>
        public int quoteNo {get; set; }
        public string status {get; set; }
        public string custName {get; set; }
        public int debtorId {get; set; }
        public string debtorAbn {get; set; }
        public string insCoCode {get; set; }
        public string policyNo {get; set; }
        public string claimNo {get; set; }
        public string referenceNo {get; set; }
        public int invoiceNo {get; set; }
        public string assessorCode {get; set; }
        public string timesListType {get; set; }
        public string synotiaCode {get; set; }
        public int vehicleId {get; set; }
        public string vehListId {get; set; }
        /// <summary>
        /// Month and year are separate ints rather than one date, so a missing value read through
        /// SmartDataReader shows up as 0 in each.
        /// </summary>
        public int vehMonth {get; set; }
        public int vehYear {get; set; }
        public string vehMake {get; set; }
        public string vehModel {get; set; }
        public string vehSeries {get; set; }
        public string vehBodyStyleCode {get; set; }
        public string vehTransmission {get; set; }
        public string vehModelNo {get; set; }
        public string vehColour {get; set; }
        public string defPaintCode {get; set; }
        public string rego {get; set; }
        public string chassisNo {get; set; }
        public string quotedByCode {get; set; }
        public string odometr {get; set; }
        public string sobTab {get; set; }
        public string sobCode {get; set; }
        /// <summary>
        /// Money amounts use decimal; SmartDataReader.GetDecimal parses the column's text form and
        /// turns a null into Decimal.Zero.
        /// </summary>
        public decimal excess {get; set; }
        public string otherDetails {get; set; }
        public decimal freight {get; set; }
        public decimal salesTax {get; set; }
        public decimal insuranceExcess {get; set; }
        public decimal markupAmount {get; set; }
        public string consumablesType {get; set; }
        public decimal consumables {get; set; }
        /// <summary>
        /// Dates are plain DateTime. Through SmartDataReader a null date arrives as
        /// SqlDateTime.MinValue, so a test for a missing date must compare against that value, not
        /// DateTime.MinValue.
        /// </summary>
        public DateTime dateEntry {get; set; }
        public DateTime dateCustInvoice {get; set; }
        public DateTime dateInsCoInvoice {get; set; }
        public DateTime dateCommited {get; set; }
        public DateTime dateAssessed {get; set; }
        public DateTime dateAuthorised {get; set; }
        public DateTime dateInShop {get; set; }
        public DateTime dateStarted {get; set; }
        public DateTime dateDue {get; set; }
        public DateTime dateCompleted {get; set; }
        /// <summary>
        /// Flags are bool, and SmartDataReader.GetBoolean maps a null to false, which cannot be
        /// told apart from a stored false.
        /// </summary>
        public bool custInvPosted {get; set; }
        public bool insCoInvPosted {get; set; }
        public string customerSearch {get; set; }
        public string startComment {get; set; }
        public bool wholeDollarRounding {get; set; }
        public string finalComment {get; set; }
        public string addrTypeQuote {get; set; }
        public string addrType3Party {get; set; }
        public string assessedBy {get; set; }
        public int excessInvoiceNo {get; set; }
        public string authStatus {get; set; }
        public string tpName {get; set; }
        public string tpSearchCode {get; set; }
        public bool quoteChangedFlag {get; set; }
        public bool exportedForConsolidation {get; set; }
        public bool calculateGst {get; set; }
        public string creditsEntered {get; set; }
        public DateTime repairDueDate {get; set; }
        public DateTime paintDueDate {get; set; }
        public bool repairCompletedYN {get; set; }
        public bool paintCompletedYN {get; set; }
        public int thirdDebtorAccountNo {get; set; }
        public int thirdDebtorInvoiceNo {get; set; }
        public DateTime thirdDebtorInvoiceDate {get; set; }
        public bool thirdCustInvPosted {get; set; }
        public decimal userMarkupValue {get; set; }
        public bool inventoryReduced {get; set; }
        public string lastPartAssessed {get; set; }
        public string synotiaBodyType {get; set; }
        public string engineNo {get; set; }
    }
}
