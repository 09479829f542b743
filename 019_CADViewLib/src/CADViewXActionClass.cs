/*
 * Wraps a COM action object whose two members each return a boolean from the native side. Both are
 * dispatched by ID, and events are raised through the action event interface.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface((short) 0), TypeLibType((short) 2), ComSourceInterfaces("CADViewLib.ICADViewXActionEvents\0\0"), Guid("30D137EC-D3E4-4A2D-BB28-C7D0866A01D2"), ComImport]
    public class CADViewXActionClass : ICADViewXAction, CADViewXAction, ICADViewXActionEvents_Event
    {
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Execute();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcf)]
        public virtual extern bool Update();
    }
}
