/*
 * Declares a COM interface for vector math whose work is done by a native COM object. The runtime
 * forwards each call through the interface identified by the GUID below, so no managed code runs
 * here. The second operand and the cross-product result both cross as COM interface pointers.
 */
namespace MapWinGIS {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("C60625AB-AD4C-405E-8CA2-62E36E4B3F73")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IVector {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Normalize();

        /// <summary>
        /// Dot returns a plain double, while CrossProduct returns a Vector interface pointer. Both
        /// take the other vector marked In, so it is marshaled in one direction only.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        double Dot([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Vector V);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Vector CrossProduct([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Vector V);
    }
}
