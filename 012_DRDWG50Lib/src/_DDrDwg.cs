/*
 * Declares a managed view of a COM dispatch interface through which C# code drives a drawing
 * viewer component. The calls cover viewports and zoom, layer, block, style and line type tables,
 * printing and image export, and adding, changing and deleting redline markups and hyperlinks. No
 * member has a body: the runtime routes each call through IDispatch to the component, which does
 * all the work. Most members return a short produced by the component, and further results come
 * back through ref parameters. Tables are read by count then index, such as GetLayerCount followed
 * by GetLayerInfo for each index, and Modify and Delete calls name a markup by its index.
 */
namespace DRDWG50Lib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid must equal the interface id the component exposes, or the cast from the component
    /// object fails. Because the interface is IDispatch-only, the runtime looks members up by
    /// DispId and not by their order in this list, so members can be reordered freely but no DispId
    /// may change. FHidden only marks the type as hidden for type browsers.
    /// </summary>
    [Guid("678422C5-2A9D-11D1-8687-0020AFED864D"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport]
    public interface _DDrDwg
    {
        /// <summary>
        /// The DispId here is negative, the stock dispatch id range of OLE Automation, unlike the
        /// positive ids of every other member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        void AboutBox();
        /// <summary>
        /// The rectangle corners are 16-bit values, like the other markup calls, while the link
        /// text and location are marshaled as BSTRs for the duration of the call. What the returned
        /// short holds is decided by the component.
        /// </summary>
        [DispId(0x7a), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short AddHyperlink(short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszLinkText, [MarshalAs(UnmanagedType.BStr)] string pszLinkLocn);
        /// <summary>
        /// Markup coordinates are shorts, so only -32768 to 32767 fit. Passing an int of 40000
        /// needs a cast, which in an unchecked context wraps to 40000 - 65536 = -25536 and lands
        /// the box far from the intended spot.
        /// </summary>
        [DispId(0x40), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short AddRedBox(short x1, short y1, short x2, short y2);
        /// <summary>
        /// Takes a center point and a radius; ModifyRedCircle below takes the same three values
        /// after a markup index.
        /// </summary>
        [DispId(0x3f), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short AddRedCircle(short x, short y, short nRadius);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x41)]
        short AddRedCloud(short x, short y, short nRadius);
        /// <summary>
        /// x and y are each a single short passed by reference next to nCount; how the component
        /// reads nCount points through them is part of its own contract, not of this declaration.
        /// AddRedLeader and AddRedPolyLine use the same shape.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x74)]
        short AddRedFreehandCloud(short nCount, ref short x, ref short y);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x6d)]
        short AddRedHighlight(short x1, short y1, short x2, short y2);
        [DispId(0x69), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short AddRedLeader(short nCount, ref short x, ref short y);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x3e)]
        short AddRedLine(short x1, short y1, short x2, short y2);
        [DispId(0x4b), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short AddRedPolyLine(short nCount, ref short x, ref short y);
        /// <summary>
        /// The box corners are shorts, but the font height is an int, and the text and font name
        /// travel as BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x42)]
        short AddRedText(short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszText, [MarshalAs(UnmanagedType.BStr)] string szFontName, int height);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x89)]
        short BWDisplay(bool bBWFlag);
        /// <summary>
        /// Unlike the markup calls, this region is given in ints, so values beyond the short range
        /// can be passed here without narrowing.
        /// </summary>
        [DispId(80), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short CopyToClipboard(int x1, int y1, int x2, int y2);
        /// <summary>
        /// Named views are created for a viewport number, yet RemoveNamedView takes only the name,
        /// so one name identifies a view regardless of which viewport created it.
        /// </summary>
        [DispId(0x4c), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short CreateNamedView(int nVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        /// <summary>
        /// Redlining views form their own set: created here, then shown, renamed, removed, counted,
        /// named by index or found by name through the calls that follow.
        /// </summary>
        [DispId(0x76), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short CreateRedliningView(int nVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x7c)]
        short DeleteAllHyperlinks();
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short DeleteAllRedlining();
        /// <summary>
        /// Removes one hyperlink by its index; GetHyperlinkCount gives the number of hyperlinks to
        /// pick from.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x7b)]
        short DeleteHyperlink(short nIndex);
        [DispId(0x49), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short DeleteRedline(short nIndex);
        [DispId(0x4f), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short DisplayNamedView(int lVPortNo, [MarshalAs(UnmanagedType.BStr)] string szViewName);
        [DispId(0x77), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short DisplayRedliningView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        /// <summary>
        /// Works from a drawing file name and an int width and height, so it does not need the
        /// drawing currently on display; SaveAsBMPFile takes the same three inputs plus an output
        /// path.
        /// </summary>
        [DispId(0x88), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short DrawOnClipboard([MarshalAs(UnmanagedType.BStr)] string szDWGFileName, int width, int height);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x4a)]
        short EnumerateRedline(short nIndex);
        /// <summary>
        /// Viewport numbers are ints here and in SetActiveVPort, while Pan, PrintVport and
        /// GetVPortExtents take them as shorts, so a value from this call must be narrowed before
        /// it goes to those.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x3b)]
        int GetActiveVPort();
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x51)]
        short GetBlockCount();
        /// <summary>
        /// A ref string must hold a value before the call, as C# requires; the marshaler passes it
        /// as a BSTR and copies back the string the component writes. GetBlockCount gives the
        /// number of blocks to index, and whether indices start at zero or one is up to the
        /// component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x52)]
        short GetBlockName(short nIndex, [MarshalAs(UnmanagedType.BStr)] ref string szBlkName);
        /// <summary>
        /// Fills five outputs for one entity. SetEntityAttributes takes the same five values by
        /// value, so a change to one field is made by reading all five here, editing one and
        /// writing all five back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x61)]
        short GetEntityAttributes(short nIndex, ref short LayerNo, ref short LineType, ref int Color, ref double Thickness, ref double Elevation);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x66)]
        short GetDrawingVersion([MarshalAs(UnmanagedType.BStr)] ref string sVersion);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x7d)]
        short GetHyperlinkCount();
        [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetLayerCount();
        /// <summary>
        /// Returns name, color, line type and visibility for one layer. SetLayerInfo accepts color,
        /// line type and visibility but no name, so layer names cannot be changed through this
        /// interface.
        /// </summary>
        [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetLayerInfo(short LayerNo, [MarshalAs(UnmanagedType.BStr)] ref string LayerName, ref int Color, ref short LineType, ref short Visible);
        /// <summary>
        /// The four bounds come back through ref doubles; SetLimits takes the same four values by
        /// value.
        /// </summary>
        [DispId(0x63), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetLimits(ref double MinX, ref double MinY, ref double MaxX, ref double MaxY);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x57)]
        short GetLTypeCount();
        [DispId(0x2b), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetLineTypeInfo(short Index, [MarshalAs(UnmanagedType.BStr)] ref string LtypeName);
        /// <summary>
        /// This count and GetVPortCount return ints, while every other count here returns a short.
        /// </summary>
        [DispId(60), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        int GetMVPortCount();
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x7e)]
        short GetRedliningViewCount();
        /// <summary>
        /// Maps a redlining view name to an index, the reverse of GetRedliningViewName below; both
        /// work with GetRedliningViewCount.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x80)]
        short GetRedliningViewIndex([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x7f)]
        short GetRedliningViewName(short nIndex, [MarshalAs(UnmanagedType.BStr)] ref string szViewName);
        [DispId(0x53), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetRedlineCount();
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x2c)]
        short GetStyleCount();
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetStyleInfo(short Index, [MarshalAs(UnmanagedType.BStr)] ref string StyleName, [MarshalAs(UnmanagedType.BStr)] ref string FileName);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        short GetTileMode();
        [DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        int GetVPortCount();
        /// <summary>
        /// Reads the view direction of one viewport as three doubles; SetViewPoint writes the same
        /// three values, and both take an int viewport number.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetViewPoint(int VPortNo, ref double VPointX, ref double VPointY, ref double VPointZ);
        /// <summary>
        /// The viewport number is a short here but an int in GetViewPoint just above, so the two
        /// calls are not fed the same variable without a cast.
        /// </summary>
        [DispId(0x30), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetVPortExtents(short nVPortNo, ref double dExtMinX, ref double dExtMinY, ref double dExtMaxX, ref double dExtMaxY);
        /// <summary>
        /// The two timing values are returned only through the ref doubles, not through the short
        /// result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x6b)]
        short GoodTimes(ref double ReadTime, ref double DrawTime);
        /// <summary>
        /// Takes the menu id as a short, while ShowMenuItem takes it as a string plus a bool flag.
        /// </summary>
        [DispId(0x8d), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short HideMenuItem(short subMenuID);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x84)]
        short HideRedlining();
        /// <summary>
        /// The viewport number is a short, while the pan offsets are doubles in drawing units and
        /// not short markup coordinates.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x31)]
        short Pan(short nVPortNo, double x, double y);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x6f)]
        short MakePreviewBmp([MarshalAs(UnmanagedType.BStr)] string DrawingName, [MarshalAs(UnmanagedType.BStr)] string BmpFile);
        /// <summary>
        /// Returns the distance twice, as a double and as a string formed by the component, both
        /// through ref parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x54)]
        short MeasureDistance(int lVPortNo, double x1, double y1, double x2, double y2, ref double dDistance, [MarshalAs(UnmanagedType.BStr)] ref string pszDistance);
        /// <summary>
        /// Each Modify call repeats the arguments of its Add counterpart after a leading nIndex
        /// that names the existing markup to change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x47)]
        short ModifyRedBox(short nIndex, short x1, short y1, short x2, short y2);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x45)]
        short ModifyRedCircle(short nIndex, short x, short y, short nRadius);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(70)]
        short ModifyRedCloud(short nIndex, short x, short y, short nRadius);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x75)]
        short ModifyRedFreehandCloud(short nIndex, short nCount, ref short x, ref short y);
        [DispId(110), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyRedHighlight(short nIndex, short x1, short y1, short x2, short y2);
        [DispId(0x6a), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyRedLeader(short nIndex, short nCount, ref short x, ref short y);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x43)]
        short ModifyRedLine(short nIndex, short x1, short y1, short x2, short y2);
        /// <summary>
        /// Changes the color of one existing markup by index, whereas SetRedLiningColor sets a
        /// color with no index.
        /// </summary>
        [DispId(0x5d), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyRedLiningColor(short nIndex, int lColor);
        [DispId(0x44), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyRedPolyLine(short nIndex, short nCount, ref short x, ref short y);
        [DispId(0x48), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyRedText(short nIndex, short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszText, [MarshalAs(UnmanagedType.BStr)] string szFontName, int height);
        [DispId(0x81), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ModifyHyperlink(short nIndex, short x1, short y1, short x2, short y2, [MarshalAs(UnmanagedType.BStr)] string pszLinkText, [MarshalAs(UnmanagedType.BStr)] string pszLinkLocn);
        [DispId(0x55), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short GetPerspectiveMode(int nVPort);
        /// <summary>
        /// The device context handle and the placement rectangle are passed as ints.
        /// </summary>
        [DispId(0x86), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short PrintEmbeded(int hDC, int x, int y, int w, int h);
        /// <summary>
        /// Print setup is spread over this call, ShowPrintDlg, Print and PrintVport; only
        /// PrintVport narrows printing to one viewport.
        /// </summary>
        [DispId(0x85), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short PrinterSetup(bool BWPrint, short Orientation);
        [DispId(0x70), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short Print();
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x71)]
        short PrintVport(short VPortNo);
        [DispId(0x79), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short RenameRedliningView([MarshalAs(UnmanagedType.BStr)] string szOldName, [MarshalAs(UnmanagedType.BStr)] string szNewName);
        /// <summary>
        /// DispId(50) is the same as 0x32, so it sits between Pan at 0x31 and RestoreVPort at 0x33;
        /// decimal and hex ids are mixed throughout and only the numeric value matters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        short ReDraw();
        [DispId(0x4d), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short RemoveNamedView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(120)]
        short RemoveRedliningView([MarshalAs(UnmanagedType.BStr)] string szViewName);
        [DispId(0x33), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short RestoreVPort(int nVPortNo);
        /// <summary>
        /// Renders the named drawing at the given pixel size and writes it to the bitmap path; the
        /// result short comes from the component.
        /// </summary>
        [DispId(0x87), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SaveAsBMPFile([MarshalAs(UnmanagedType.BStr)] string szDWGFileName, int width, int height, [MarshalAs(UnmanagedType.BStr)] string szBMPFileName);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(130)]
        short SaveAsMetafile([MarshalAs(UnmanagedType.BStr)] string lpszMetaFile);
        [DispId(0x6c), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SaveRedline();
        /// <summary>
        /// The chosen point comes back through three ref doubles, which must be assigned before the
        /// call as C# requires for ref arguments.
        /// </summary>
        [DispId(0x68), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SelectPoint(ref double x, ref double y, ref double z);
        [DispId(0x4e), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SetActiveVPort(int lVPortNo);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x34)]
        short SetFillMode(short FillMode);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x35)]
        short SetLayerInfo(short nLayerNo, int lColor, short nLineType, short nVisible);
        [DispId(100), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SetLimits(double MinX, double MinY, double MaxX, double MaxY);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x62)]
        short SetEntityAttributes(short nIndex, short LayerNo, short LineType, int Color, double Thickness, double Elevation);
        /// <summary>
        /// The mode is a short here, and GetPerspectiveMode returns the current mode as a short for
        /// the same int viewport number.
        /// </summary>
        [DispId(0x56), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SetPerspectiveMode(int nVPort, short bMode);
        [DispId(0x5e), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SetRedLiningColor(int lColor);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x36)]
        short SetTileMode(short nTileMode);
        [DispId(0x37), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short SetViewPoint(int VPortNo, double VPointX, double VPointY, double VPointZ);
        /// <summary>
        /// bool parameters go through IDispatch as Automation booleans; the block is picked by the
        /// same index used with GetBlockName.
        /// </summary>
        [DispId(0x73), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ShowBlock(short BlockIndex, bool Show);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(140)]
        short ShowMenuItem([MarshalAs(UnmanagedType.BStr)] string subMenuID, bool flag);
        [DispId(0x8b), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ShowPrintDlg(bool bPrintDlgDisplay);
        [DispId(0x83), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ShowRedlining();
        /// <summary>
        /// Entity selection is started here and ended by StopEntitySelection; the redline markups
        /// have their own pair, StartRedLiningSelection and StopRedLiningSelection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x60)]
        short StartEntitySelection(short nSelection);
        [DispId(0x72), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short StartRubberBand(short BandType);
        [DispId(0x5b), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short StartRedLiningSelection();
        [DispId(0x8a), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short StopRedlining();
        [DispId(0x5c), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short StopRedLiningSelection();
        [DispId(0x5f), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short StopEntitySelection();
        /// <summary>
        /// Every zoom call takes the viewport number as an int; ZoomScale adds a double factor and
        /// ZoomWindow two double corners in drawing units.
        /// </summary>
        [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomAll(int lVPortNo);
        [DispId(0x38), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomExtents(int lVPortNo);
        [DispId(0x59), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomIn(int nVPortNo);
        [DispId(90), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomOut(int nVPortNo);
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime), DispId(0x58)]
        short ZoomPrevious(int nVPortNo);
        [DispId(0x39), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomScale(int lVPortNo, double dScale);
        [DispId(0x3a), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig, MethodCodeType=MethodCodeType.Runtime)]
        short ZoomWindow(int VPortNo, double x1, double y1, double x2, double y2);
    }
}
