/*
 * Declares the managed side of the MapWinGIS COM library: a gradient enum and three creatable
 * classes (projections, global settings and grids) whose extern methods forward every call to a
 * native COM object. Constructing one of the classes creates the native object registered under
 * its Guid, and each method body is supplied by the runtime rather than by managed code. Strings
 * cross as BSTRs, interface arguments as COM interface pointers, and object parameters as
 * VARIANTs. Each method's DispId must match the native type library, because late-bound callers
 * resolve members by those numbers.
 */
namespace MapWinGIS
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// The Guid and the integer values 0, 1 and 2 are what native code sees, so members must not be
    /// renumbered; the spelling of Logorithmic is kept as it stands.
    /// </summary>
    [Guid("35E7AF86-3942-4F7C-8164-D11942522AC3")]
    public enum GradientModel
    {
        Logorithmic = 0,
        Linear = 1,
        Exponential = 2
    }

    /// <summary>
    /// TypeLibType 2 marks the coclass as creatable and ClassInterface 0 suppresses an automatic
    /// class interface, so `new GeoProjectionClass()` activates the COM class with this CLSID and
    /// callers reach it through the interfaces it implements.
    /// </summary>
    [ComImport, TypeLibType((short)2), Guid("B0828DB2-3354-419F-82B0-AC0478DDB00D"), ClassInterface((short)0)]
    public class GeoProjectionClass : IGeoProjection, GeoProjection
    {
        /// <summary>
        /// InternalCall with extern lets the runtime route the call to the native object; without
        /// PreserveSig a failing HRESULT surfaces as a COMException, so the bool results returned
        /// by the import methods that follow report an ordinary success or failure rather than an
        /// error.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ExportToProj4();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern bool ImportFromProj4([In, MarshalAs(UnmanagedType.BStr)] string proj);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern bool ImportFromESRI([In, MarshalAs(UnmanagedType.BStr)] string proj);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool ImportFromEPSG([In] int projCode);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ExportToWKT();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern bool ImportFromWKT([In, MarshalAs(UnmanagedType.BStr)] string proj);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern void SetWellKnownGeogCS([In] tkCoordinateSystem newVal);
        /// <summary>
        /// SpecialName marks this as the getter of a property that takes an argument; C# calls it
        /// as a method, for example get_IsSame(other), passing the other projection as a COM
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(15)]
        public virtual extern bool get_IsSame([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x10)]
        public virtual extern bool get_IsSameGeogCS([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj);
        /// <summary>
        /// The parameter named by the enum is read into Value, which is passed by reference; check
        /// the bool before using Value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(20)]
        public virtual extern bool get_ProjectionParam([In] tkProjectionParameter Name, [In] ref double Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
        public virtual extern bool CopyFrom([In, MarshalAs(UnmanagedType.Interface)] GeoProjection sourceProj);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x1a)]
        public virtual extern bool get_GeogCSParam([In] tkGeogCSParameter Name, [In] ref double pVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1c)]
        public virtual extern void SetWgs84Projection([In] tkWgs84Projection Projection);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1d)]
        public virtual extern void SetNad83Projection([In] tkNad83Projection Projection);
        /// <summary>
        /// When the caller omits numSamplingPoints, 8 is passed; bounds is the extent over which
        /// the two projections are compared.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(30)]
        public virtual extern bool get_IsSameExt([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj, [In, MarshalAs(UnmanagedType.Interface)] Extents bounds, [In] int numSamplingPoints = 8);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1f)]
        public virtual extern bool ReadFromFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x20)]
        public virtual extern bool WriteToFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x21)]
        public virtual extern bool ImportFromAutoDetect([In, MarshalAs(UnmanagedType.BStr)] string proj);
        /// <summary>
        /// The target projection is handed over as an interface pointer; Transform and
        /// StopTransform below are the other calls that work on coordinates.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x22)]
        public virtual extern bool StartTransform([In, MarshalAs(UnmanagedType.Interface)] GeoProjection target);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x23)]
        public virtual extern void StopTransform();
        /// <summary>
        /// x and y are marshaled In and Out, so the caller's own variables are overwritten with the
        /// values the native side returns; keep copies if the originals are still needed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x24)]
        public virtual extern bool Transform([In, Out] ref double x, [In, Out] ref double y);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x26)]
        public virtual extern bool SetGoogleMercator();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x27)]
        public virtual extern bool Clear();
        /// <summary>
        /// Returns a GeoProjection interface wrapped in a runtime callable wrapper, so the caller
        /// can use it like any other managed reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(40)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GeoProjection Clone();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x29)]
        public virtual extern bool SetWgs84();
        /// <summary>
        /// The bool reports whether a code was found; epsgCode is an out parameter, so it is always
        /// assigned, but only its value after a true result is a real match.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2b)]
        public virtual extern bool TryAutoDetectEpsg(out int epsgCode);
        /// <summary>
        /// The esri flag chooses the format written; ReadFromFileEx takes the same flag for
        /// reading.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2c)]
        public virtual extern bool WriteToFileEx([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] bool esri);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2d)]
        public virtual extern bool ReadFromFileEx([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] bool esri);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2e)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ExportToEsri();
    }

    /// <summary>
    /// Created in the same way as the projection class; these members act on library-wide settings
    /// rather than on a single object.
    /// </summary>
    [ComImport, TypeLibType((short)2), Guid("80CDFEE0-576F-4141-906E-877638A2AEF3"), ClassInterface((short)0)]
    public class GlobalSettingsClass : IGlobalSettings, GlobalSettings
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern void ResetGdalError();
        /// <summary>
        /// The key is sent as a BSTR and the result says whether Bing Maps accepts it;
        /// SetHereMapsApiKey takes the HERE app id and app code as two separate strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x36)]
        public virtual extern bool TestBingApiKey([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x37)]
        public virtual extern void SetHereMapsApiKey([In, MarshalAs(UnmanagedType.BStr)] string appId, [In, MarshalAs(UnmanagedType.BStr)] string appCode);
        /// <summary>
        /// errorsOnly defaults to false, so omitting it logs every tile request;
        /// StopLogTileRequests ends the logging.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x41)]
        public virtual extern bool StartLogTileRequests([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(false)] bool errorsOnly);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x42)]
        public virtual extern void StopLogTileRequests();
    }

    /// <summary>
    /// Wraps a native grid; the row and window methods read and write cell values through one
    /// by-reference element, so the caller's storage has to start at that reference.
    /// </summary>
    [Guid("B4A353E3-D3DF-455C-8E4D-CFC937800820")]
    [ComImport, TypeLibType((short)2), ClassInterface((short)0)]
    public class GridClass : IGrid, Grid
    {
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ErrorMsg([In] int ErrorCode);
        /// <summary>
        /// When arguments are omitted the defaults are an unknown data type, in-RAM loading and a
        /// file type taken from the extension; cBack is an optional progress interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern bool Open([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(GridDataType.UnknownDataType)] GridDataType DataType, [In, Optional, DefaultParameterValue(true)] bool InRam, [In, Optional, DefaultParameterValue(GridFileType.UseExtension)] GridFileType FileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        /// <summary>
        /// InitialValue is marshaled as a VARIANT, so a boxed number such as 0.0 or -9999 fills the
        /// new grid; Clear passes ClearValue in the same way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern bool CreateNew([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, MarshalAs(UnmanagedType.Interface)] GridHeader Header, [In] GridDataType DataType, [In, MarshalAs(UnmanagedType.Struct)] object InitialValue, [In, Optional, DefaultParameterValue(true)] bool InRam, [In, Optional, DefaultParameterValue(GridFileType.UseExtension)] GridFileType FileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern bool Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern bool Save([In, Optional, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(MapWinGIS.GridFileType.UseExtension)] GridFileType GridFileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        public virtual extern bool Clear([In, MarshalAs(UnmanagedType.Struct)] object ClearValue);
        /// <summary>
        /// Column and Row are out parameters holding the cell under projected point x, y;
        /// CellToProj performs the reverse mapping from a cell index to coordinates.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void ProjToCell([In] double x, [In] double y, out int Column, out int Row);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern void CellToProj([In] int Column, [In] int Row, out double x, out double y);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern bool AssignNewProjection([In, MarshalAs(UnmanagedType.BStr)] string Projection);
        /// <summary>
        /// A whole row of floats travels through this single by-reference float, so pass the first
        /// element of a buffer large enough for the row (for example ref vals[0]); PutRow sends the
        /// same buffer back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
        public virtual extern bool GetRow([In] int Row, [In, Out] ref float Vals);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern bool PutRow([In] int Row, [In, Out] ref float Vals);
        /// <summary>
        /// Both row and column bounds are given, so the buffer behind Vals must hold every cell of
        /// the window; the 2 variants further down use double instead of float.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern bool GetFloatWindow([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref float Vals);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x19)]
        public virtual extern bool PutFloatWindow([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref float Vals);
        /// <summary>
        /// Values between the two thresholds are the ones tested; the bool reports success.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        public virtual extern bool SetInvalidValuesToNodata([In] double MinThresholdValue, [In] double MaxThresholdValue);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1b)]
        public virtual extern bool Resource([In, MarshalAs(UnmanagedType.BStr)] string newSrcPath);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(30)]
        public virtual extern bool OpenBand([In] int bandIndex);
        /// <summary>
        /// proxyMode defaults to gpmAuto and cBack to null; the Scheme argument decides the colors
        /// of the returned image.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x21)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Image OpenAsImage([In, MarshalAs(UnmanagedType.Interface)] GridColorScheme Scheme, [In] tkGridProxyMode proxyMode = tkGridProxyMode.gpmAuto, [In, MarshalAs(UnmanagedType.Interface)] ICallback cBack = null);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x22)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GridColorScheme RetrieveColorScheme([In] tkGridSchemeRetrieval Method);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x23)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GridColorScheme GenerateColorScheme([In] tkGridSchemeGeneration Method, [In] PredefinedColorScheme Colors);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x24)]
        public virtual extern bool RemoveImageProxy();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x25)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Image CreateImageProxy([In, MarshalAs(UnmanagedType.Interface)] GridColorScheme ColorScheme);
        /// <summary>
        /// With all defaults the call asks for gsrAuto retrieval, gradient generation and the
        /// FallLeaves palette, so a scheme is produced even when none is stored.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x29)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GridColorScheme RetrieveOrGenerateColorScheme([In] tkGridSchemeRetrieval retrievalMethod = tkGridSchemeRetrieval.gsrAuto, [In] tkGridSchemeGeneration generateMethod = tkGridSchemeGeneration.gsgGradient, [In] PredefinedColorScheme Colors = PredefinedColorScheme.FallLeaves);
        /// <summary>
        /// Same window layout as GetFloatWindow, but each cell occupies a double in the caller's
        /// buffer, doubling the bytes needed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2a)]
        public virtual extern bool GetFloatWindow2([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref double Vals);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2b)]
        public virtual extern bool PutFloatWindow2([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref double Vals);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2c)]
        public virtual extern bool PutRow2([In] int Row, [In, Out] ref double Vals);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x2d)]
        public virtual extern bool GetRow2([In] int Row, [In, Out] ref double Vals);
        /// <summary>
        /// A getter that takes an argument: bandIndex selects which GdalRasterBand is returned as a
        /// COM interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x2e)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern GdalRasterBand get_Band([In] int bandIndex);
    }
}
