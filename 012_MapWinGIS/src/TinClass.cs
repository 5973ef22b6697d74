using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MapWinGIS {
    /// <summary>
    /// CoClass: TinClass
    /// </summary>
    [Guid("677B1AF6-A28D-4FAB-8A5F-0F8763D88638")]
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class TinClass : ITin, Tin {
        
        /// <summary>
        /// DISPID: 1
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Open(
                        [In, MarshalAs(UnmanagedType.BStr)] string TinFile, 
                        [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// DISPID: 2
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool CreateNew(
                        [In, MarshalAs(UnmanagedType.Interface)] Grid Grid, 
                        [In] double Deviation, 
                        [In] SplitMethod SplitTest, 
                        [In] double STParam, 
                        [In] int MeshDivisions, 
                        [In, Optional, DefaultParameterValue(1073741824)] int MaximumTriangles, 
                        [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// DISPID: 3
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Save(
                        [In, MarshalAs(UnmanagedType.BStr)] string TinFilename, 
                        [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// DISPID: 4
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Close();

        /// <summary>
        /// DISPID: 5
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Select(
                        [In, Out] ref int TriangleHint, 
                        [In] double x, 
                        [In] double y, 
                        out double Z);

        /// <summary>
        /// DISPID: 13
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Triangle(
                        [In] int TriIndex, 
                        out int vtx1Index, 
                        out int vtx2Index, 
                        out int vtx3Index);

        /// <summary>
        /// DISPID: 14
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Vertex(
                        [In] int VtxIndex, 
                        out double x, 
                        out double y, 
                        out double Z);

        /// <summary>
        /// DISPID: 15
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void max(
                        out double x, 
                        out double y, 
                        out double Z);

        /// <summary>
        /// DISPID: 16
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void min(
                        out double x, 
                        out double y, 
                        out double Z);

        /// <summary>
        /// DISPID: 18
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern bool get_IsNDTriangle([In] int TriIndex);

        /// <summary>
        /// DISPID: 19
        /// </summary>
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void TriangleNeighbors(
                        [In] int TriIndex, 
                        [In, Out] ref int triIndex1, 
                        [In, Out] ref int triIndex2, 
                        [In, Out] ref int triIndex3);

        /// <summary>
        /// DISPID: 20
        /// </summary>
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool CreateTinFromPoints([In] Array Points);
    }
}
