using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MapWinGIS {
    /// <summary>
    /// CoClass: UndoListClass
    /// </summary>
    [Guid("0E144EFF-81A9-4B83-850C-47D1729331F5")]
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class UndoListClass : IUndoList, UndoList {
        
        /// <summary>
        /// DISPID: 4
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Undo([In] bool ZoomToShape = true);

        /// <summary>
        /// DISPID: 5
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Redo([In] bool ZoomToShape = true);

        /// <summary>
        /// DISPID: 9
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool BeginBatch();

        /// <summary>
        /// DISPID: 10
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int EndBatch();

        /// <summary>
        /// DISPID: 11
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add(
                        [In] tkUndoOperation operationType, 
                        [In] int LayerHandle, 
                        [In] int ShapeIndex);

        /// <summary>
        /// DISPID: 12
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// DISPID: 13
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearForLayer([In] int LayerHandle);
    }
}
