/*
 * Declares an IUnknown-based COM interface with no IDispatch support. It maps a property's
 * dispatch ID to a category ID, then maps a category ID to a display name for a given locale.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    [Guid("4D07FC10-F931-11CE-B001-00AA006884E5")]
    [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    [ComImport]
    public interface ICategorizeProperties
    {
        /// <summary>
        /// The category returns through ppropcat, typed as the PROPCAT alias of int. It is the
        /// value to pass on to GetCategoryName.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        void MapPropertyToCategory([In] int dispid, [Out, ComAliasName("AbaleZipLibrary.PROPCAT")] out int ppropcat);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void GetCategoryName([In, ComAliasName("AbaleZipLibrary.PROPCAT")] int PROPCAT, [In] uint lcid, [Out, MarshalAs(UnmanagedType.BStr)] out string pbstrName);
    }
}
