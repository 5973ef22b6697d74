using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MapWinGIS {
    /// <summary>
    /// CoClass: TilesClass
    /// </summary>
    [Guid("9C7B823D-B1BE-4C39-A552-8B148C008FC5")]
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class TilesClass : ITiles, Tiles {
        
        /// <summary>
        /// DISPID: 5
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern bool get_UseCache([In] tkCacheType cacheType);

        /// <summary>
        /// DISPID: 5
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_UseCache([In] tkCacheType cacheType, [In] bool pVal);

        /// <summary>
        /// DISPID: 7
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern double get_CacheSize([In] tkCacheType cacheType);

        /// <summary>
        /// DISPID: 8
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern double get_MaxCacheSize([In] tkCacheType cacheType);

        /// <summary>
        /// DISPID: 8
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_MaxCacheSize([In] tkCacheType cacheType, [In] double pVal);

        /// <summary>
        /// DISPID: 11
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearCache([In] tkCacheType cacheType);

        /// <summary>
        /// DISPID: 12
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearCache2([In] tkCacheType cacheType, [In] int ProviderId, [In] int fromScale = 0, [In] int toScale = 100);

        /// <summary>
        /// DISPID: 14
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ErrorMsg([In] int ErrorCode);

        /// <summary>
        /// DISPID: 18
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern double get_CacheSize2([In] tkCacheType cacheType, [In] int Provider = -1, [In] int Scale = -1);

        /// <summary>
        /// DISPID: 19
        /// </summary>
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Serialize();

        /// <summary>
        /// DISPID: 20
        /// </summary>
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Deserialize([In, MarshalAs(UnmanagedType.BStr)] string newVal);

        /// <summary>
        /// DISPID: 21
        /// </summary>
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool SetProxy([In, MarshalAs(UnmanagedType.BStr)] string address, [In] int port);

        /// <summary>
        /// DISPID: 23
        /// </summary>
        [DispId(23)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AutodetectProxy();

        /// <summary>
        /// DISPID: 27
        /// </summary>
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Extents GetTilesIndices(
                        [In, MarshalAs(UnmanagedType.Interface)] Extents boundsDegrees, 
                        [In] int zoom, 
                        [In] int ProviderId);

        /// <summary>
        /// DISPID: 28
        /// </summary>
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Prefetch(
                        [In] double minLat, 
                        [In] double maxLat, 
                        [In] double minLng, 
                        [In] double maxLng, 
                        [In] int zoom, 
                        [In] int ProviderId, 
                        [MarshalAs(UnmanagedType.Interface)] IStopExecution stop);

        /// <summary>
        /// DISPID: 29
        /// </summary>
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Prefetch2(
                        [In] int minX, 
                        [In] int maxX, 
                        [In] int minY, 
                        [In] int maxY, 
                        [In] int zoom, 
                        [In] int ProviderId, 
                        [MarshalAs(UnmanagedType.Interface)] IStopExecution stop);

        /// <summary>
        /// DISPID: 30
        /// </summary>
        [DispId(30)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_DiskCacheCount(
                        [In] int Provider, 
                        [In] int zoom, 
                        [In] int xMin, 
                        [In] int xMax, 
                        [In] int yMin, 
                        [In] int yMax);

        /// <summary>
        /// DISPID: 32
        /// </summary>
        [DispId(32)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool CheckConnection([In, MarshalAs(UnmanagedType.BStr)] string url);

        /// <summary>
        /// DISPID: 33
        /// </summary>
        [DispId(33)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Extents GetTileBounds(
                        [In] int ProviderId, 
                        [In] int zoom, 
                        [In] int tileX, 
                        [In] int tileY);

        /// <summary>
        /// DISPID: 37
        /// </summary>
        [DispId(37)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PrefetchToFolder(
                        [In, MarshalAs(UnmanagedType.Interface)] Extents Extents, 
                        [In] int zoom, 
                        [In] int ProviderId, 
                        [In, MarshalAs(UnmanagedType.BStr)] string savePath, 
                        [In, MarshalAs(UnmanagedType.BStr)] string fileExtension, 
                        [In, MarshalAs(UnmanagedType.Interface)] IStopExecution stop);

        /// <summary>
        /// DISPID: 51
        /// </summary>
        [DispId(51)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool SetProxyAuthentication(
                        [In, MarshalAs(UnmanagedType.BStr)] string username, 
                        [In, MarshalAs(UnmanagedType.BStr)] string password, 
                        [In, MarshalAs(UnmanagedType.BStr)] string domain);

        /// <summary>
        /// DISPID: 52
        /// </summary>
        [DispId(52)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ClearProxyAuthorization();
    }
}
