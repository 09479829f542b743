/*
 * Exposes a COM compression component to managed code. Each method has no managed body: the
 * runtime forwards the call to the COM object whose class is identified by the Guid attribute.
 * Buffers cross the boundary as VARIANTs, so callers pass and receive boxed objects. Status comes
 * back as an abeCompressionError value.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    /// <summary>
    /// FLicensed marks the class as needing a license when COM creates it. ClassInterfaceType.None
    /// means no extra class interface is generated, so members are reached through the listed
    /// interfaces.
    /// </summary>
    [Guid("EC53AF8C-5CBD-4C08-A957-9C211E314C64")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ComImport]
    public class AbaleCompressionClass : IAbaleCompression, AbaleCompression
    {
        /// <summary>
        /// vaSource goes in by reference as a VARIANT and vaCompressed is an out VARIANT, so the
        /// result's runtime type is whatever the COM object places there.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3000)]
        public extern virtual abeCompressionError Compress([MarshalAs(UnmanagedType.Struct), In] ref object vaSource, [Out, MarshalAs(UnmanagedType.Struct)] out object vaCompressed, [In] bool bEndOfData);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3001)]
        public extern virtual abeCompressionError Uncompress([MarshalAs(UnmanagedType.Struct), In] ref object vaSource, [Out, MarshalAs(UnmanagedType.Struct)] out object vaUncompressed, [In] bool bEndOfData);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3002)]
        public extern virtual int CalculateCrc([MarshalAs(UnmanagedType.Struct), In] ref object vaData, [In] int lPreviousCrc);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5999)]
        public extern virtual bool License([MarshalAs(UnmanagedType.BStr), In] string sLicense);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5000)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetErrorDescription([In] int lValue);
        /// <summary>
        /// DispId -552 is the standard OLE dispatch ID for an About box. FHidden keeps it out of
        /// type-library browsers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public extern virtual void AboutBox();
    }
}
