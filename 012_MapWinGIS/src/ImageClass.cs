/*
 * Declares the COM class for a raster image whose work is all done in a native object.
 * Constructing it asks the runtime to create the COM class with the GUID below, and every member
 * is an extern call forwarded to that object. The members cover opening or creating an image,
 * pixels, bands, projection, overviews, and saving and closing. Strings travel as BSTRs;
 * callbacks, color schemes, grids and bands travel as COM interface pointers; colors travel as
 * OLE_COLOR values held in a uint. Many operations return a bool for their outcome, and
 * get_ErrorMsg turns an integer error code into text.
 */
namespace MapWinGIS {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The class lists IImage and Image as its interfaces, and the runtime maps each extern member
    /// onto the COM object through them. The signatures and DispId values therefore have to match
    /// the COM type library exactly.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.GuidAttribute("0DB362E3-6F79-4226-AF19-47B67B27E99B")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class ImageClass : IImage, Image {
        
        /// <summary>
        /// Open reports its outcome as a bool. If the caller leaves them out, FileType defaults to
        /// USE_FILE_EXTENSION (value 2) and InRam to false. cBack is optional too, and when given
        /// it crosses as an ICallback interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern bool Open([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ImageFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MapWinGIS.ImageType.USE_FILE_EXTENSION)] MapWinGIS.ImageType FileType, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool InRam, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// Save takes its optional arguments in a different order from Open: WriteWorldFile comes
        /// second and FileType third. A positional call such as Save(name, ImageType.PNG_FILE)
        /// therefore does not compile, and arguments copied from an Open call must be reordered.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern bool Save([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ImageFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool WriteWorldFile, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MapWinGIS.ImageType.USE_FILE_EXTENSION)] MapWinGIS.ImageType FileType, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// CreateNew takes width and then height as plain ints, with no file name; Save is the
        /// member that takes one.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern bool CreateNew([System.Runtime.InteropServices.InAttribute()] int NewWidth, [System.Runtime.InteropServices.InAttribute()] int NewHeight);

        /// <summary>
        /// Close reports a bool here, unlike IWmsLayer.Close, which returns nothing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern bool Close();

        /// <summary>
        /// Clear takes an optional canvas color as an OLE_COLOR in a uint and an optional callback,
        /// and returns a bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern bool Clear([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint CanvasColor, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// GetRow takes the row index and an int by reference marked both In and Out. Writes made
        /// by the native side through that reference are visible in the caller's variable after the
        /// call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern bool GetRow([System.Runtime.InteropServices.InAttribute()] int Row, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Vals);

        /// <summary>
        /// SpecialName and the get_ prefix mark this as the getter of an indexed COM property keyed
        /// by ErrorCode. C# has no named indexed properties, so callers use it as a method, for
        /// example get_ErrorMsg(code).
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_ErrorMsg([System.Runtime.InteropServices.InAttribute()] int ErrorCode);

        /// <summary>
        /// GetImageBitsDC and SetImageBitsDC take the device context handle as a 32-bit int. A
        /// handle held as IntPtr has to be converted before the call, for example with
        /// hdc.ToInt32().
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern bool GetImageBitsDC([System.Runtime.InteropServices.InAttribute()] int hDC);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        public virtual extern bool SetImageBitsDC([System.Runtime.InteropServices.InAttribute()] int hDC);

        /// <summary>
        /// The extent is given as minimum X and Y, then maximum X and Y, followed by a pixel count
        /// as an int and transPercent as a float rather than a double.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        public virtual extern void SetVisibleExtents([System.Runtime.InteropServices.InAttribute()] double newMinX, [System.Runtime.InteropServices.InAttribute()] double newMinY, [System.Runtime.InteropServices.InAttribute()] double newMaxX, [System.Runtime.InteropServices.InAttribute()] double newMaxY, [System.Runtime.InteropServices.InAttribute()] int newPixelsInView, [System.Runtime.InteropServices.InAttribute()] float transPercent);

