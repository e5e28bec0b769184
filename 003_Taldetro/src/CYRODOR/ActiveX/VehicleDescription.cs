/*
 * Read-only description of one vehicle variant, with make, model, variant name, year, id and NVIC
 * as sent by the server. CYRODORWebService.GetVehicleDescription builds one only when the server
 * returns a description and otherwise hands back null, so COM callers must test the result first.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("462EA2B2-B65A-4857-84F2-ACC0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class VehicleDescription : IVehicleDescription
    {
        internal const string ClassId = "462EA2B2-B65A-4857-84F2-ACC0C7375EAC";
        internal const string InterfaceId = "24A9B821-5EAF-428F-A3AF-FC537F26B4DE";
        internal const string EventsId = "7EBEBD2C-C0DE-4D44-945F-26E509DAD8CD";

        private string variantId;
        private string makeName;
        private string modelName;
        private int variantYear;
        private string variantName;
        private string variantNVIC;

        /// <summary>
        /// A default instance has null strings and a year of 0.
        /// </summary>
        public VehicleDescription()
        {
        }

        /// <summary>
        /// All six values are copied at construction, so the object stays fixed even if the server
        /// object changes; the variant id stays a string while the year is an int.
        /// </summary>
        public VehicleDescription(Taldetro.CYRODOR.CYRODORWebService.VehicleDescription v)
        {
            variantId = v.variantId;
            makeName = v.makeName;
            modelName = v.modelName;
            variantYear = v.variantYear;
            variantName = v.variantName;
            variantNVIC = v.variantNVIC;
        }

        public string VariantId
        {
            get { return variantId; }
        }

        public string MakeName
        {
            get { return makeName; }
        }

        public string ModelName
        {
            get { return modelName; }
        }

        public int VariantYear
        {
            get { return variantYear; }
        }

        public string VariantName
        {
            get { return variantName; }
        }        

        public string VariantNVIC
        {
            get { return variantNVIC; }         
        }        
    }
}
