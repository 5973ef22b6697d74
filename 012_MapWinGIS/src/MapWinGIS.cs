/*
 * Declares managed wrappers for three COM classes: a shape editor, a shape network and a
 * collection of shapefile categories, so .NET code can create them with new and call them through
 * their interfaces. None of the methods has a managed body. Each is an extern runtime call that
 * the interop layer forwards to the COM object behind the runtime-callable wrapper, marshalling
 * arguments as their attributes say. Strings cross as BSTRs, interface-typed parameters as COM
 * interface pointers, and object parameters as VARIANTs. The DispId on each method is its dispatch
 * identifier for late-bound callers, so it has to match the COM type library or those calls reach
 * the wrong member.
 */
namespace MapWinGIS
{
    using System;
    using System.Diagnostics;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid makes new ShapeEditorClass() activate the COM class registered
    /// under that CLSID. ClassInterfaceType.None means no class interface is generated, so callers
    /// reach the members through IShapeEditor or ShapeEditor.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("130B7AEB-0350-437F-B044-4839AEC92F22"), ClassInterface(ClassInterfaceType.None)]
    public class ShapeEditorClass : IShapeEditor, ShapeEditor
    {
        /// <summary>
        /// Returns the coordinates for pointIndex through the two out parameters. The bool from the
        /// COM method is the only success signal, so test it before using x and y.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(3)]
        public virtual extern bool get_PointXY([In] int pointIndex, out double x, out double y);
        /// <summary>
        /// DebuggerStepThrough on every member makes the debugger step over these wrappers instead
        /// of stopping in a method with no managed source.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough]
        public virtual extern bool UndoPoint();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10), DebuggerStepThrough]
        public virtual extern void Clear();
        [DebuggerStepThrough, DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CopyOptionsFrom([In, MarshalAs(UnmanagedType.Interface)] ShapeDrawingOptions Options);
        /// <summary>
        /// SpecialName marks get_SegmentLength and get_SegmentAngle as property getters, so the
        /// interface can present each as an indexed property keyed by segment index.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12), DebuggerStepThrough]
        public virtual extern double get_SegmentLength([In] int segmentIndex);
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13), SpecialName]
        public virtual extern double get_SegmentAngle([In] int segmentIndex);
        /// <summary>
        /// put_PointXY is the write counterpart of get_PointXY. It has its own DispId, 0x17 against
        /// 3, and carries no SpecialName, so it is an ordinary method rather than the setter half
        /// of a property.
        /// </summary>
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        public virtual extern bool put_PointXY([In] int pointIndex, [In] double x, [In] double y);
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x26)]
        public virtual extern bool StartEdit([In] int LayerHandle, [In] int ShapeIndex);
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2c)]
        public virtual extern bool StartUnboundShape([In] ShpfileType ShpType);
        [DispId(0x2f), DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool StartOverlay([In] tkEditorOverlay overlayType);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(0x31)]
        public virtual extern bool SaveChanges();
        /// <summary>
        /// The return attribute makes the marshaller turn the BSTR coming back from COM into a
        /// managed string.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(60), DebuggerStepThrough]
        public virtual extern string Serialize();
        /// <summary>
        /// Takes a string such as Serialize returns. Unlike ShapefileCategoriesClass.Deserialize,
        /// it reports success through its bool result.
        /// </summary>
        [DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough]
        public virtual extern bool Deserialize([In, MarshalAs(UnmanagedType.BStr)] string state);
    }

    /// <summary>
    /// TypeLibType((short) 2) is the raw value of TypeLibTypeFlags.FCanCreate, the flag
    /// ShapeEditorClass names directly, so this class is creatable with new in the same way.
    /// </summary>
    [ComImport, Guid("B655545F-1D9C-4D81-A73C-205FC2C3C4AB"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None)]
    public class ShapeNetworkClass : IShapeNetwork, ShapeNetwork
    {
        /// <summary>
        /// Shapefile and cBack cross as COM interface pointers, and cBack is Optional, so C#
        /// callers may leave it out. The int result comes straight back from the COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(1)]
        public virtual extern int Build([In, MarshalAs(UnmanagedType.Interface)] Shapefile Shapefile, [In] int ShapeIndex, [In] int FinalPointIndex, [In] double Tolerance, [In] AmbiguityResolution ar, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough]
        public virtual extern bool DeleteShape([In] int ShapeIndex);
        /// <summary>
        /// Header and cBack are optional interface pointers. If the caller omits Cellsize,
        /// DefaultParameterValue supplies 30.0, so RasterizeD8(true) behaves the same as
        /// RasterizeD8(true, null, 30.0, null) in C#.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough]
        public virtual extern Grid RasterizeD8([In] bool UseNetworkBounds, [In, Optional, MarshalAs(UnmanagedType.Interface)] GridHeader Header, [In, Optional, DefaultParameterValue((double) 30.0)] double Cellsize, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        [DebuggerStepThrough, DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool MoveUp([In] int UpIndex);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(5)]
        public virtual extern bool MoveDown();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(6)]
        public virtual extern bool MoveTo([In] int ShapeIndex);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(7)]
        public virtual extern bool MoveToOutlet();
        /// <summary>
        /// SpecialName getter that maps an int position to an int result, exposed as an indexed
        /// property on the interface.
        /// </summary>
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14), SpecialName]
        public virtual extern int get_AmbigShapeIndex([In] int Index);
        /// <summary>
        /// Converts the int it is given into a message string, marshalled back from a BSTR.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10), SpecialName]
        public virtual extern string get_ErrorMsg([In] int ErrorCode);
        /// <summary>
        /// Like Build, Open accepts an optional callback as a trailing interface parameter.
        /// </summary>
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        public virtual extern bool Open([In, MarshalAs(UnmanagedType.Interface)] Shapefile sf, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(0x15)]
        public virtual extern bool Close();
    }

    /// <summary>
    /// Same COM-import pattern, creatable through TypeLibType value 2, with its own CLSID in the
    /// Guid.
    /// </summary>
    [ComImport, TypeLibType((short) 2), Guid("1A3B0D02-9265-41B0-84BB-9E09F262FF82"), ClassInterface(ClassInterfaceType.None)]
    public class ShapefileCategoriesClass : IShapefileCategories, ShapefileCategories
    {
        /// <summary>
        /// Add and Insert take a name as a BSTR and hand back the resulting ShapefileCategory as a
        /// COM interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5), DebuggerStepThrough]
        public virtual extern ShapefileCategory Add([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(6), DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern ShapefileCategory Insert([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DebuggerStepThrough, DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(8)]
        public virtual extern void Clear();
        /// <summary>
        /// get_Item and set_Item share DispId 9. Under IDispatch one ID serves both the
        /// property-get and the property-put of the indexed Item property, so changing only one of
        /// them splits the property for late-bound callers.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName, DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern ShapefileCategory get_Item([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9), DebuggerStepThrough, SpecialName]
        public virtual extern void set_Item([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] ShapefileCategory pVal);
        /// <summary>
        /// Generate picks the field by index, and Generate2 picks it by name. Both take the
        /// classification type and the number of classes.
        /// </summary>
        [DispId(10), DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Generate([In] int FieldIndex, [In] tkClassificationType ClassificationType, [In] int numClasses);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(13)]
        public virtual extern void ApplyExpressions();
        [DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        public virtual extern void ApplyExpression([In] int CategoryIndex);
        /// <summary>
        /// ApplyColorScheme, ApplyColorScheme2 and ApplyColorScheme3 share the type and scheme
        /// arguments. The second adds a tkShapeElements target, and the third adds a start and end
        /// category index after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(15)]
        public virtual extern void ApplyColorScheme([In] tkColorSchemeType Type, [In, MarshalAs(UnmanagedType.Interface)] ColorScheme ColorScheme);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(0x10)]
        public virtual extern void ApplyColorScheme2([In] tkColorSchemeType Type, [In, MarshalAs(UnmanagedType.Interface)] ColorScheme ColorScheme, [In] tkShapeElements ShapeElement);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(0x11)]
        public virtual extern void ApplyColorScheme3([In] tkColorSchemeType Type, [In, MarshalAs(UnmanagedType.Interface)] ColorScheme ColorScheme, [In] tkShapeElements ShapeElement, [In] int CategoryStartIndex, [In] int CategoryEndIndex);
        /// <summary>
        /// MoveUp and MoveDown take the category index to move and return whether the COM side did
        /// it.
        /// </summary>
        [DispId(0x13), DebuggerStepThrough, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool MoveUp([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20), DebuggerStepThrough]
        public virtual extern bool MoveDown([In] int Index);
        /// <summary>
        /// Serialize pairs with Deserialize below. That Deserialize returns void, so a bad string
        /// gives no result to check.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DebuggerStepThrough, DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string Serialize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16), DebuggerStepThrough]
        public virtual extern void Deserialize([In, MarshalAs(UnmanagedType.BStr)] string newVal);
        /// <summary>
        /// MarshalAs(UnmanagedType.Struct) sends MinValue and MaxValue as VARIANTs, so callers can
        /// pass boxed numbers or strings through the object parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough, DispId(0x17)]
        public virtual extern bool AddRange([In] int FieldIndex, [In] tkClassificationType ClassificationType, [In] int numClasses, [In, MarshalAs(UnmanagedType.Struct)] object MinValue, [In, MarshalAs(UnmanagedType.Struct)] object MaxValue);
        /// <summary>
        /// get_CategoryIndexByName and get_CategoryIndex are SpecialName getters that find a
        /// position either by category name or by a category interface pointer.
        /// </summary>
        [DebuggerStepThrough, SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        public virtual extern int get_CategoryIndexByName([In, MarshalAs(UnmanagedType.BStr)] string categoryName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19), DebuggerStepThrough, SpecialName]
        public virtual extern int get_CategoryIndex([In, MarshalAs(UnmanagedType.Interface)] ShapefileCategory Category);
        /// <summary>
        /// The ColorScheme is optional. DefaultParameterValue(null) makes an omitted argument
        /// arrive as a null interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1a), DebuggerStepThrough]
        public virtual extern bool GeneratePolygonColors([In, MarshalAs(UnmanagedType.Interface), Optional, DefaultParameterValue(null)] ColorScheme Scheme);
        [DispId(0x1c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DebuggerStepThrough]
        public virtual extern bool Generate2([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] tkClassificationType ClassificationType, [In] int numClasses);
        /// <summary>
        /// Add2 and Insert2 take an existing ShapefileCategory object, whereas Add and Insert take
        /// a name and return the category. Add2 gives no result, while Insert2 returns a bool.
        /// </summary>
        [DebuggerStepThrough, DispId(0x1d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add2([In, MarshalAs(UnmanagedType.Interface)] ShapefileCategory Category);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30), DebuggerStepThrough]
        public virtual extern bool Insert2([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] ShapefileCategory Category);
    }
}
