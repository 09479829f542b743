/*
 * Declares the dual COM interface of the zip item collection. It extends IEnumerable so managed
 * code can iterate it, and the enumeration call is forwarded to the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;

namespace AbaleZipLibrary
{
    [Guid("DE8D428A-DBFA-4F4E-949E-E3B4480F69F6")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [ComImport]
    public interface IAbaleZipItems : IEnumerable
    {
        /// <summary>
        /// The new modifier hides IEnumerable.GetEnumerator. This declaration, carrying DispId -4
        /// and the enumerator marshaler, is therefore the one bound to the COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
    }
}
