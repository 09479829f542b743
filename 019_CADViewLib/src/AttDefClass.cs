/*
 * Wraps a COM attribute-definition entity and forwards every call to the native object. It carries
 * the same entity members and dispatch IDs as the other entity wrappers, plus three text members
 * numbered 0x12d to 0x12f.
 */
namespace CADViewLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface((short) 0), ComSourceInterfaces("CADViewLib.IEntityEvents\0\0"), Guid("43F5BAF6-0764-4B61-B0D1-B512804A631F"), ComImport, TypeLibType((short) 2)]
    public class AttDefClass : IAttDef, AttDef, IEntityEvents_Event
    {
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EntName();
        [DispId(0xcb), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddEntity([In, MarshalAs(UnmanagedType.Interface)] Entity AEntity);
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CreateEntity();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FreeEntity();
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GetBoxPoints([In] bool Full);
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern double GetThickness();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0xdd)]
        public virtual extern void SetLType([In, MarshalAs(UnmanagedType.Interface)] Entity Value);
        [DispId(0xde), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetLWeight([In] int Value);
        [DispId(0xe0), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AssignEntity([In, MarshalAs(UnmanagedType.Interface)] Entity Source);
        [DispId(0xe1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Iterate([In, MarshalAs(UnmanagedType.Interface)] Converter AConverter);
        /// <summary>
        /// The managed string is marshalled as a BSTR for the native call.
        /// </summary>
        [DispId(0x12e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DoNewText([In, MarshalAs(UnmanagedType.BStr)] string ANewText);
        /// <summary>
        /// Base and Start are passed by reference in both directions: the caller's points go in,
        /// and whatever the native method leaves in them is copied back after the call returns.
        /// </summary>
        [DispId(0x12f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetBase([In] double AWidth, [In] double AHeight, [In, Out] ref tagFPoint Base, [In, Out] ref tagFPoint Start);
        /// <summary>
        /// Matrix is a VARIANT passed by reference, so the native side may hand back a different
        /// object than the caller supplied, and its type is not fixed here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12d)]
        public virtual extern void GetSHXMatrix([In, Out, MarshalAs(UnmanagedType.Struct)] ref object Matrix);
    }
}
