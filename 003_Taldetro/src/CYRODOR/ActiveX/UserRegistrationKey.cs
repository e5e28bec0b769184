/*
 * Carries the login and password issued by server registration; unlike the other wrappers its
 * properties are writable, and CYRODORWebService.GetUserRegistrationKey fills them through the
 * setters after registerUser rather than through the copying constructor.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("462CA2B2-B65A-4857-84F2-ACC0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class UserRegistrationKey:IUserRegistrationKey
    {
        internal const string ClassId = "462CA2B2-B65A-4857-84F2-ACC0C7375EAC";
        internal const string InterfaceId = "24A9B820-5EAF-428F-A3AF-FC537F26B4DE";
        internal const string EventsId = "7EBEBD2D-C0DE-4D44-945F-26E509DAD8CD";

        private string login;
        private string password;

        public UserRegistrationKey()
        {
        }

        /// <summary>
        /// Copies both values once; changing Login or Password afterwards does not touch the server
        /// object k.
        /// </summary>
        public UserRegistrationKey(Taldetro.CYRODOR.CYRODORWebService.UserRegistrationKey k)
        {
            login = k.login;
            password = k.password;
        }

        public string Login
        {
            get { return login; }
            set { login = value; }
        }
        public string Password
        {
            get { return password; }
            set { password = value; }
        }
    }
}
