/*
 * Carries the operation id and four time values for one operation, copied once from the server
 * object and read-only after that; CYRODORWebService.GetOperationTimeList maps each server entry
 * to one of these in order, returning null when the server sends no list.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("442CB2B2-C65A-4857-84F2-ACC0C7375FAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class OperationTime:IOperationTime
    {
        internal const string ClassId = "442CB2B2-C65A-4857-84F2-ACC0C7375FAC";
        internal const string InterfaceId = "03A9B820-5EAF-408F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD2D-C0DE-4D44-935F-26E509DBD8CD";
		
        private int operationId;
        private double timeRR;
        private double timeREF;
        private double timeREF2;
        private double timeREF3;

        /// <summary>
        /// Leaves the id at 0 and every time at 0.0, so a default instance cannot be told apart
        /// from an operation whose times really are zero.
        /// </summary>
        public OperationTime()
        {
        }

        public OperationTime(Taldetro.CYRODOR.CYRODORWebService.OperationTime o)
        {
            operationId = o.operationId;
            timeRR = o.timeRR;
            timeREF = o.timeREF;
            timeREF2 = o.timeREF2;
            timeREF3 = o.timeREF3;
        }

        public int OperationId
        {
            get { return operationId; }
        }

        public double TimeRR
        {
            get { return timeRR; }
        }

        public double TimeREF
        {
            get { return timeREF; }
        }

        public double TimeREF2
        {
            get { return timeREF2; }
        }

        public double TimeREF3
        {
            get { return timeREF3; }
        }
    }
}
