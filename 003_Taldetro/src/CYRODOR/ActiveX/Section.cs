/*
 * Represents one crash-list section with its id, name, order value and operations. CrashList
 * builds one per server section, and this constructor in turn wraps each server operation in an
 * Operation, so the whole tree is copied from the server in one pass.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("442CB2B2-C65A-4857-84F2-AEC0C7375FAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Section: ISection
    {
        internal const string ClassId = "442CB2B2-C65A-4857-84F2-AEC0C7375FAC";
        internal const string InterfaceId = "24A9B800-5FAF-408F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD2C-C0DE-4D44-935F-36E509DBD8CD";

        private int id;
        private string name;
        /// <summary>
        /// Copied as given; neither this class nor CrashList sorts sections by this value, so
        /// SectionList keeps the server's order.
        /// </summary>
        private int order;
        
        private Operation[] operationList;

        public Section()
        {
        }

        public Section(Taldetro.CYRODOR.CYRODORWebService.Section s)
        {
            id = s.id;
            name = s.name;
            order = s.order;

            // A missing server operation list leaves OperationList null rather than empty, so
            // callers must check for null before iterating it.
            if (s.operationList != null)
            {
                operationList = new Operation[s.operationList.Length];
                for (int i = 0; i < s.operationList.Length; i++)
                {
                    operationList[i] = new Operation(s.operationList[i]);
                }
            }
        }

        public int Id
        {
            get { return id; }
        }

        public string Name
        {
            get { return name; }
        }

        public int Order
        {
            get { return order; }
        }

        public Operation[] OperationList
        {
            get { return operationList; }
        }

    }
}
