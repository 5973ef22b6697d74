/*
 * Declares a native COM layer interface with three dispatch IDs, 13 to 15, for closing the layer
 * and for turning its state into a string and back.
 */
namespace MapWinGIS {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("74BFB63D-6DBC-41FF-A50F-22CD10BAC930")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IWmsLayer {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void Close();

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Serialize();

        /// <summary>
        /// Deserialize takes the string as a BSTR and reports its outcome as a bool. It shares the
        /// BSTR string form that Serialize returns, while Close returns nothing at all.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        bool Deserialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string state);
    }
}
