/*
 * Declares the dual COM interface of the compression component, which AbaleCompressionClass
 * implements. The runtime routes each call to the matching COM method.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    /// <summary>
    /// FDual means calls can go through the vtable or through IDispatch using the DispIds. Both the
    /// declaration order and the DispIds must therefore match the COM definition.
    /// </summary>
    [Guid("8756EB8D-233E-45A9-8432-89EF9AD24522")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [ComImport]
    public interface IAbaleCompression
    {
        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals it as a VARIANT. Managed values are
        /// converted to VARIANT form on the way in, and results come back as boxed objects on the
        /// way out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3000)]
        abeCompressionError Compress([MarshalAs(UnmanagedType.Struct), In] ref object vaSource, [Out, MarshalAs(UnmanagedType.Struct)] out object vaCompressed, [In] bool bEndOfData);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3001)]
        abeCompressionError Uncompress([MarshalAs(UnmanagedType.Struct), In] ref object vaSource, [Out, MarshalAs(UnmanagedType.Struct)] out object vaUncompressed, [In] bool bEndOfData);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3002)]
        int CalculateCrc([MarshalAs(UnmanagedType.Struct), In] ref object vaData, [In] int lPreviousCrc);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5999)]
        bool License([In, MarshalAs(UnmanagedType.BStr)] string sLicense);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5000)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetErrorDescription([In] int lValue);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(-552)]
        void AboutBox();
    }
}
