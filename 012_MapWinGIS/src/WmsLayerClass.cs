/*
 * Wraps a COM-registered WMS layer for .NET, with the runtime forwarding each extern call to the
 * native instance and marshalling strings as BSTRs.
 */
namespace MapWinGIS 
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("EE9A0CDA-162C-4663-A48F-A5A29C1071C6"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class WmsLayerClass : IWmsLayer, WmsLayer {
		[MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
		public virtual extern void Close();

		[MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string Serialize();

		/// <summary>
		/// The state string is passed in as a BSTR, and the native object's answer comes back as a
		/// bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		public virtual extern bool Deserialize([In, MarshalAs(UnmanagedType.BStr)] string state);
	}
}
