/*
 * Declares the managed class for a licensed COM control whose CLSID is the Guid on DrDwgClass.
 * Every member is an extern stub with no managed body, so each call is handed by the runtime to
 * the COM object, and all behaviour lives in the control. Most methods return a short straight
 * from the control, and getters send values back through ref parameters. Many calls address state
 * the control keeps between calls: a viewport number, or a layer, block, style, entity, hyperlink
 * or redline index. Count methods pair with indexed getters, and several features come as
 * Start/Stop or Add/Modify/Delete families that act on that shared state.
 */
namespace DRDWG50Lib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport makes the runtime create instances through COM from the Guid, so construction
    /// needs the control to be registered on the machine. ComSourceInterfaces names _DDrDwgEvents
    /// as the outgoing event interface, which the class surfaces through _DDrDwgEvents_Event. The
    /// type-library flags mark it as a creatable, licensed control, so creating it may depend on a
    /// licence being available to COM. The DispId on each member is the dispatch number that
    /// late-bound callers use, so changing a DispId breaks those callers even when the method name
    /// stays the same.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(DRDWG50Lib._DDrDwgEvents))]
    [Guid("678422C7-2A9D-11D1-8687-0020AFED864D")]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class DrDwgClass : _DDrDwg, DrDwg, _DDrDwgEvents_Event
    {
        // Methods
        [DispId(0x29)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetLayerCount();
        /// <summary>
        /// LayerNo selects the layer, and name, colour, line type and visibility come back through
        /// ref parameters. LayerName is marshalled as a BSTR, so its current value goes in and the
        /// control's string comes back. GetLayerCount, just above, gives the number of layers to
        /// loop over.
        /// </summary>
        [DispId(0x2a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetLayerInfo(short LayerNo, [MarshalAs(UnmanagedType.BStr)] ref string LayerName, ref int Color, ref short LineType, ref short Visible);
        /// <summary>
        /// LtypeName is filled for the line type at Index. GetLTypeCount, further down, gives how
        /// many line types there are to enumerate.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2b)]
        public virtual extern short GetLineTypeInfo(short Index, [MarshalAs(UnmanagedType.BStr)] ref string LtypeName);
        [DispId(0x2c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetStyleCount();
        /// <summary>
        /// StyleInfo returns two strings, StyleName and FileName, both as BSTRs by reference.
        /// GetStyleCount, just above, gives the loop bound for Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2d)]
        public virtual extern short GetStyleInfo(short Index, [MarshalAs(UnmanagedType.BStr)] ref string StyleName, [MarshalAs(UnmanagedType.BStr)] ref string FileName);
        /// <summary>
        /// GetTileMode and SetTileMode, below, read and write the same short value, so a value read
        /// here can be written back unchanged.
        /// </summary>
        [DispId(0x2e)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetTileMode();
        /// <summary>
        /// Viewport number is an int here, and the three view-point coordinates are written back as
        /// doubles through ref. SetViewPoint takes the same four arguments by value, which allows a
        /// read-modify-write sequence.
        /// </summary>
        [DispId(0x2f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetViewPoint(int VPortNo, ref double VPointX, ref double VPointY, ref double VPointZ);
        /// <summary>
        /// Here the viewport number is a short, while most other viewport calls take an int, so an
        /// int must be cast. For example, viewport 3 passes as (short)3, but 32768 would wrap to
        /// -32768. The extents come back as four doubles, min X, min Y, max X and max Y.
        /// </summary>
        [DispId(0x30)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetVPortExtents(short nVPortNo, ref double dExtMinX, ref double dExtMinY, ref double dExtMaxX, ref double dExtMaxY);
        /// <summary>
        /// Pan also takes its viewport number as a short, and its offsets as doubles.
        /// </summary>
        [DispId(0x31)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Pan(short nVPortNo, double x, double y);
        [DispId(50)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ReDraw();
        [DispId(0x33)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short RestoreVPort(int nVPortNo);
        [DispId(0x34)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short SetFillMode(short FillMode);
        /// <summary>
        /// SetLayerInfo is the by-value counterpart of GetLayerInfo without the name: colour as
        /// int, and line type and visibility as short. The types match the getter's ref parameters,
        /// so a layer can be read, one field changed, and the rest passed back as read.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x35)]
        public virtual extern short SetLayerInfo(short nLayerNo, int lColor, short nLineType, short nVisible);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x36)]
        public virtual extern short SetTileMode(short nTileMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x37)]
        public virtual extern short SetViewPoint(int VPortNo, double VPointX, double VPointY, double VPointZ);
        /// <summary>
        /// ZoomExtents, ZoomScale, ZoomWindow, ZoomAll, ZoomPrevious, ZoomIn and ZoomOut all take
        /// an int viewport number. Any window corners or scale are doubles, unlike the short
        /// coordinates used by the redline calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x38)]
        public virtual extern short ZoomExtents(int lVPortNo);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x39)]
        public virtual extern short ZoomScale(int lVPortNo, double dScale);
        [DispId(0x3a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ZoomWindow(int VPortNo, double x1, double y1, double x2, double y2);
        /// <summary>
        /// GetActiveVPort returns an int, which matches the int taken by SetActiveVPort.
        /// GetMVPortCount and GetVPortCount also return int, while the other counts in this class
        /// are short.
        /// </summary>
        [DispId(0x3b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetActiveVPort();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(60)]
        public virtual extern int GetMVPortCount();
        [DispId(0x3d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetVPortCount();
        /// <summary>
        /// Redline coordinates are shorts, so each value must fit in -32768..32767. An int such as
        /// 40000 cast to short becomes -25536 (40000 − 65536) and lands somewhere else. Lines,
        /// boxes, highlights, text and hyperlinks all take two corner points this way.
        /// </summary>
        [DispId(0x3e)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short AddRedLine(short x1, short y1, short x2, short y2);
        /// <summary>
        /// AddRedCircle and AddRedCloud take a centre x, y and nRadius, all as shorts, with the
        /// same range limit as the other redline coordinates.
        /// </summary>
        [DispId(0x3f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short AddRedCircle(short x, short y, short nRadius);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x40)]
        public virtual extern short AddRedBox(short x1, short y1, short x2, short y2);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x41)]
        public virtual extern short AddRedCloud(short x, short y, short nRadius);
        /// <summary>
        /// Text placement uses two short corners. The text and font name go as BSTRs, while height
        /// is an int, not a short like the coordinates.
        /// </summary>
        [DispId(0x42)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short AddRedText(short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszText, [MarshalAs(UnmanagedType.BStr)] string szFontName, int height);
        /// <summary>
        /// Each Modify call takes nIndex first and then the same parameter list as its matching Add
        /// call. ModifyRedLine(i, …) therefore mirrors AddRedLine(…) with the index prepended.
        /// </summary>
        [DispId(0x43)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedLine(short nIndex, short x1, short y1, short x2, short y2);
        /// <summary>
        /// x and y are each declared as a single short by reference, and nCount says how many
        /// points there are. The signature carries no array length, so the count and the storage
        /// behind both references must agree. For example, three points need nCount 3, with three x
        /// values and three y values.
        /// </summary>
        [DispId(0x44)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedPolyLine(short nIndex, short nCount, ref short x, ref short y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x45)]
        public virtual extern short ModifyRedCircle(short nIndex, short x, short y, short nRadius);
        [DispId(70)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedCloud(short nIndex, short x, short y, short nRadius);
        [DispId(0x47)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedBox(short nIndex, short x1, short y1, short x2, short y2);
        [DispId(0x48)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedText(short nIndex, short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszText, [MarshalAs(UnmanagedType.BStr)] string szFontName, int height);
        /// <summary>
        /// DeleteRedline takes the same nIndex that the Modify calls use. DeleteAllRedlining,
        /// further down, takes no index.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x49)]
        public virtual extern short DeleteRedline(short nIndex);
        /// <summary>
        /// Takes a redline index and returns the control's short result. GetRedlineCount gives the
        /// count of redline items for a loop over nIndex.
        /// </summary>
        [DispId(0x4a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short EnumerateRedline(short nIndex);
        /// <summary>
        /// Same count-plus-two-references contract as ModifyRedPolyLine. AddRedLeader and
        /// AddRedFreehandCloud, further down, take their points the same way.
        /// </summary>
        [DispId(0x4b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short AddRedPolyLine(short nCount, ref short x, ref short y);
        /// <summary>
        /// Named views are keyed by the BSTR name. CreateNamedView and DisplayNamedView also take
        /// an int viewport number, but RemoveNamedView takes only the name, so the name alone has
        /// to identify the view.
        /// </summary>
        [DispId(0x4c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CreateNamedView(int nVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4d)]
        public virtual extern short RemoveNamedView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4e)]
        public virtual extern short SetActiveVPort(int lVPortNo);
        [DispId(0x4f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DisplayNamedView(int lVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        /// <summary>
        /// Clipboard rectangle corners are ints here, not the shorts used by the redline calls.
        /// </summary>
        [DispId(80)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CopyToClipboard(int x1, int y1, int x2, int y2);
        /// <summary>
        /// GetBlockCount bounds the nIndex passed to GetBlockName and the BlockIndex passed to
        /// ShowBlock, which are all short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x51)]
        public virtual extern short GetBlockCount();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x52)]
        public virtual extern short GetBlockName(short nIndex, [MarshalAs(UnmanagedType.BStr)] ref string szBlkName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x53)]
        public virtual extern short GetRedlineCount();
        /// <summary>
        /// The distance comes back twice, as a number in dDistance and as text in pszDistance, both
        /// through ref. The two points are doubles with an int viewport number.
        /// </summary>
        [DispId(0x54)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short MeasureDistance(int lVPortNo, double x1, double y1, double x2, double y2, ref double dDistance, [MarshalAs(UnmanagedType.BStr)] ref string pszDistance);
        [DispId(0x55)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetPerspectiveMode(int nVPort);
        /// <summary>
        /// bMode is a short, not a bool, so callers pass a number. GetPerspectiveMode returns a
        /// short for the same viewport number, which allows a round trip.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x56)]
        public virtual extern short SetPerspectiveMode(int nVPort, short bMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x57)]
        public virtual extern short GetLTypeCount();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x58)]
        public virtual extern short ZoomPrevious(int nVPortNo);
        [DispId(0x59)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ZoomIn(int nVPortNo);
        [DispId(90)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ZoomOut(int nVPortNo);
        /// <summary>
        /// StartRedLiningSelection and StopRedLiningSelection form a pair. StopRedlining, further
        /// down, is a separate call with its own DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x5b)]
        public virtual extern short StartRedLiningSelection();
        [DispId(0x5c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short StopRedLiningSelection();
        /// <summary>
        /// ModifyRedLiningColor changes one item picked by nIndex. SetRedLiningColor, below, takes
        /// no index, only the colour value.
        /// </summary>
        [DispId(0x5d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedLiningColor(short nIndex, int lColor);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x5e)]
        public virtual extern short SetRedLiningColor(int lColor);
        [DispId(0x5f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short StopEntitySelection();
        /// <summary>
        /// StartEntitySelection takes a short nSelection, and StopEntitySelection, just above,
        /// takes nothing, so the two are called as a start/stop pair.
        /// </summary>
        [DispId(0x60)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short StartEntitySelection(short nSelection);
        /// <summary>
        /// Layer number, line type, colour, thickness and elevation come back by ref, in the same
        /// order that SetEntityAttributes takes them by value. The LayerNo and LineType values are
        /// shorts, like the layer and line-type indices of the layer calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x61)]
        public virtual extern short GetEntityAttributes(short nIndex, ref short LayerNo, ref short LineType, ref int Color, ref double Thickness, ref double Elevation);
        [DispId(0x62)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short SetEntityAttributes(short nIndex, short LayerNo, short LineType, int Color, double Thickness, double Elevation);
        /// <summary>
        /// GetLimits and SetLimits use the same four doubles in the same order, min X, min Y, max
        /// X, max Y, so limits read here can be passed straight back.
        /// </summary>
        [DispId(0x63)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetLimits(ref double MinX, ref double MinY, ref double MaxX, ref double MaxY);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(100)]
        public virtual extern short SetLimits(double MinX, double MinY, double MaxX, double MaxY);
        [DispId(0x65)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ZoomAll(int lVPortNo);
        /// <summary>
        /// The version is returned as text through a BSTR by reference, and the short result is
        /// separate from that string.
        /// </summary>
        [DispId(0x66)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetDrawingVersion([MarshalAs(UnmanagedType.BStr)] ref string sVersion);
        [DispId(0x67)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DeleteAllRedlining();
        /// <summary>
        /// The chosen point is written back as three doubles, x, y and z, through ref parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68)]
        public virtual extern short SelectPoint(ref double x, ref double y, ref double z);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x69)]
        public virtual extern short AddRedLeader(short nCount, ref short x, ref short y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6a)]
        public virtual extern short ModifyRedLeader(short nIndex, short nCount, ref short x, ref short y);
        /// <summary>
        /// ReadTime and DrawTime are both written back as doubles through ref parameters.
        /// </summary>
        [DispId(0x6b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GoodTimes(ref double ReadTime, ref double DrawTime);
        [DispId(0x6c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short SaveRedline();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6d)]
        public virtual extern short AddRedHighlight(short x1, short y1, short x2, short y2);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6e)]
        public virtual extern short ModifyRedHighlight(short nIndex, short x1, short y1, short x2, short y2);
        /// <summary>
        /// MakePreviewBmp takes a drawing name and an output file. SaveAsBMPFile also takes a width
        /// and height, and DrawOnClipboard takes a drawing name and size but no output file.
        /// </summary>
        [DispId(0x6f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short MakePreviewBmp([MarshalAs(UnmanagedType.BStr)] string DrawingName, [MarshalAs(UnmanagedType.BStr)] string BmpFile);
        [DispId(0x70)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Print();
        /// <summary>
        /// Print takes no arguments, while PrintVport takes a short viewport number, not the int
        /// used by most viewport calls.
        /// </summary>
        [DispId(0x71)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short PrintVport(short VPortNo);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x72)]
        public virtual extern short StartRubberBand(short BandType);
        /// <summary>
        /// The bool parameters in this class carry no MarshalAs, so COM interop marshals them as
        /// VARIANT_BOOL by default.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x73)]
        public virtual extern short ShowBlock(short BlockIndex, bool Show);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x74)]
        public virtual extern short AddRedFreehandCloud(short nCount, ref short x, ref short y);
        [DispId(0x75)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyRedFreehandCloud(short nIndex, short nCount, ref short x, ref short y);
        /// <summary>
        /// Redlining views are keyed by BSTR name. Create, display, remove and rename take names,
        /// while GetRedliningViewCount, GetRedliningViewName and GetRedliningViewIndex convert
        /// between a short index and a name. Enumeration therefore runs from the count through the
        /// names.
        /// </summary>
        [DispId(0x76)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short CreateRedliningView(int nVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        [DispId(0x77)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DisplayRedliningView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [DispId(120)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short RemoveRedliningView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        /// <summary>
        /// Both the old and the new name are passed as BSTRs, and no index is involved.
        /// </summary>
        [DispId(0x79)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short RenameRedliningView([MarshalAs(UnmanagedType.BStr)] string szOldName, [MarshalAs(UnmanagedType.BStr)] string szNewName);
        /// <summary>
        /// The hyperlink area is two short corners, and the link text and location are BSTRs.
        /// ModifyHyperlink takes the same list after an nIndex, and GetHyperlinkCount bounds that
        /// index.
        /// </summary>
        [DispId(0x7a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short AddHyperlink(short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszLinkText, [MarshalAs(UnmanagedType.BStr)] string pszLinkLocn);
        [DispId(0x7b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DeleteHyperlink(short nIndex);
        [DispId(0x7c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DeleteAllHyperlinks();
        [DispId(0x7d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetHyperlinkCount();
        [DispId(0x7e)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetRedliningViewCount();
        [DispId(0x7f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetRedliningViewName(short nIndex, [MarshalAs(UnmanagedType.BStr)] ref string szViewName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x80)]
        public virtual extern short GetRedliningViewIndex([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [DispId(0x81)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ModifyHyperlink(short nIndex, short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszLinkText, [MarshalAs(UnmanagedType.BStr)] string pszLinkLocn);
        /// <summary>
        /// The output path is passed as a BSTR, and the short result is the control's return value.
        /// </summary>
        [DispId(130)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short SaveAsMetafile([MarshalAs(UnmanagedType.BStr)] string lpszMetaFile);
        [DispId(0x83)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ShowRedlining();
        [DispId(0x84)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short HideRedlining();
        /// <summary>
        /// BWPrint is a bool and Orientation is a short. ShowPrintDlg, further down, takes a
        /// separate bool of its own.
        /// </summary>
        [DispId(0x85)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short PrinterSetup(bool BWPrint, short Orientation);
        /// <summary>
        /// The device-context handle and the target rectangle are all passed as int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x86)]
        public virtual extern short PrintEmbeded(int hDC, int x, int y, int w, int h);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x87)]
        public virtual extern short SaveAsBMPFile([MarshalAs(UnmanagedType.BStr)] string szDWGFileName, int width, int height, [MarshalAs(UnmanagedType.BStr)] string szBMPFileName);
        [DispId(0x88)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short DrawOnClipboard([MarshalAs(UnmanagedType.BStr)] string szDWGFileName, int width, int height);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x89)]
        public virtual extern short BWDisplay(bool bBWFlag);
        [DispId(0x8a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short StopRedlining();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x8b)]
        public virtual extern short ShowPrintDlg(bool bPrintDlgDisplay);
        /// <summary>
        /// ShowMenuItem takes the menu ID as a BSTR string plus a bool, but HideMenuItem takes a
        /// short. A value used for one cannot be passed to the other without conversion.
        /// </summary>
        [DispId(140)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ShowMenuItem([MarshalAs(UnmanagedType.BStr)] string subMenuID, bool flag);
        [DispId(0x8d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short HideMenuItem(short subMenuID);
        /// <summary>
        /// DispId -552 is the standard DISPID_ABOUTBOX that containers invoke for an About command.
        /// It is the only member here that returns void.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        public virtual extern void AboutBox();
    }
}
