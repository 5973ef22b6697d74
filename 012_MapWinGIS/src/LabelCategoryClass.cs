/*
 * Declares the COM class for a label category. Here it exposes only its string form: Serialize
 * returns a BSTR and Deserialize takes one back, and both are forwarded to the native object.
 */
namespace MapWinGIS {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("92ADD941-94C2-4A57-A058-E9999F21D6BF")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class LabelCategoryClass : ILabelCategory, LabelCategory {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string Serialize();

        /// <summary>
        /// Deserialize returns void, so no result reports its outcome to the caller, unlike the
        /// bool that IWmsLayer.Deserialize returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        public virtual extern void Deserialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string newVal);
    }
}
