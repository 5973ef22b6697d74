/*
 * Declares the managed view of a COM settings object with a few global operations. It clears the
 * last GDAL error, tests or sets service keys passed as BSTR strings, and starts or stops a log of
 * tile requests.
 */
using System;
using System.CodeDom.Compiler;
using System.Diagnostics.CodeAnalysis;
using System.Drawing.Design;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.CustomMarshalers;

namespace MapWinGIS
{
    [ComImport, TypeLibType((short)4288), Guid("97A80176-EE9A-461E-B494-F4F168F16ECA")]
    public interface IGlobalSettings
    {
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        void ResetGdalError();

        [DispId(0x36), MethodImpl(MethodImplOptions.InternalCall)]
        bool TestBingApiKey([In, MarshalAs(UnmanagedType.BStr)] string Key);

        [DispId(0x37), MethodImpl(MethodImplOptions.InternalCall)]
        void SetHereMapsApiKey([In, MarshalAs(UnmanagedType.BStr)] string appId, [In, MarshalAs(UnmanagedType.BStr)] string appCode);

        /// <summary>
        /// errorsOnly is optional and is false when omitted, and StopLogTileRequests ends the log.
        /// </summary>
        [DispId(0x41), MethodImpl(MethodImplOptions.InternalCall)]
        bool StartLogTileRequests([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, Optional, DefaultParameterValue(false)] bool errorsOnly);

        [DispId(0x42), MethodImpl(MethodImplOptions.InternalCall)]
        void StopLogTileRequests();
    }
}
