/*
 * Wraps a COM editor object whose clipboard and selection members return booleans or, for
 * SelectAll, an int. All the work happens in the native object, reached through each member's
 * dispatch ID, and events come through the editor event interface.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 2), ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.ICADEditorEvents\0\0"), Guid("DCCB2EC1-41F8-468F-9B7E-F467E8CCE3D7"), ComImport]
    public class CADEditorClass : ICADEditor, CADEditor, ICADEditorEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xc9)]
        public virtual extern bool Copy();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Paste();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcc)]
        public virtual extern bool Delete();
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PasteAtPoint([In] ref tagFPoint APoint);
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Cut();
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int SelectAll();
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        /// <summary>
        /// AItem crosses as a COM interface pointer to Entity.
        /// </summary>
        [DispId(210), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Select([In, MarshalAs(UnmanagedType.Interface)] Entity AItem);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xd4)]
        public virtual extern bool PasteAsBlock();
    }
}
