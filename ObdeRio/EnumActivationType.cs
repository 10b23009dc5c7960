/*
 * Defines activation types as the integers 1 to 4, which cross the COM boundary, so their values
 * must not change.
 */
namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    [Guid("CB983245-5AF3-45B4-90D7-87F3E981BEB9")]
    public enum EnumActivationType
    {
        Type_Activate = 2,
        Type_Any = 1,
        Type_Click = 3,
        Type_MouseMove = 4
    }
}
