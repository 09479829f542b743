/*
 * A managed wrapper for a COM actions collection. Constructing it asks COM for the object
 * registered under the class GUID. Each extern member is forwarded to that object by its dispatch
 * ID, and events arrive through the named source interface.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType((short) 2), ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.IActionsEvents\0\0"), Guid("58ABA811-4810-4734-9B71-DB0B38198CAF")]
    public class ActionsClass : IActions, Actions, IActionsEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(203)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CADViewXAction Add([In, MarshalAs(UnmanagedType.Struct)] object Item);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(204)]
        public virtual extern int Remove([In, MarshalAs(UnmanagedType.Struct)] object Item);
    }
}
