// The data types of the CYRODOR proxy (MTA/MTAWebService/MTA.cs) beside ModelVariant, and the
// completion delegates and event data of its ...Async calls.
namespace Taldetro.CYRODOR.CYRODORWebService {
    using System.Xml.Serialization;

    /// <summary>
    /// XmlSerializer takes the class name as the XML type name in the "java:cyrodor" namespace and
    /// each property name as its element name, so renaming a class or property here changes the XML
    /// these types read and write; ComVisible(false) keeps the type out of COM type libraries.
    /// </summary>
    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class MachineInfo {
        /// <summary>
        /// With IsNullable true, a null string is written as an empty element carrying
        /// xsi:nil="true" instead of being left out, and a nil element read back becomes null;
        /// every string marked this way in the file follows the same rule.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string cpuId { get; set; }
        [XmlElement(IsNullable = true)]
        public string ipAddress { get; set; }
        [XmlElement(IsNullable = true)]
        public string machineName { get; set; }
    }

    /// <summary>
    /// Element names match the property names exactly, casing included, so makeID and makeName must
    /// stay as written for values to bind when read.
    /// </summary>
    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class MakeData {
        [XmlElement(IsNullable = true)]
        public string makeID { get; set; }
        [XmlElement(IsNullable = true)]
        public string makeName { get; set; }
    }

    /// <summary>
    /// Both members are strings, so modelID is never parsed as a number here and text such as "007"
    /// keeps its leading zeros.
    /// </summary>
    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class ModelData {
        [XmlElement(IsNullable = true)]
        public string modelID { get; set; }
        [XmlElement(IsNullable = true)]
        public string modelName { get; set; }
    }

    /// <summary>
    /// Five nillable strings sit beside one plain int, so this type mixes two null-handling rules;
    /// see variantYear.
    /// </summary>
    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class VehicleDescription {
        [XmlElement(IsNullable = true)]
        public string makeName { get; set; }
        [XmlElement(IsNullable = true)]
        public string modelName { get; set; }
        [XmlElement(IsNullable = true)]
        public string variantId { get; set; }
        [XmlElement(IsNullable = true)]
        public string variantNVIC { get; set; }
        [XmlElement(IsNullable = true)]
        public string variantName { get; set; }
        /// <summary>
        /// variantYear is a value type with no XmlElement attribute, so it is always written, and
        /// if its element is absent when reading it stays at 0 rather than becoming null.
        /// </summary>
        public int variantYear { get; set; }
    }

