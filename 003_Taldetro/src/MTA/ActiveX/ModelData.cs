/*
 * COM-creatable holder for one model's id and name, reached by COM clients only through
 * IModelData.
 */
#region Direct references

using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// No class interface is generated; InterfaceId matches IModelData's Guid.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid(ModelData.ClassId)]
    public class ModelData : IModelData
    {
        internal const string ClassId = "542CA2B2-B65A-4857-84F2-ACC0C7375FAC";
        internal const string InterfaceId = "04A9B800-5FAF-408F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD3D-C0DE-4D44-945F-26E509DBD8CD";
               
        /// <summary>
        /// Empty defaults make the parameterless constructor yield empty strings, not null; the
        /// other constructor stores its arguments as given.
        /// </summary>
        private string modelId = string.Empty;
        private string modelName = string.Empty;

        public ModelData() {}

        public ModelData(string modelId, string modelName)
        {
            this.modelId = modelId;
            this.modelName = modelName;
        }

        public string ModelId
        {
            get { return modelId; }
        }

        public string ModelName
        {
            get { return modelName; }
        }
    }
}