        /// <summary>
        /// The projection goes in as a single Proj4 BSTR string with a bool result, and
        /// GetProjection hands a string back in the same form.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        public virtual extern bool SetProjection([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Proj4);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetProjection();

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        public virtual extern bool Resource([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string newImgPath);

        /// <summary>
        /// The color scheme crosses as a COM interface pointer, so the native object receives a
        /// reference to the caller's GridColorScheme object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        public virtual extern bool _pushSchemetkRaster([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] GridColorScheme cScheme);

        /// <summary>
        /// OverviewList is an untyped System.Array, so the compiler cannot check its element type.
        /// NumOverviews is passed separately from the array's own length.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        public virtual extern bool BuildOverviews([System.Runtime.InteropServices.InAttribute()] MapWinGIS.tkGDALResamplingMethod ResamplingMethod, [System.Runtime.InteropServices.InAttribute()] int NumOverviews, [System.Runtime.InteropServices.InAttribute()] System.Array OverviewList);

        /// <summary>
        /// ProjectionToImage takes projected X and Y as doubles and returns Column and Row as ints
        /// through out parameters. ImageToProjection below goes the other way, from column and row
        /// back to doubles.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        public virtual extern void ProjectionToImage([System.Runtime.InteropServices.InAttribute()] double ProjX, [System.Runtime.InteropServices.InAttribute()] double ProjY, out int Column, out int Row);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(59)]
        public virtual extern void ImageToProjection([System.Runtime.InteropServices.InAttribute()] int Column, [System.Runtime.InteropServices.InAttribute()] int Row, out double ProjX, out double ProjY);

        /// <summary>
        /// ProjectionToBuffer and BufferToProjection follow the same pattern, using BufferX and
        /// BufferY in place of column and row.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        public virtual extern void ProjectionToBuffer([System.Runtime.InteropServices.InAttribute()] double ProjX, [System.Runtime.InteropServices.InAttribute()] double ProjY, out int BufferX, out int BufferY);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(61)]
        public virtual extern void BufferToProjection([System.Runtime.InteropServices.InAttribute()] int BufferX, [System.Runtime.InteropServices.InAttribute()] int BufferY, out double ProjX, out double ProjY);

        /// <summary>
        /// Colors and Frequencies come back as out objects marshaled as VARIANTs, so callers must
        /// cast them to a concrete type before using them. MaxBufferSizeMB gives the buffer limit
        /// in megabytes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(67)]
        public virtual extern int GetUniqueColors([System.Runtime.InteropServices.InAttribute()] double MaxBufferSizeMB, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Colors, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Frequencies);

        /// <summary>
        /// The method returns void and passes its outcome back through the ref bool result instead,
        /// so callers have to declare a bool variable to receive it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(68)]
        public virtual extern void SetNoDataValue(double Value, ref bool result);

        /// <summary>
        /// maxBufferSize has a C# default of 50.0, so a call to LoadBuffer() with no argument sends
        /// 50.0 to the native object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(70)]
        public virtual extern bool LoadBuffer([System.Runtime.InteropServices.InAttribute()] double maxBufferSize = 50.0);

        /// <summary>
        /// Serialize takes the SerializePixels flag and returns a BSTR string. Deserialize below
        /// returns void, so unlike IWmsLayer.Deserialize, no bool reports its outcome.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(72)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string Serialize([System.Runtime.InteropServices.InAttribute()] bool SerializePixels);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(73)]
        public virtual extern void Deserialize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string newVal);

        /// <summary>
        /// The color is an OLE_COLOR in a uint, the same form Clear uses for CanvasColor.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(81)]
        public virtual extern void SetTransparentColor([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern MapWinGIS.Grid OpenAsGrid();

        /// <summary>
        /// get_Band is the getter of an indexed property keyed by bandIndex and returns a
        /// GdalRasterBand interface pointer. get_BandMinimum and get_BandMaximum below are keyed by
        /// the same band index.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(89)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern MapWinGIS.GdalRasterBand get_Band([System.Runtime.InteropServices.InAttribute()] int bandIndex);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(99)]
        public virtual extern bool ClearOverviews();

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(108)]
        public virtual extern double get_BandMinimum([System.Runtime.InteropServices.InAttribute()] int bandIndex);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        public virtual extern double get_BandMaximum([System.Runtime.InteropServices.InAttribute()] int bandIndex);

        /// <summary>
        /// SetBandMinMax takes a band index with min and max as doubles, while SetDefaultMinMax
        /// takes only the band index; both report a bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        public virtual extern bool SetBandMinMax([System.Runtime.InteropServices.InAttribute()] int bandIndex, [System.Runtime.InteropServices.InAttribute()] double min, [System.Runtime.InteropServices.InAttribute()] double max);

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        public virtual extern bool SetDefaultMinMax([System.Runtime.InteropServices.InAttribute()] int bandIndex);

        /// <summary>
        /// get_ValueWithAlpha and set_ValueWithAlpha share DispId 115 because they are the getter
        /// and setter of one indexed COM property keyed by Row and col. The value is an OLE_COLOR
        /// held in a uint.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        public virtual extern uint get_ValueWithAlpha([System.Runtime.InteropServices.InAttribute()] int Row, [System.Runtime.InteropServices.InAttribute()] int col);

        /// <summary>
        /// The setter takes the new value last, as pVal, so set_ValueWithAlpha(r, c, color) writes
        /// the value that get_ValueWithAlpha(r, c) reads.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        public virtual extern void set_ValueWithAlpha([System.Runtime.InteropServices.InAttribute()] int Row, [System.Runtime.InteropServices.InAttribute()] int col, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint pVal);
    }
}
