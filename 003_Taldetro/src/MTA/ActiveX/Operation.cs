/*
 * Wraps an operation record from the CYRODOR web service proxy as a read-only COM object exposed
 * through IOperation.
 */
using Taldetro.CYRODOR.CYRODORWebService;

using System.Runtime.InteropServices;

namespace Taldetro.MTA.ActiveX {
    /// <summary>
    /// InterfaceId matches IOperation's Guid; no class interface is generated.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), GuidAttribute(Operation.ClassId)]
    public class Operation : IOperation {
        #region Operation interface constants
        internal const string ClassId = "442CB2B2-B65A-4857-84F2-ACC0C7375FAC";
        internal const string InterfaceId = "03A9B820-5FAF-408F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD2D-C0DE-4D44-945F-26E509DBD8CD";
        #endregion

        #region Attributes declaration
        int             id      = 0;
        /// <summary>
        /// Unlike id and order, name has no initializer, so Name starts null.
        /// </summary>
        string	        name;     
        int             order   = 0;
        #endregion
        #region Constructor
        public Operation () {}
        /// <summary>
        /// Fully qualified since the plain name Operation means this class here; a null argument
        /// throws.
        /// </summary>
        public Operation (Taldetro.CYRODOR.CYRODORWebService.Operation o) {
            id      = o.id;
            name    = o.name;
            order   = o.order;
        }
        #endregion
        #region Public methods / Properties
        public int Id {
            get { return id; }
        }
        public string Name {
            get { return name; }
        }
        public int Order {
            get { return order; }
        }
        #endregion
    }
}
