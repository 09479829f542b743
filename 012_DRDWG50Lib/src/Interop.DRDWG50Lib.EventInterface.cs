/*
 * Declares the COM event source interface of a drawing control and one .NET delegate per event.
 * The control raises each event by calling IDispatch::Invoke with a dispatch ID, and the runtime
 * matches that ID to the method carrying the same DispId. The delegates copy each method's
 * parameter list so that .NET handlers can be attached to these events. The interface and its
 * delegates must keep the same signatures, or a handler will not match the call it is meant to
 * receive.
 */
namespace DRDWG50Lib {

  // Summary:
  //     Event interface

  [System.Runtime.InteropServices.Guid("678422C6-2A9D-11D1-8687-0020AFED864D")]
  [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
  [System.Runtime.InteropServices.TypeLibType((short)4096)]
  [System.Runtime.InteropServices.ComImport]
  public interface _DDrDwgEvents {
    /// <summary>
    /// Because the interface is dispatch-only, the runtime routes calls by DispId rather than by
    /// declaration order. Changing an ID here sends a call from the control to a different method,
    /// or to none at all.
    /// </summary>
    [System.Runtime.InteropServices.DispId(1)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void SelectPoint(int lVPortNo, int x, int y);
    [System.Runtime.InteropServices.DispId(2)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void SelectedRedLining(short nIndex);
    [System.Runtime.InteropServices.DispId(3)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void SelectEntity(short nEntity);
    /// <summary>
    /// The negative IDs -606, -605 and -607 are the standard OLE stock mouse-event IDs. They mark
    /// MouseMove, MouseDown and MouseUp as the usual control mouse events, so Button and Shift
    /// carry mouse-button and modifier-key states.
    /// </summary>
    [System.Runtime.InteropServices.DispId(-606)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void MouseMove(short Button,
      short Shift,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    [System.Runtime.InteropServices.DispId(-605)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void MouseDown(short Button,
      short Shift,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    /// <summary>
    /// The OLE_XPOS_PIXELS and OLE_YPOS_PIXELS aliases mark x and y as pixel coordinates.
    /// SelectPoint receives its own int x and y, which carry no such alias.
    /// </summary>
    [System.Runtime.InteropServices.DispId(-607)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void MouseUp(short Button, short Shift,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x,
      [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    [System.Runtime.InteropServices.DispId(4)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    void Help(short Context);
  }

  /// <summary>
  /// ComVisible(false) hides these delegates from COM. Each one is used only on the .NET side and
  /// matches the parameters of the interface method with the same name.
  /// </summary>
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_HelpEventHandler(short Context);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_MouseDownEventHandler(short Button, short Shift, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_MouseMoveEventHandler(short Button, short Shift, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_MouseUpEventHandler(short Button, short Shift, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_SelectEntityEventHandler(short nEntity);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_SelectPointEventHandler(int lVPortNo, int x, int y);
  [System.Runtime.InteropServices.ComVisible(false)]
  public delegate void _DDrDwgEvents_SelectedRedLiningEventHandler(short nIndex);
}
