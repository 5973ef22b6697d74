/*
 * Declares the managed view of a COM coordinate-system object: the Guid identifies the interface,
 * and each DispId fixes the dispatch number a late-bound caller uses. Definitions move in and out
 * as Proj4, WKT or auto-detected text marshalled as BSTR strings, or as an integer code. They can
 * also be compared, copied, cloned, and saved to or loaded from files. Point conversion is split
 * across three members: StartTransform, the only one that receives a target, then Transform, which
 * rewrites a coordinate pair in place, and StopTransform.
 */
namespace MapWinGIS
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Drawing.Design;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;

    /// <summary>
    /// ComImport with this Guid makes the runtime reach the interface on a COM object by its
    /// identifier, and member order fixes each method's slot, so reordering or renumbering members
    /// here breaks calls into the native object.
    /// </summary>
    [ComImport, TypeLibType((short)4288), Guid("AED5318E-9E3D-4276-BE03-71EDFEDC0F1F")]
    public interface IGeoProjection
    {
        /// <summary>
        /// The result crosses as a BSTR and arrives as a managed string.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        string ExportToProj4();

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        bool ImportFromProj4([In, MarshalAs(UnmanagedType.BStr)] string proj);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        bool ImportFromESRI([In, MarshalAs(UnmanagedType.BStr)] string proj);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        bool ImportFromEPSG([In] int projCode);

        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        string ExportToWKT();

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        bool ImportFromWKT([In, MarshalAs(UnmanagedType.BStr)] string proj);

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        void SetWellKnownGeogCS([In] tkCoordinateSystem newVal);

        /// <summary>
        /// SpecialName marks get_IsSame as the accessor of a property that takes an argument, so it
        /// is written as a get_ method receiving the projection to compare.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_IsSame([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj);

        [DispId(16), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_IsSameGeogCS([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj);

        /// <summary>
        /// Value is passed by reference, so a value can come back through it alongside the bool
        /// result.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_ProjectionParam([In] tkProjectionParameter Name, [In] ref double Value);

        [DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
        bool CopyFrom([In, MarshalAs(UnmanagedType.Interface)] GeoProjection sourceProj);

        [DispId(26), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_GeogCSParam([In] tkGeogCSParameter Name, [In] ref double pVal);

        [DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
        void SetWgs84Projection([In] tkWgs84Projection Projection);

        [DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
        void SetNad83Projection([In] tkNad83Projection Projection);

        /// <summary>
        /// numSamplingPoints is optional, so a caller that omits it passes 8, the declared default.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_IsSameExt([In, MarshalAs(UnmanagedType.Interface)] GeoProjection proj, [In, MarshalAs(UnmanagedType.Interface)] Extents bounds, [In, Optional, DefaultParameterValue(8)] int numSamplingPoints);

        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall)]
        bool ReadFromFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);

        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall)]
        bool WriteToFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);

        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        bool ImportFromAutoDetect([In, MarshalAs(UnmanagedType.BStr)] string proj);

        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall)]
        bool StartTransform([In, MarshalAs(UnmanagedType.Interface)] GeoProjection target);

        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall)]
        void StopTransform();

        /// <summary>
        /// x and y are both read and written, so the caller's own variables are replaced in place.
        /// </summary>
        [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall)]
        bool Transform([In, Out] ref double x, [In, Out] ref double y);

        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetGoogleMercator();

        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall)]
        bool Clear();

        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(40), MethodImpl(MethodImplOptions.InternalCall)]
        GeoProjection Clone();

        [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetWgs84();

        /// <summary>
        /// epsgCode is an out parameter, so the caller needs no initial value.
        /// </summary>
        [DispId(0x2b), MethodImpl(MethodImplOptions.InternalCall)]
        bool TryAutoDetectEpsg(out int epsgCode);

        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall)]
        bool WriteToFileEx([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] bool esri);

        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        bool ReadFromFileEx([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] bool esri);

        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall)]
        string ExportToEsri();
    }
}
