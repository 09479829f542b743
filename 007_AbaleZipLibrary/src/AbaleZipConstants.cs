/*
 * Holds one constant, abcLastDisk, set to zero. The class is abstract and is never instantiated.
 */
using System;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    [Guid("56A2D05B-8DD4-4032-A4EE-99D2AE787684")]
    public abstract class AbaleZipConstants
    {
        public const int abcLastDisk = 0;
    }
}
