/*
 * Wraps a COM attribute entity. Every member is an extern stub dispatched to the native object,
 * and its members and dispatch IDs match those of the attribute-definition wrapper one for one.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Created through COM by the class GUID, with the entity event interface as its event source.
    /// </summary>
    [ComImport, TypeLibType((short) 2), ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.IEntityEvents\0\0"), Guid("9A6A346C-80BD-4064-AC14-55FCF8A1E254")]
    public class AttribClass : IAttrib, Attrib, IEntityEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xca)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EntName();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcb)]
        public virtual extern void AddEntity([In, MarshalAs(UnmanagedType.Interface)] Entity AEntity);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcc)]
        public virtual extern void CreateEntity();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcd)]
        public virtual extern void FreeEntity();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xce)]
        public virtual extern bool GetBoxPoints([In] bool Full);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcf)]
        public virtual extern double GetThickness();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xdd)]
        public virtual extern void SetLType([In, MarshalAs(UnmanagedType.Interface)] Entity Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xde)]
        public virtual extern void SetLWeight([In] int Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe0)]
        public virtual extern void AssignEntity([In, MarshalAs(UnmanagedType.Interface)] Entity Source);
        [DispId(0xe1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Iterate([In, MarshalAs(UnmanagedType.Interface)] Converter AConverter);
        /// <summary>
        /// The new text crosses to the native side as a BSTR.
        /// </summary>
        [DispId(0x12e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DoNewText([In, MarshalAs(UnmanagedType.BStr)] string ANewText);
        /// <summary>
        /// AWidth and AHeight go in by value, while Base and Start are copied in and copied back,
        /// so their values after the call come from the native method.
        /// </summary>
        [DispId(0x12f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetBase([In] double AWidth, [In] double AHeight, [In, Out] ref tagFPoint Base, [In, Out] ref tagFPoint Start);
        /// <summary>
        /// Because Matrix is a by-reference VARIANT, the object the caller holds may be replaced by
        /// whatever the native method returns in it.
        /// </summary>
        [DispId(0x12d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetSHXMatrix([In, Out, MarshalAs(UnmanagedType.Struct)] ref object Matrix);
    }
}
