/*
 * Wraps a COM arc entity so managed code can call it. No logic runs in managed code, because every
 * member is an extern stub that the runtime forwards to the native object. The general entity
 * members use the same dispatch IDs as the other entity wrappers, and the indexed accessors read
 * or write point data one index at a time.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Type library flag 2 marks the class as creatable, and ClassInterface 0 generates no class
    /// interface, so callers reach it only through the interfaces it implements.
    /// </summary>
    [ComImport, TypeLibType((short) 2), ClassInterface((short) 0), Guid("09EE256C-303E-4B6E-9FFF-3D26E4E94A96"), ComSourceInterfaces("CADViewLib.IEntityEvents\0\0")]
    public class ArcClass : IArc, Arc, IEntityEvents_Event
    {
        /// <summary>
        /// The native BSTR result is converted to a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xca)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EntName();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcb)]
        public virtual extern void AddEntity([In, MarshalAs(UnmanagedType.Interface)] Entity AEntity);
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateEntity();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FreeEntity();
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GetBoxPoints([In] bool Full);
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern double GetThickness();
        [DispId(0xdd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetLType([In, MarshalAs(UnmanagedType.Interface)] Entity Value);
        [DispId(0xde), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetLWeight([In] int Value);
        [DispId(0xe0), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AssignEntity([In, MarshalAs(UnmanagedType.Interface)] Entity Source);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe1)]
        public virtual extern void Iterate([In, MarshalAs(UnmanagedType.Interface)] Converter AConverter);
        [DispId(0x191), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern double GetArea();
        /// <summary>
        /// get_Arrows and set_Arrows are SpecialName accessors that share DispId 0x198, so together
        /// they form one indexed read-write property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x198), SpecialName]
        public virtual extern tagFPoint get_Arrows([In] int Index);
        [SpecialName, DispId(0x198), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Arrows([In] int Index, [In] tagFPoint Value);
        [DispId(410), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern tagFPoint get_DottedPoints([In] int Index);
        /// <summary>
        /// Index is handed to the native object unchanged, so its valid range is enforced there,
        /// not here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a2), SpecialName]
        public virtual extern tagFPoint get_Points([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(420), SpecialName]
        public virtual extern TPolyFaceVertexIndexes get_PolyFaceVertexIndexes([In] int Index);
    }
}
