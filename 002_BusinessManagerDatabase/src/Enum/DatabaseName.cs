/*
 * DatabaseName values serve as .mdb file names, and Modules values serve as Protocol text in
 * queries.
 */
using System;

namespace BusinessManagerDatabase.Enum
{
    public enum DatabaseName
    {
         Bpsystem,
         EQ,
         PO,
         MelneroUser
    }

    public enum Modules
    {
        PNET, //0
        IAG, //1
        ARNIE, //2
        ORM, //3
    }
}
