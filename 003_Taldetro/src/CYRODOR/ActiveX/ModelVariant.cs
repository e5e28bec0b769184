/*
 * Read-only snapshot of one model variant from the server, copied field by field, which COM
 * clients reach only through IModelVariant because ClassInterfaceType.None generates no class
 * interface. CYRODORWebService.GetModelVariantList creates one per server entry in the same order,
 * and returns null rather than an empty array when the server gives no list.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("532FA2B2-B65A-4857-84F2-ACC0C7375FAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ModelVariant : IModelVariant
    {
        internal const string ClassId = "532FA2B2-B65A-4857-84F2-ACC0C7375FAC";
        internal const string InterfaceId = "04A9B800-5FAF-508F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD3D-C0DE-4D44-945F-26E509DBD8CD";
		
        private string variantId;
        private string variantName;
        private int variantYear;
        private int variantDoors;
        private string variantBodyType;
        private string variantTransmission;
        private string variantEngine;
        private int variantMonth;
        private string nvic;
		
		/// <summary>
		/// A default instance leaves the string fields null and the year, doors and month at 0.
		/// </summary>
		public ModelVariant()
		{}
		
		/// <summary>
		/// Every value is copied at construction, so later changes to the server object are not
		/// seen here; a null v throws NullReferenceException before any field is set.
		/// </summary>
		public ModelVariant(Taldetro.CYRODOR.CYRODORWebService.ModelVariant v)
		{
			variantId = v.variantId;
			variantName = v.variantName;
			variantYear = v.variantYear;
			variantDoors = v.variantDoors;
			variantBodyType = v.variantBodyType;
			variantTransmission = v.variantTransmission;
			variantEngine = v.variantEngine;
			variantMonth = v.variantMonth;
			nvic = v.nvic;
		}

        public string VariantId
        {
            get { return variantId; }
        }

        public string VariantName
        {
            get { return variantName; }
        }

        public int VariantYear
        {
            get { return variantYear; }
        }

        public int VariantDoors
        {
            get { return variantDoors; }
        }

        public string VariantBodyType
        {
            get { return variantBodyType; }
        }

        public string VariantTransmission
        {
            get { return variantTransmission; }
        }

        public string VariantEngine
        {
            get { return variantEngine; }
        }

        public int VariantMonth
        {
            get { return variantMonth; }
        }

        public string Nvic
        {
            get { return nvic; }
        }
    }
}
