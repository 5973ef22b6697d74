/*
 * Declares the managed view of a COM raster grid, covering opening or creating a file and reading
 * and writing cell values by row or rectangular window. It also converts between coordinates and
 * cell indices, and builds colour schemes and image proxies for display. Values move as float, or
 * as double in the members ending in 2, and band access returns a GdalRasterBand interface. Many
 * parameters are optional with defaults declared here, so callers can leave out file type, RAM
 * mode and callback.
 */
using System;
using System.CodeDom.Compiler;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Drawing.Design;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.CustomMarshalers;

namespace MapWinGIS
{
    [ComImport, TypeLibType((short)4288), Guid("18DFB64A-9E72-4CBE-AFD6-A5B7421DD0CB")]
    public interface IGrid
    {
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        string get_ErrorMsg([In] int ErrorCode);

        /// <summary>
        /// An optional ICallback with no declared default receives null when omitted, while
        /// DataType, InRam and FileType fall back to UnknownDataType, true and UseExtension.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        bool Open([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(GridDataType.UnknownDataType)] GridDataType DataType, [In, Optional, DefaultParameterValue(true)] bool InRam, [In, Optional, DefaultParameterValue(GridFileType.UseExtension)] GridFileType FileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        /// <summary>
        /// InitialValue is marshalled as a VARIANT, so a boxed number of any type can travel as the
        /// fill value.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        bool CreateNew([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, MarshalAs(UnmanagedType.Interface)] GridHeader Header, [In] GridDataType DataType, [In, MarshalAs(UnmanagedType.Struct)] object InitialValue, [In, Optional, DefaultParameterValue(true)] bool InRam, [In, Optional, DefaultParameterValue(GridFileType.UseExtension)] GridFileType FileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        bool Close();

        /// <summary>
        /// Filename is optional with no declared default, so omitting it passes null.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        bool Save([In, Optional, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(MapWinGIS.GridFileType.UseExtension)] GridFileType GridFileType, [In, Optional, MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        bool Clear([In, MarshalAs(UnmanagedType.Struct)] object ClearValue);

        /// <summary>
        /// x and y go in, and Column and Row come out as out parameters; CellToProj below has the
        /// mirrored shape.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        void ProjToCell([In] double x, [In] double y, out int Column, out int Row);

        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        void CellToProj([In] int Column, [In] int Row, out double x, out double y);

        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        bool AssignNewProjection([In, MarshalAs(UnmanagedType.BStr)] string Projection);

        /// <summary>
        /// Vals is a reference to a single float, and the declaration carries no length. The native
        /// side receives only that float's address, so the row size the buffer needs is agreed
        /// outside this signature.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetRow([In] int Row, [In, Out] ref float Vals);

        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        bool PutRow([In] int Row, [In, Out] ref float Vals);

        /// <summary>
        /// The window is bounded by four indices, but Vals still passes only one float's address;
        /// GetFloatWindow2 and PutFloatWindow2 repeat this shape with double.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetFloatWindow([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref float Vals);

        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        bool PutFloatWindow([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref float Vals);

        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetInvalidValuesToNodata([In] double MinThresholdValue, [In] double MaxThresholdValue);

        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall)]
        bool Resource([In, MarshalAs(UnmanagedType.BStr)] string newSrcPath);
        
        [DispId(0x1e), MethodImpl(MethodImplOptions.InternalCall)]
        bool OpenBand([In] int bandIndex);

        /// <summary>
        /// proxyMode defaults to gpmAuto and cBack to null when left out.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        Image OpenAsImage([In, MarshalAs(UnmanagedType.Interface)] GridColorScheme Scheme, [In, Optional, DefaultParameterValue(tkGridProxyMode.gpmAuto)] tkGridProxyMode proxyMode, [In, Optional, DefaultParameterValue(null), MarshalAs(UnmanagedType.Interface)] ICallback cBack);

        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall)]
        GridColorScheme RetrieveColorScheme([In] tkGridSchemeRetrieval Method);

        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall)]
        GridColorScheme GenerateColorScheme([In] tkGridSchemeGeneration Method, [In] PredefinedColorScheme Colors);

        [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall)]
        bool RemoveImageProxy();

        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall)]
        Image CreateImageProxy([In, MarshalAs(UnmanagedType.Interface)] GridColorScheme ColorScheme);

        /// <summary>
        /// Every parameter is optional, so a call with no arguments uses gsrAuto, gsgGradient and
        /// FallLeaves.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall)]
        GridColorScheme RetrieveOrGenerateColorScheme([In, Optional, DefaultParameterValue(tkGridSchemeRetrieval.gsrAuto)] tkGridSchemeRetrieval retrievalMethod, [In, Optional, DefaultParameterValue(tkGridSchemeGeneration.gsgGradient)] tkGridSchemeGeneration generateMethod, [In, Optional, DefaultParameterValue(PredefinedColorScheme.FallLeaves)] PredefinedColorScheme Colors);

        [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetFloatWindow2([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref double Vals);

        [DispId(0x2b), MethodImpl(MethodImplOptions.InternalCall)]
        bool PutFloatWindow2([In] int StartRow, [In] int EndRow, [In] int StartCol, [In] int EndCol, [In, Out] ref double Vals);

        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall)]
        bool PutRow2([In] int Row, [In, Out] ref double Vals);

        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetRow2([In] int Row, [In, Out] ref double Vals);

        /// <summary>
        /// SpecialName marks this as the accessor of an indexed Band property; bandIndex selects
        /// the band, and the result is marshalled as a COM interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        GdalRasterBand get_Band([In] int bandIndex);
    }
}
