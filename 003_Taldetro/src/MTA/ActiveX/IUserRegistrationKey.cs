#region Direct references

using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{    
    /// <summary>
    /// Interface for user registration key
    /// </summary>
    [Guid("24A9B820-5EAF-428F-A3AF-FC537F26B4DE")]
    public interface IUserRegistrationKey
    {
        /// <summary>
        /// Unlike the other data interfaces, both members are writable.
        /// </summary>
        string Login { get; set; }
        string Password{ get; set; }
    }
}
