/*
 * Exposes a COM-registered vector object to .NET: creating the class asks COM for the coclass with
 * this GUID, and the runtime forwards each extern method to that native object by its DispId.
 */
namespace MapWinGIS 
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[ComImport, Guid("D226C4B1-C97C-469D-8CBC-8E3DF2139612"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class VectorClass : IVector, Vector {
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Normalize();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern double Dot([In, MarshalAs(UnmanagedType.Interface)] Vector V);

		/// <summary>
		/// The native result is handed back as a COM interface and wrapped as a Vector.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern Vector CrossProduct([In, MarshalAs(UnmanagedType.Interface)] Vector V);
	}
}
