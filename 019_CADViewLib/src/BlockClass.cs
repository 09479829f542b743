/*
 * Wraps a COM block entity and exposes only the general entity members, using the same dispatch
 * IDs as the other entity wrappers. The runtime forwards each call to the native object.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.IEntityEvents\0\0"), Guid("4C9FCC60-6EF8-4F2F-BC6F-4CCD5D6BE4AF"), ComImport, TypeLibType((short) 2)]
    public class BlockClass : IBlock, Block, IEntityEvents_Event
    {
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EntName();
        /// <summary>
        /// AEntity crosses as a COM interface pointer to the Entity interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcb)]
        public virtual extern void AddEntity([In, MarshalAs(UnmanagedType.Interface)] Entity AEntity);
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateEntity();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcd)]
        public virtual extern void FreeEntity();
        /// <summary>
        /// Both Full and the result are marshalled as COM booleans, and what Full changes is
        /// decided by the native method.
        /// </summary>
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GetBoxPoints([In] bool Full);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xcf)]
        public virtual extern double GetThickness();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xdd)]
        public virtual extern void SetLType([In, MarshalAs(UnmanagedType.Interface)] Entity Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xde)]
        public virtual extern void SetLWeight([In] int Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe0)]
        public virtual extern void AssignEntity([In, MarshalAs(UnmanagedType.Interface)] Entity Source);
        /// <summary>
        /// AConverter is passed to the native iteration as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe1)]
        public virtual extern void Iterate([In, MarshalAs(UnmanagedType.Interface)] Converter AConverter);
    }
}
