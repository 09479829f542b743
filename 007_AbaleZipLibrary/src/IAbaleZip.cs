/*
 * Declares the dual COM interface of the zip component, which AbaleZipClass implements. Each call
 * goes to the COM object. Most members return an abeError status rather than data. Data, where
 * there is any, comes back through out or ref parameters or, for GetErrorDescription, as a BSTR
 * string.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    /// <summary>
    /// For a ComImport dual interface, the declaration order below fixes each method's vtable slot.
    /// The DispIds serve only late-bound IDispatch calls.
    /// </summary>
    [Guid("FC80F76C-03C6-48C1-96B1-45C6E87B1794")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [ComImport]
    public interface IAbaleZip
    {
        /// <summary>
        /// The mask crosses as a BSTR. With a void return, failure can only appear as an exception
        /// from a failing HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3000)]
        void AddFilesToProcess([In, MarshalAs(UnmanagedType.BStr)] string sFileMask);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3001)]
        void AddFilesToExclude([In, MarshalAs(UnmanagedType.BStr)] string sFileMask);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3100)]
        abeError PreviewFiles([In] bool bCalcCompSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3101)]
        abeError ListZipContents();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3103)]
        abeError Zip();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3104)]
        abeError Unzip();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3105)]
        abeError RemoveFiles();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3106)]
        abeError TestZipFile([In] bool bCheckCompressedData);
        /// <summary>
        /// Declared after TestZipFile although its DispId is lower. Declaration order, not DispId,
        /// sets the vtable slot, so members must not be reordered to follow their DispIds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3102)]
        abeError GetZipFileInformation(out int lNbFiles, out int lCompressedSize, out int lUncompressedSize, out short nCompressionRatio, out bool bSpanned);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(-552)]
        void AboutBox();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3208)]
        abeError Convert([In, MarshalAs(UnmanagedType.BStr)] string sDestFilename);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5999)]
        bool License([In, MarshalAs(UnmanagedType.BStr)] string sLicense);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5000)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetErrorDescription([In] abeValueType xType, [In] int lValue);
        /// <summary>
        /// The ref parameter is marked both In and Out as IDispatch, so a dispatch object is sent
        /// and may be replaced by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3107)]
        abeError GetZipContents([MarshalAs(UnmanagedType.IDispatch), Out, In] ref object xContents, [In] abeContentsFormat xFormat);
    }
}
