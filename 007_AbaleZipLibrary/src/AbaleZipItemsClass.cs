/*
 * Wraps a COM collection of zip items so managed code can iterate it with foreach. Its single
 * member is forwarded by the runtime to the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;

namespace AbaleZipLibrary
{
    [Guid("26D1D5B4-E3E7-4716-A9C2-65EB95B89DC6")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class AbaleZipItemsClass : IAbaleZipItems, AbaleZipItems, IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard enumerator dispatch ID. The custom marshaler turns the
        /// IEnumVARIANT returned by the COM object into an IEnumerator that yields each item as an
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public extern virtual IEnumerator GetEnumerator();
    }
}