    /// <summary>
    /// Holds the sections together with the version number that arrived with them.
    /// </summary>
    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class CrashList {
        /// <summary>
        /// XmlArrayItem with IsNullable false writes sectionList as a wrapper element with one
        /// child per Section and skips null entries instead of writing them as nil; for example
        /// {s1, null, s2} goes out as two children.
        /// </summary>
        [XmlArrayItem(IsNullable = false)]
        public Section[] sectionList { get; set; }
        /// <summary>
        /// A plain int, so a missing version element reads as 0.
        /// </summary>
        public int version { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class Section {
        /// <summary>
        /// id and order are plain ints, and the type itself does no sorting, so sections keep the
        /// order in which their elements appeared in the XML whatever their order values are.
        /// </summary>
        public int id { get; set; }
        [XmlElement(IsNullable = true)]
        public string name { get; set; }
        /// <summary>
        /// Follows the same array rule as sectionList: null Operation entries are dropped on write.
        /// </summary>
        [XmlArrayItem(IsNullable = false)]
        public Operation[] operationList { get; set; }
        public int order { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class Operation {
        /// <summary>
        /// As in Section, id and order read as 0 when their elements are missing, which cannot be
        /// told apart from a real 0.
        /// </summary>
        public int id { get; set; }
        [XmlElement(IsNullable = true)]
        public string name { get; set; }
        public int order { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class OperationTime {
        /// <summary>
        /// All five members are non-nullable value types, so an absent element reads as 0 or 0.0; a
        /// missing time and a true zero look the same to the reader.
        /// </summary>
        public int operationId { get; set; }
        public double timeREF { get; set; }
        public double timeREF2 { get; set; }
        public double timeREF3 { get; set; }
        public double timeRR { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class SundryItemList {
        /// <summary>
        /// The array and version pair mirrors CrashList, with the same rule that null entries are
        /// skipped on write.
        /// </summary>
        [XmlArrayItem(IsNullable = false)]
        public SundryItem[] sundryItemList { get; set; }
        public int version { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class SundryItem {
        /// <summary>
        /// Unlike the other types, these properties start with a capital letter, and since element
        /// names follow property names the XML elements must be Description, Id and Rule.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string Description { get; set; }
        /// <summary>
        /// An int? marked IsNullable writes null as an xsi:nil element and reads a nil element back
        /// as null, so a missing Id stays distinct from 0, unlike the plain int ids of Section and
        /// Operation.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public int? Id { get; set; }
        [XmlElement(IsNullable = true)]
        public string Rule { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class VehicleSundryItem {
        /// <summary>
        /// Same nullable-Id rule as SundryItem.Id.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public int? Id { get; set; }
        /// <summary>
        /// Price is carried as a string, so serialization does no number parsing or culture
        /// formatting; any conversion is left to whoever reads it.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string Price { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class CompanyRecord {
        /// <summary>
        /// All eleven members are nillable strings, so each empty field is sent as an explicit nil
        /// element rather than omitted.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string address1 { get; set; }
        [XmlElement(IsNullable = true)]
        public string address2 { get; set; }
        [XmlElement(IsNullable = true)]
        public string businessName { get; set; }
        [XmlElement(IsNullable = true)]
        public string city { get; set; }
        [XmlElement(IsNullable = true)]
        public string contactName { get; set; }
        [XmlElement(IsNullable = true)]
        public string eMail { get; set; }
        [XmlElement(IsNullable = true)]
        public string phone1 { get; set; }
        [XmlElement(IsNullable = true)]
        public string phone2 { get; set; }
        [XmlElement(IsNullable = true)]
        public string postalCode { get; set; }
        [XmlElement(IsNullable = true)]
        public string state { get; set; }
        [XmlElement(IsNullable = true)]
        public string suburb { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class UserRegistrationKey {
        /// <summary>
        /// This type is the Result of both the registerUser and getUserRegistrationKey completion
        /// arguments below.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string login { get; set; }
        [XmlElement(IsNullable = true)]
        public string password { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class ValidateAccessResult {
        /// <summary>
        /// A plain bool, so a missing accessGranted element reads as false.
        /// </summary>
        public bool accessGranted { get; set; }
        /// <summary>
        /// serverMessage has no XmlElement attribute, so a null value is omitted on write rather
        /// than sent as nil, and a missing element leaves it null; check for null before reading
        /// its fields.
        /// </summary>
        public ServerMessage serverMessage { get; set; }
    }

    [XmlType(Namespace = "java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public class ServerMessage {
        /// <summary>
        /// All three strings are nillable, so any of them can be null independently of the others.
        /// </summary>
        [XmlElement(IsNullable = true)]
        public string linkDisplay { get; set; }
        [XmlElement(IsNullable = true)]
        public string linkURL { get; set; }
        [XmlElement(IsNullable = true)]
        public string message { get; set; }
    }

    /// <summary>
    /// Each delegate is the handler type for one ...Completed event and pairs by name with exactly
    /// one event-args class below, so adding an async operation means adding both.
    /// </summary>
    public delegate void GetSundryItemsCompletedEventHandler(object sender, GetSundryItemsCompletedEventArgs e);
    public delegate void GetModelVariantListCompletedEventHandler(object sender, GetModelVariantListCompletedEventArgs e);
    public delegate void GetVehicleDescriptionCompletedEventHandler(object sender, GetVehicleDescriptionCompletedEventArgs e);
    public delegate void GetCrashListCompletedEventHandler(object sender, GetCrashListCompletedEventArgs e);
    public delegate void IsNewSundryItemsListAvailableCompletedEventHandler(object sender, IsNewSundryItemsListAvailableCompletedEventArgs e);
    /// <summary>
    /// The lowercase first letter is kept as written in validateAccess, registerUser and
    /// getUserRegistrationKey, and their event-args classes use the same casing.
    /// </summary>
    public delegate void validateAccessCompletedEventHandler(object sender, validateAccessCompletedEventArgs e);
    public delegate void GetVFModelListCompletedEventHandler(object sender, GetVFModelListCompletedEventArgs e);
    public delegate void IsNewCrashListAvailableCompletedEventHandler(object sender, IsNewCrashListAvailableCompletedEventArgs e);
    public delegate void GetOperationTimeListCompletedEventHandler(object sender, GetOperationTimeListCompletedEventArgs e);
    public delegate void GetVehicleSundryItemsCompletedEventHandler(object sender, GetVehicleSundryItemsCompletedEventArgs e);
    public delegate void GetPaintAdditionalCompletedEventHandler(object sender, GetPaintAdditionalCompletedEventArgs e);
    public delegate void GetPaintLoadingCompletedEventHandler(object sender, GetPaintLoadingCompletedEventArgs e);
    public delegate void GetPaintRateCompletedEventHandler(object sender, GetPaintRateCompletedEventArgs e);
    public delegate void GetModelListCompletedEventHandler(object sender, GetModelListCompletedEventArgs e);
    public delegate void registerUserCompletedEventHandler(object sender, registerUserCompletedEventArgs e);
    public delegate void GetMakeListCompletedEventHandler(object sender, GetMakeListCompletedEventArgs e);
    public delegate void getUserRegistrationKeyCompletedEventHandler(object sender, getUserRegistrationKeyCompletedEventArgs e);
    public delegate void GetCYRODORJobIDCompletedEventHandler(object sender, GetCYRODORJobIDCompletedEventArgs e);
    public delegate void GetRepairCompletedEventHandler(object sender, GetRepairCompletedEventArgs e);
    public delegate void GetYearListCompletedEventHandler(object sender, GetYearListCompletedEventArgs e);

    /// <summary>
    /// Every completion class below repeats this pattern: the base class holds Error, Cancelled and
    /// UserState, and the subclass adds a typed Result read from the first slot of the results
    /// array.
    /// </summary>
    public class GetSundryItemsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// The array reference is stored as given, not copied, so later changes to that array by
        /// whoever holds it show up in Result.
        /// </summary>
        private readonly object[] results;
        /// <summary>
        /// The constructor is internal, so only code in this assembly can create these arguments;
        /// userState passes through to the base so a caller running several overlapping calls can
        /// tell which one finished.
        /// </summary>
        internal GetSundryItemsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when Error
        /// is set, or an InvalidOperationException when Cancelled is true, so check those two
        /// first; only after both pass is results[0] cast, and a null SundryItemList comes back as
        /// null.
        /// </summary>
        public SundryItemList Result { get { this.RaiseExceptionIfNecessary(); return ((SundryItemList)(this.results[0])); } }
    }
    public class GetModelVariantListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetModelVariantListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// The cast needs results[0] to be a ModelVariant array or null; an element of any other
        /// array type throws InvalidCastException.
        /// </summary>
        public ModelVariant[] Result { get { this.RaiseExceptionIfNecessary(); return ((ModelVariant[])(this.results[0])); } }
    }
    public class GetVehicleDescriptionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetVehicleDescriptionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// A single object rather than an array, unlike the GetVFModelList result, which returns
        /// VehicleDescription[].
        /// </summary>
        public VehicleDescription Result { get { this.RaiseExceptionIfNecessary(); return ((VehicleDescription)(this.results[0])); } }
    }
    public class GetCrashListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetCrashListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public CrashList Result { get { this.RaiseExceptionIfNecessary(); return ((CrashList)(this.results[0])); } }
    }
    public class IsNewSundryItemsListAvailableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal IsNewSundryItemsListAvailableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Casting object to bool unboxes, so a null results[0] throws NullReferenceException
        /// instead of giving false, and the boxed value must be exactly a bool.
        /// </summary>
        public bool Result { get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); } }
    }
    public class validateAccessCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal validateAccessCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public ValidateAccessResult Result { get { this.RaiseExceptionIfNecessary(); return ((ValidateAccessResult)(this.results[0])); } }
    }
    public class GetVFModelListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetVFModelListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public VehicleDescription[] Result { get { this.RaiseExceptionIfNecessary(); return ((VehicleDescription[])(this.results[0])); } }
    }
    public class IsNewCrashListAvailableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal IsNewCrashListAvailableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Same unboxing rule as IsNewSundryItemsListAvailable: a null first slot throws rather
        /// than reading as false.
        /// </summary>
        public bool Result { get { this.RaiseExceptionIfNecessary(); return ((bool)(this.results[0])); } }
    }
    public class GetOperationTimeListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetOperationTimeListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public OperationTime[] Result { get { this.RaiseExceptionIfNecessary(); return ((OperationTime[])(this.results[0])); } }
    }
    public class GetVehicleSundryItemsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetVehicleSundryItemsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public VehicleSundryItem[] Result { get { this.RaiseExceptionIfNecessary(); return ((VehicleSundryItem[])(this.results[0])); } }
    }
    public class GetPaintAdditionalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetPaintAdditionalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Unboxing to double needs a boxed double: a boxed 12.5 returns 12.5, but a boxed int 12
        /// throws InvalidCastException, and null throws NullReferenceException.
        /// </summary>
        public double Result { get { this.RaiseExceptionIfNecessary(); return ((double)(this.results[0])); } }
    }
    public class GetPaintLoadingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetPaintLoadingCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Same double unboxing rule as GetPaintAdditional.
        /// </summary>
        public double Result { get { this.RaiseExceptionIfNecessary(); return ((double)(this.results[0])); } }
    }
    public class GetPaintRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetPaintRateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Same double unboxing rule as GetPaintAdditional.
        /// </summary>
        public double Result { get { this.RaiseExceptionIfNecessary(); return ((double)(this.results[0])); } }
    }
    public class GetModelListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetModelListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public ModelData[] Result { get { this.RaiseExceptionIfNecessary(); return ((ModelData[])(this.results[0])); } }
    }
    public class registerUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal registerUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Shares the UserRegistrationKey result type with getUserRegistrationKey, so code that
        /// handles one result can handle the other.
        /// </summary>
        public UserRegistrationKey Result { get { this.RaiseExceptionIfNecessary(); return ((UserRegistrationKey)(this.results[0])); } }
    }
    public class GetMakeListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetMakeListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public MakeData[] Result { get { this.RaiseExceptionIfNecessary(); return ((MakeData[])(this.results[0])); } }
    }
    public class getUserRegistrationKeyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal getUserRegistrationKeyCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public UserRegistrationKey Result { get { this.RaiseExceptionIfNecessary(); return ((UserRegistrationKey)(this.results[0])); } }
    }
    public class GetCYRODORJobIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetCYRODORJobIDCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// A string cast accepts null, so an empty reply gives a null Result rather than an
        /// exception.
        /// </summary>
        public string Result { get { this.RaiseExceptionIfNecessary(); return ((string)(this.results[0])); } }
    }
    public class GetRepairCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetRepairCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// Same double unboxing rule as GetPaintAdditional.
        /// </summary>
        public double Result { get { this.RaiseExceptionIfNecessary(); return ((double)(this.results[0])); } }
    }
    public class GetYearListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private readonly object[] results;
        internal GetYearListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// An array cast, so a null results[0] gives a null Result; the boxed value must be an
        /// int[], and a long[] would throw InvalidCastException.
        /// </summary>
        public int[] Result { get { this.RaiseExceptionIfNecessary(); return ((int[])(this.results[0])); } }
    }
}
