/*
 * Wraps a COM line entity that has only the general entity members, at the dispatch IDs the other
 * entity wrappers use. The runtime forwards each extern call to the native object and raises
 * events through the entity event interface.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class is declared with ComImport, so new creates the native object by the class GUID
    /// instead of running a managed constructor.
    /// </summary>
    [ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.IEntityEvents\0\0"), Guid("775F9F48-ED45-4B9F-8D4F-29FF487978FE"), ComImport, TypeLibType((short) 2)]
    public class CADLineClass : ICADLine, CADLine, IEntityEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xca)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EntName();
        [DispId(0xcb), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddEntity([In, MarshalAs(UnmanagedType.Interface)] Entity AEntity);
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateEntity();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FreeEntity();
        /// <summary>
        /// The bool argument and the result are marshalled as COM booleans.
        /// </summary>
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GetBoxPoints([In] bool Full);
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern double GetThickness();
        [DispId(0xdd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetLType([In, MarshalAs(UnmanagedType.Interface)] Entity Value);
        [DispId(0xde), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetLWeight([In] int Value);
        /// <summary>
        /// Source crosses as a COM interface pointer to Entity.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe0)]
        public virtual extern void AssignEntity([In, MarshalAs(UnmanagedType.Interface)] Entity Source);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xe1)]
        public virtual extern void Iterate([In, MarshalAs(UnmanagedType.Interface)] Converter AConverter);
    }
}
