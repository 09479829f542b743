/*
 * Managed wrapper for a COM zip component whose extern methods are each forwarded by the runtime
 * to the COM object. Most of them report status through an abeError return value, which callers
 * must check. A failing HRESULT still surfaces as a COM exception. Besides being called, the
 * object can raise events to managed handlers through the _IAbaleZipEvents_Event interface.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    /// <summary>
    /// ComSourceInterfaces names the outgoing event interface in a double-null-terminated list.
    /// This is what lets delegates added on _IAbaleZipEvents_Event be hooked to the COM object's
    /// connection points.
    /// </summary>
    [Guid("109F62DD-A274-4F75-9A88-3F982B953547")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("AbaleZipLibrary._IAbaleZipEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ComImport]
    public class AbaleZipClass : IAbaleZip, AbaleZip, _IAbaleZipEvents_Event
    {
        /// <summary>
        /// The mask is marshaled as a BSTR. The method returns nothing, so a problem shows up only
        /// as an exception from a failing HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3000)]
        public extern virtual void AddFilesToProcess([MarshalAs(UnmanagedType.BStr), In] string sFileMask);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3001)]
        public extern virtual void AddFilesToExclude([MarshalAs(UnmanagedType.BStr), In] string sFileMask);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3100)]
        public extern virtual abeError PreviewFiles([In] bool bCalcCompSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3101)]
        public extern virtual abeError ListZipContents();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3103)]
        public extern virtual abeError Zip();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3104)]
        public extern virtual abeError Unzip();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3105)]
        public extern virtual abeError RemoveFiles();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3106)]
        public extern virtual abeError TestZipFile([In] bool bCheckCompressedData);
        /// <summary>
        /// All five results arrive through out parameters, so they hold only what the COM object
        /// writes. Check the returned abeError before relying on them. nCompressionRatio is a
        /// 16-bit short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3102)]
        public extern virtual abeError GetZipFileInformation(out int lNbFiles, out int lCompressedSize, out int lUncompressedSize, out short nCompressionRatio, out bool bSpanned);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public extern virtual void AboutBox();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3208)]
        public extern virtual abeError Convert([MarshalAs(UnmanagedType.BStr), In] string sDestFilename);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5999)]
        public extern virtual bool License([MarshalAs(UnmanagedType.BStr), In] string sLicense);
        /// <summary>
        /// Unlike the compression class's version, this one takes an abeValueType. That lets the
        /// same int code be described according to which kind of value it is.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5000)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetErrorDescription([In] abeValueType xType, [In] int lValue);
        /// <summary>
        /// xContents is marshaled as IDispatch in both directions. The caller passes an object
        /// reference and may receive a different dispatch object back, shaped by xFormat.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3107)]
        public extern virtual abeError GetZipContents([MarshalAs(UnmanagedType.IDispatch), Out, In] ref object xContents, [In] abeContentsFormat xFormat);
    }
}
