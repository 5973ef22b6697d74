/*
 * Declares managed wrappers for three COM classes: a label collection, a line pattern and a line
 * segment. Each is a ComImport type whose Guid is the COM class ID, so constructing one with new
 * asks the COM runtime for that native object. Every member is virtual extern with InternalCall
 * and has no C# body, so calls go through the runtime's interop layer to the native object. The
 * DispId on each member is the dispatch ID that late-bound callers use. Strings cross as BSTRs and
 * interface arguments as COM interface pointers. The managed side holds no state, so all label,
 * category and pattern data lives in the native objects.
 */
namespace MapWinGIS
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface((short) 0) is ClassInterfaceType.None, so no class interface is generated and
    /// callers reach the object through ILabels or Labels. TypeLibType((short) 2) is the FCanCreate
    /// flag, which marks the class as creatable.
    /// </summary>
    [Guid("CEA6B369-F2EC-4927-BD8C-F0F6A4066EC6"), TypeLibType((short) 2), ClassInterface((short) 0), ComImport]
    public class LabelsClass : ILabels, Labels
    {
        /// <summary>
        /// get_Category and set_Category share DispId 6 and are marked SpecialName, which makes
        /// them the getter and setter of one indexed property keyed by Index. The value is a
        /// LabelCategory interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LabelCategory get_Category([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)]
        public virtual extern void set_Category([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] LabelCategory pVal);
        /// <summary>
        /// When Rotation and Category are omitted, they default to 0.0 and -1. AddLabel reports
        /// nothing back, while InsertLabel returns a bool.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddLabel([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] double x, [In] double y, [In] double Rotation = 0.0, [In] int Category = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern bool InsertLabel([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Text, [In] double x, [In] double y, [In] double Rotation = 0.0, [In] int Category = -1);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool RemoveLabel([In] int Index);
        /// <summary>
        /// The part methods take the same Index used by the label methods. InsertPart and
        /// RemovePart also take a Part number, the same Index and Part pair that get_Label reads.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddPart([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Text, [In] double x, [In] double y, [In] double Rotation = 0.0, [In] int Category = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern bool InsertPart([In] int Index, [In] int Part, [In, MarshalAs(UnmanagedType.BStr)] string Text, [In] double x, [In] double y, [In] double Rotation = 0.0, [In] int Category = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern bool RemovePart([In] int Index, [In] int Part);
        /// <summary>
        /// AddCategory and InsertCategory hand back the LabelCategory as an interface pointer, so
        /// the caller can set it up after the call. RemoveCategory returns only a bool.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LabelCategory AddCategory([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LabelCategory InsertCategory([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool RemoveCategory([In] int Index);
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        public virtual extern void ClearCategories();
        /// <summary>
        /// Tolerance defaults to 0 and SelectMode to INTERSECTION. LabelIndices and PartIndices are
        /// ref object marshaled as Struct, so they travel as VARIANTs in both directions. That lets
        /// the native side write its results into them, which the caller reads after the call
        /// returns.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Select([In, MarshalAs(UnmanagedType.Interface)] Extents BoundingBox, [Optional, In, DefaultParameterValue(0)] int Tolerance, [Optional, DefaultParameterValue(MapWinGIS.SelectMode.INTERSECTION), In] SelectMode SelectMode, [In, Optional, MarshalAs(UnmanagedType.Struct), Out] ref object LabelIndices, [Optional, In, Out, MarshalAs(UnmanagedType.Struct)] ref object PartIndices);
        /// <summary>
        /// DispId 0x16 is 22 and 0x18 on get_Label is 24. Both are SpecialName getters of indexed
        /// properties.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
        public virtual extern int get_NumParts([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Label get_Label([In] int Index, [In] int Part);
        /// <summary>
        /// Takes a field index, a classification type and a class count. The result is a bool, not
        /// the new categories.
        /// </summary>
        [DispId(0x49), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GenerateCategories([In] int FieldIndex, [In] tkClassificationType ClassificationType, [In] int numClasses);
        [DispId(0x4a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ApplyCategories();
        /// <summary>
        /// The three overloads add arguments step by step. ApplyColorScheme2 adds the
        /// tkLabelElements Element, and ApplyColorScheme3 further adds CategoryStartIndex and
        /// CategoryEndIndex.
        /// </summary>
        [DispId(0x4c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ApplyColorScheme([In] tkColorSchemeType Type, [In, MarshalAs(UnmanagedType.Interface)] ColorScheme ColorScheme);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x4d)]
        public virtual extern void ApplyColorScheme2([In] tkColorSchemeType Type, [MarshalAs(UnmanagedType.Interface), In] ColorScheme ColorScheme, [In] tkLabelElements Element);
        [DispId(0x4e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ApplyColorScheme3([In] tkColorSchemeType Type, [MarshalAs(UnmanagedType.Interface), In] ColorScheme ColorScheme, [In] tkLabelElements Element, [In] int CategoryStartIndex, [In] int CategoryEndIndex);
        /// <summary>
        /// Each move method returns a bool and takes only the category index.
        /// </summary>
        [DispId(0x52), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool MoveCategoryUp([In] int Index);
        [DispId(0x53), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool MoveCategoryDown([In] int Index);
        /// <summary>
        /// Serialize returns its text as a BSTR, which Deserialize accepts back as newVal.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)][DispId(0x55), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string Serialize();
        [DispId(0x56), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Deserialize([In, MarshalAs(UnmanagedType.BStr)] string newVal);
        /// <summary>
        /// SaveToXML and LoadFromXML take a file name as a BSTR and return a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x58)]
        public virtual extern bool SaveToXML([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x59)]
        public virtual extern bool LoadFromXML([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        /// <summary>
        /// DispId 90 is 0x5a, so SaveToDbf, SaveToDbf2, LoadFromDbf and LoadFromDbf2 hold the
        /// consecutive IDs 90 to 93. The saveText and saveCategory flags both default to false.
        /// </summary>
        [DispId(90), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool SaveToDbf([In] bool saveText = false, [In] bool saveCategory = false);
        /// <summary>
        /// The five default field names here match those of LoadFromDbf2 one for one, so calls that
        /// keep the defaults write and read the same fields.
        /// </summary>
        [DispId(0x5b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool SaveToDbf2([In, MarshalAs(UnmanagedType.BStr)] string xField = "_LabelX", [In, MarshalAs(UnmanagedType.BStr)] string yField = "_LabelY", [In, MarshalAs(UnmanagedType.BStr)] string angleField = "_LabelAngle", [MarshalAs(UnmanagedType.BStr), In] string textField = "_LabelText", [In, MarshalAs(UnmanagedType.BStr)] string categoryField = "_LabelCtg", [In] bool saveText = false, [In] bool saveCategory = false);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x5c)]
        public virtual extern bool LoadFromDbf([In] bool loadText = false, [In] bool loadCategory = false);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x5d)]
        public virtual extern bool LoadFromDbf2([In, MarshalAs(UnmanagedType.BStr)] string xField = "_LabelX", [In, MarshalAs(UnmanagedType.BStr)] string yField = "_LabelY", [In, MarshalAs(UnmanagedType.BStr)] string angleField = "_LabelAngle", [In, MarshalAs(UnmanagedType.BStr)] string textField = "_LabelText", [In, MarshalAs(UnmanagedType.BStr)] string categoryField = "_LabelCtg", [In] bool loadText = false, [In] bool loadCategory = false);
        /// <summary>
        /// Takes an Expression string, a tkLabelPositioning method and a LargestPartOnly flag, and
        /// returns an int.
        /// </summary>
        [DispId(0x5e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Generate([In, MarshalAs(UnmanagedType.BStr)] string Expression, [In] tkLabelPositioning Method, [In] bool LargestPartOnly);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x63)]
        public virtual extern void ForceRecalculateExpression();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x67)]
        public virtual extern void UpdateSizeField();
    }
    /// <summary>
    /// Carries the same COM attributes as LabelsClass and is reached through ILinePattern or
    /// LinePattern.
    /// </summary>
    [Guid("FF695B0C-4977-4D9E-88DD-0DF4FF7082BC"), TypeLibType((short) 2), ClassInterface((short) 0), ComConversionLoss, ComImport]
    public class LinePatternClass : ILinePattern, LinePattern
    {
        /// <summary>
        /// get_Line and set_Line share DispId 5, forming one indexed property of LineSegment items.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LineSegment get_Line([In] int Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern void set_Line([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] LineSegment retVal);
        /// <summary>
        /// ComAliasName("stdole.OLE_COLOR") lets the type library see the colour as OLE_COLOR while
        /// .NET code passes a uint.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void AddLine([In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] float Width, [In] tkDashStyle style);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool InsertLine(int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] float Width, [In] tkDashStyle style);
        /// <summary>
        /// Unlike AddLine, which reports nothing back, AddMarker and InsertMarker return a
        /// LineSegment interface. InsertLine and InsertMarker both take an Index.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)][DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern LineSegment AddMarker([In] tkDefaultPointSymbol Marker);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern LineSegment InsertMarker([In] int Index, [In] tkDefaultPointSymbol Marker);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool RemoveItem([In] int Index);
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        /// <summary>
        /// The device context is passed as an IntPtr. If omitted, backColor is 0xffffff, which is
        /// white in the OLE_COLOR byte order, and backAlpha is 0xff, which is 255.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Draw([In] IntPtr hDC, [In] float x, [In] float y, [In] int clipWidth, [In] int clipHeight, [In, ComAliasName("stdole.OLE_COLOR")] uint backColor = 0xffffff, [In] byte backAlpha = 0xff);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Serialize();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Deserialize([In, MarshalAs(UnmanagedType.BStr)] string newVal);
        /// <summary>
        /// Has the same parameters and defaults as Draw, except that the device context arrives as
        /// a 32-bit int instead of an IntPtr.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DrawVB([In] int hDC, [In] float x, [In] float y, [In] int clipWidth, [In] int clipHeight, [In, ComAliasName("stdole.OLE_COLOR")] uint backColor = 0xffffff, [In] byte backAlpha = 0xff);
    }
    /// <summary>
    /// Exposes only the two drawing methods through ILineSegment or LineSegment.
    /// </summary>
    [Guid("03A98C90-70FF-40C7-AD93-6BF8B41B170F"), TypeLibType((short) 2), ClassInterface((short) 0), ComConversionLoss, ComImport]
    public class LineSegmentClass : ILineSegment, LineSegment
    {
        /// <summary>
        /// Has the same signature and defaults as LinePatternClass.Draw, but here under DispId 11.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern bool Draw([In] IntPtr hDC, [In] float x, [In] float y, [In] int clipWidth, [In] int clipHeight, [In, ComAliasName("stdole.OLE_COLOR")] uint backColor = 0xffffff, [In] byte backAlpha = 0xff);
        /// <summary>
        /// Is the int-handle counterpart of Draw, under DispId 13.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern bool DrawVB([In] int hDC, [In] float x, [In] float y, [In] int clipWidth, [In] int clipHeight, [In, ComAliasName("stdole.OLE_COLOR")] uint backColor = 0xffffff, [In] byte backAlpha = 0xff);
    }
}
