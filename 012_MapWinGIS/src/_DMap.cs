#pragma warning disable 1591

namespace MapWinGIS
{
    using System;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport means the runtime supplies the implementation as a wrapper over the native object,
    /// so nothing in managed code implements this interface. The Guid is the interface identifier
    /// and must match the type library exactly. The TypeLibType value 4112 is 4096 + 16, that is
    /// FDispatchable plus FHidden. The InterfaceType value 2 is
    /// ComInterfaceType.InterfaceIsIDispatch. ComConversionLoss records that the importer could not
    /// carry every detail of the type library over into these declarations.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1D077739-E866-46A0-B256-8AECC04F2312")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4112)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ComConversionLoss()]
    public interface _DMap
    {
        
        /// <summary>
        /// Redraw takes no arguments and is dispatched as id 21.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        void Redraw();
        
        /// <summary>
        /// tkLockMode crosses the COM boundary as its underlying integer value, so the enum members
        /// must keep the numbers that the type library assigns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        void LockWindow(MapWinGIS.tkLockMode LockMode);
        
        /// <summary>
        /// COM has no overloading, so each variant of a call carries a numeric suffix and its own
        /// dispatch id: Redraw is 21, Redraw2 is 220 and Redraw3 is 260.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(220)]
        void Redraw2(MapWinGIS.tkRedrawType redrawType);
        
        /// <summary>
        /// Redraw3 takes the same tkRedrawType as Redraw2 plus a reloadTiles flag.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(260)]
        void Redraw3(MapWinGIS.tkRedrawType redrawType, bool reloadTiles);
        
        /// <summary>
        /// The two projected inputs are passed by value and the results come back through the ref
        /// parameters. C# requires ref arguments to be definitely assigned first, so callers write
        /// something like double px = 0, py = 0; ProjToPixel(x, y, ref px, ref py).
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(36)]
        void ProjToPixel(double ProjX, double ProjY, ref double pixelX, ref double pixelY);
        
        /// <summary>
        /// Has the same shape as ProjToPixel with the roles swapped: pixel values go in and
        /// projected values come back through ref. Both return void, so they report no status.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        void PixelToProj(double pixelX, double pixelY, ref double ProjX, ref double ProjY);
        
        /// <summary>
        /// Unlike ProjToPixel and PixelToProj, this and the next three conversions return a bool in
        /// addition to writing their two ref outputs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(222)]
        bool ProjToDegrees(double ProjX, double ProjY, ref double degreesLngX, ref double degreesLatY);
        
        [System.Runtime.InteropServices.DispIdAttribute(223)]
        bool DegreesToProj(double degreesLngX, double degreesLatY, ref double ProjX, ref double ProjY);
        
        /// <summary>
        /// PixelToDegrees and DegreesToPixel complete the set of conversions between pixel,
        /// projected and degree coordinates. Each one writes its longitude/X value into the first
        /// ref parameter and its latitude/Y value into the second.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(224)]
        bool PixelToDegrees(double pixelX, double pixelY, ref double degreesLngX, ref double degreesLatY);
        
        [System.Runtime.InteropServices.DispIdAttribute(225)]
        bool DegreesToPixel(double degreesLngX, double degreesLatY, ref double pixelX, ref double pixelY);
        
        /// <summary>
        /// Takes two points as four separate doubles in the order X1, Y1, X2, Y2 and returns a
        /// double.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(247)]
        double GeodesicDistance(double projX1, double projY1, double projX2, double projY2);
        
        /// <summary>
        /// The Shape argument crosses as its COM interface pointer (UnmanagedType.Interface), so
        /// callers must pass a MapWinGIS.Shape object and not an arbitrary managed object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(248)]
        double GeodesicLength([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Shape polyline);
        
        /// <summary>
        /// GeodesicArea takes a Shape the same way GeodesicLength does and also returns a double.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(249)]
        double GeodesicArea([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Shape polygon);
        
        /// <summary>
        /// The layer source is typed as object but is marshaled as IDispatch, so whatever is passed
        /// must be a COM-dispatchable object. The int that comes back is the value other members
        /// take as LayerHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        int AddLayer([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object Object, bool Visible);
        
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        void RemoveLayer(int LayerHandle);
        
        /// <summary>
        /// RemoveLayerWithoutClosing has its own dispatch id (138), separate from RemoveLayer (23);
        /// both take a handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(138)]
        void RemoveLayerWithoutClosing(int LayerHandle);
        
        /// <summary>
        /// RemoveAllLayers takes no handle at all.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        void RemoveAllLayers();
        
        /// <summary>
        /// The MoveLayer family takes positions rather than handles. To move a layer known by its
        /// handle, get its position first with get_LayerPosition. Each of these returns bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        bool MoveLayerUp(int InitialPosition);
        
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        bool MoveLayerDown(int InitialPosition);
        
        /// <summary>
        /// MoveLayer is the only member of the family that takes both a starting position and a
        /// target position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        bool MoveLayer(int InitialPosition, int TargetPosition);
        
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        bool MoveLayerTop(int InitialPosition);
        
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        bool MoveLayerBottom(int InitialPosition);
        
        /// <summary>
        /// Filename is marshaled as LPWStr, a null-terminated wide-character pointer, whereas most
        /// string parameters in this interface are declared as BStr.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(210)]
        int AddLayerFromFilename([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)] string Filename, MapWinGIS.tkFileOpenStrategy OpenStrategy, bool Visible);
        
        /// <summary>
        /// Both strings here are declared as LPWStr as well. The returned int matches the handle
        /// type taken by the per-layer accessors.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(237)]
        int AddLayerFromDatabase([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)] string connectionString, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)] string LayerNameOrQuery, bool Visible);
        
        /// <summary>
        /// ZoomToMaxExtents and ZoomToLayer take no extents of their own: the first takes nothing
        /// and the second takes only a layer handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        void ZoomToMaxExtents();
        
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        void ZoomToLayer(int LayerHandle);
        
        /// <summary>
        /// ZoomToShape takes two ints, the layer handle and a shape value named Shape.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        void ZoomToShape(int LayerHandle, int Shape);
        
        /// <summary>
        /// ZoomIn and ZoomOut each take a single double named Percent and return nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        void ZoomIn(double Percent);
        
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        void ZoomOut(double Percent);
        
        /// <summary>
        /// ZoomToPrev and ZoomToNext return an int. ClearExtentHistory takes no arguments and has
        /// its own dispatch id.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        int ZoomToPrev();
        
        [System.Runtime.InteropServices.DispIdAttribute(255)]
        int ZoomToNext();
        
        [System.Runtime.InteropServices.DispIdAttribute(258)]
        void ClearExtentHistory();
        
        /// <summary>
        /// ZoomToSelected is addressed by layer handle and returns a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(190)]
        bool ZoomToSelected(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(200)]
        bool ZoomToWorld();
        
        /// <summary>
        /// The Extents argument crosses as an interface pointer, so it must be a MapWinGIS.Extents
        /// object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(194)]
        bool SetGeographicExtents([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Extents pVal);
        
        [System.Runtime.InteropServices.DispIdAttribute(107)]
        void ZoomToMaxVisibleExtents();
        
        /// <summary>
        /// ZoomToTileLevel takes an int zoom level and returns a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(197)]
        bool ZoomToTileLevel(int zoom);
        
        /// <summary>
        /// SetGeographicExtents2 is a second entry point next to SetGeographicExtents: it takes a
        /// longitude, a latitude and a width in kilometres as plain doubles instead of an Extents
        /// object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(208)]
        bool SetGeographicExtents2(double xLongitude, double yLatitude, double widthKilometers);
        
        /// <summary>
        /// The return value is marshaled as an interface pointer, so the caller receives a
        /// runtime-callable wrapper typed as Extents. The tkKnownExtents argument is passed as its
        /// integer value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(209)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Extents GetKnownExtents(MapWinGIS.tkKnownExtents Extents);
        
        /// <summary>
        /// Both halves of this property share dispatch id 57. For example, get_LayerVisible(3) is
        /// sent as a property get on id 57 with argument 3, and set_LayerVisible(3, false) is sent
        /// as a property put on the same id, where p1 carries the new value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(57)]
        bool get_LayerVisible(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(57)]
        void set_LayerVisible(int LayerHandle, bool p1);
        
        /// <summary>
        /// LayerKey is a read/write string property under id 54; values cross as BSTR in both
        /// directions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(54)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_LayerKey(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(54)]
        void set_LayerKey(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// get_LayerPosition has no set_ partner, so the position is read-only here. This is the
        /// bridge from a handle to the position that the MoveLayer members take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(55)]
        int get_LayerPosition(int LayerHandle);
        
        /// <summary>
        /// LayerName follows the same get/put pattern under id 91.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(91)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_LayerName(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(91)]
        void set_LayerName(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// ReSourceLayer is an ordinary method rather than a property. It takes a handle and a BSTR
        /// path.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(143)]
        void ReSourceLayer(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string newSrcPath);
        
        /// <summary>
        /// get_LayerFilename is read-only; it has no set_ counterpart.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(189)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_LayerFilename(int LayerHandle);
        
        /// <summary>
        /// The visible-scale limits are two separate double properties, ids 167 for the maximum and
        /// 168 for the minimum. Each has its own get/set pair.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(167)]
        double get_LayerMaxVisibleScale(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(167)]
        void set_LayerMaxVisibleScale(int LayerHandle, double p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(168)]
        double get_LayerMinVisibleScale(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(168)]
        void set_LayerMinVisibleScale(int LayerHandle, double p1);
        
        /// <summary>
        /// LayerDynamicVisibility is a bool property per layer under id 169.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(169)]
        bool get_LayerDynamicVisibility(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(169)]
        void set_LayerDynamicVisibility(int LayerHandle, bool p1);
        
        /// <summary>
        /// The zoom limits mirror the scale limits but use int values, under ids 198 and 199.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(198)]
        int get_LayerMaxVisibleZoom(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(198)]
        void set_LayerMaxVisibleZoom(int LayerHandle, int p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(199)]
        int get_LayerMinVisibleZoom(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(199)]
        void set_LayerMinVisibleZoom(int LayerHandle, int p1);
        
        /// <summary>
        /// The Labels object crosses as an interface pointer in both the getter and the setter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(171)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Labels get_LayerLabels(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(171)]
        void set_LayerLabels(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Labels p1);
        
        /// <summary>
        /// Shapefile and Image are read/write per-layer properties under ids 174 and 175. Their
        /// values cross as interface pointers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(174)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Shapefile get_Shapefile(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(174)]
        void set_Shapefile(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Shapefile p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(175)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Image get_Image(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(175)]
        void set_Image(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Image p1);
        
        /// <summary>
        /// get_GetObject returns a plain IDispatch as object. Callers have to cast it to a concrete
        /// interface before they can use it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(90)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_GetObject(int LayerHandle);
        
        /// <summary>
        /// get_LayerVisibleAtCurrentScale is read-only and takes a layer handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(238)]
        bool get_LayerVisibleAtCurrentScale(int LayerHandle);
        
        /// <summary>
        /// get_OgrLayer and get_WmsLayer are read-only and return typed interface wrappers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(236)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.OgrLayer get_OgrLayer(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(259)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.WmsLayer get_WmsLayer(int LayerHandle);
        
        /// <summary>
        /// GetColorScheme returns an IDispatch as object. SetImageLayerColorScheme takes its
        /// ColorScheme argument the same way, also as an IDispatch-marshaled object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(48)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object GetColorScheme(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(92)]
        bool SetImageLayerColorScheme(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ColorScheme);
        
        /// <summary>
        /// The lowercase l in get_layerExtents is how this member is declared, so callers must
        /// spell it the same way. It is read-only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(253)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Extents get_layerExtents(int LayerHandle);
        
        /// <summary>
        /// ClearDrawing takes one handle and ClearDrawings takes none.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        void ClearDrawing(int DrawHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(39)]
        void ClearDrawings();
        
        /// <summary>
        /// NewDrawing returns an int, the value type taken by the members that accept a DrawHandle.
        /// tkDrawReferenceList is passed as its integer value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(49)]
        int NewDrawing(MapWinGIS.tkDrawReferenceList Projection);
        
        /// <summary>
        /// The members without the Ex suffix take no layer or drawing handle. Color is a uint that
        /// ComAliasName tags with the type library alias stdole.OLE_COLOR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        void DrawPoint(double x, double y, int pixelSize, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color);
        
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        void DrawLine(double x1, double y1, double x2, double y2, int pixelWidth, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color);
        
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        void DrawCircle(double x, double y, double pixelRadius, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill);
        
        /// <summary>
        /// The coordinate arrays are declared as ref object with UnmanagedType.Struct, which
        /// marshals each of them as a VARIANT passed by reference. numPoints travels as a separate
        /// int alongside them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(53)]
        void DrawPolygon([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object xPoints, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object yPoints, int numPoints, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill);
        
        /// <summary>
        /// DrawWidePolygon adds a short Width to the DrawPolygon signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(134)]
        void DrawWidePolygon([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object xPoints, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object yPoints, int numPoints, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill, short Width);
        
        /// <summary>
        /// DrawWideCircle adds a short Width to the DrawCircle signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(135)]
        void DrawWideCircle(double x, double y, double pixelRadius, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill, short Width);
        
        /// <summary>
        /// Each Ex variant takes the same arguments as its counterpart without the suffix, with an
        /// int LayerHandle added at the front.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        void DrawLineEx(int LayerHandle, double x1, double y1, double x2, double y2, int pixelWidth, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color);
        
        [System.Runtime.InteropServices.DispIdAttribute(116)]
        void DrawPointEx(int LayerHandle, double x, double y, int pixelSize, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color);
        
        [System.Runtime.InteropServices.DispIdAttribute(117)]
        void DrawCircleEx(int LayerHandle, double x, double y, double pixelRadius, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill);
        
        /// <summary>
        /// DrawPolygonEx marshals its arrays the same way as DrawPolygon, as VARIANTs passed by
        /// reference.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(155)]
        void DrawPolygonEx(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object xPoints, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object yPoints, int numPoints, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill);
        
        [System.Runtime.InteropServices.DispIdAttribute(160)]
        void DrawWideCircleEx(int LayerHandle, double x, double y, double radius, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill, short OutlineWidth);
        
        /// <summary>
        /// The wide Ex variants name their short parameter OutlineWidth instead of Width.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(161)]
        void DrawWidePolygonEx(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object xPoints, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object yPoints, int numPoints, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint Color, bool fill, short OutlineWidth);
        
        /// <summary>
        /// SetDrawingLayerVisible is an ordinary method, not a property pair. It takes a handle and
        /// a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(120)]
        void SetDrawingLayerVisible(int LayerHandle, bool Visible);
        
        /// <summary>
        /// The index parameter here is named DrawingLayerIndex, while the neighbouring drawing
        /// members name theirs DrawHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(157)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Labels get_DrawingLabels(int DrawingLayerIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(157)]
        void set_DrawingLabels(int DrawingLayerIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Labels p1);
        
        /// <summary>
        /// DrawingKey is a read/write BSTR property per drawing under id 83.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_DrawingKey(int DrawHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        void set_DrawingKey(int DrawHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// DrawLabel returns an int and takes no handle. DrawLabelEx (id 246) has the same
        /// signature with a leading DrawHandle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(245)]
        int DrawLabel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, double x, double y, double Rotation);
        
        [System.Runtime.InteropServices.DispIdAttribute(246)]
        int DrawLabelEx(int DrawHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, double x, double y, double Rotation);
        
        /// <summary>
        /// ClearDrawingLabels is addressed by drawing handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(121)]
        void ClearDrawingLabels(int DrawHandle);
        
        /// <summary>
        /// set_DrawingLabelsVisible is write-only: there is no matching getter under id 130.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(130)]
        void set_DrawingLabelsVisible(int DrawHandle, bool p1);
        
        /// <summary>
        /// TypeLibFunc value 64 is FHidden. It keeps the member out of object browsers, but the
        /// member can still be called through its dispatch id.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        uint get_ShapeLayerFillColor(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerFillColor(int LayerHandle, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint p1);
        
        /// <summary>
        /// Line color and point color follow the same hidden get/set pattern as fill color, under
        /// ids 60 and 62.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        uint get_ShapeLayerLineColor(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerLineColor(int LayerHandle, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(62)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        uint get_ShapeLayerPointColor(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(62)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerPointColor(int LayerHandle, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint p1);
        
        /// <summary>
        /// DrawFill, DrawLine and DrawPoint are hidden bool properties per layer, under ids 64, 66
        /// and 68.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(64)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        bool get_ShapeLayerDrawFill(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(64)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerDrawFill(int LayerHandle, bool p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(66)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        bool get_ShapeLayerDrawLine(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(66)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerDrawLine(int LayerHandle, bool p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(68)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        bool get_ShapeLayerDrawPoint(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(68)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerDrawPoint(int LayerHandle, bool p1);
        
        /// <summary>
        /// LineWidth, PointSize and FillTransparency are hidden float properties, under ids 70, 72
        /// and 74.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(70)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        float get_ShapeLayerLineWidth(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(70)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerLineWidth(int LayerHandle, float p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(72)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        float get_ShapeLayerPointSize(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(72)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerPointSize(int LayerHandle, float p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(74)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        float get_ShapeLayerFillTransparency(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(74)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerFillTransparency(int LayerHandle, float p1);
        
        /// <summary>
        /// The two stipple properties carry enum values as integers and are also hidden, under ids
        /// 76 and 78.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(76)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        MapWinGIS.tkLineStipple get_ShapeLayerLineStipple(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(76)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerLineStipple(int LayerHandle, MapWinGIS.tkLineStipple p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(78)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        MapWinGIS.tkFillStipple get_ShapeLayerFillStipple(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(78)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        void set_ShapeLayerFillStipple(int LayerHandle, MapWinGIS.tkFillStipple p1);
        
        /// <summary>
        /// From here on the shape-layer properties have no TypeLibFunc flag, so they are not
        /// hidden.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        MapWinGIS.tkPointType get_ShapeLayerPointType(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        void set_ShapeLayerPointType(int LayerHandle, MapWinGIS.tkPointType p1);
        
        /// <summary>
        /// StippleColor uses the same OLE_COLOR uint alias as the drawing colors.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(144)]
        [return: System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        uint get_ShapeLayerStippleColor(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(144)]
        void set_ShapeLayerStippleColor(int LayerHandle, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")] uint p1);
        
        /// <summary>
        /// ShapeLayerStippleTransparent is a plain bool property under id 147.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(147)]
        bool get_ShapeLayerStippleTransparent(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(147)]
        void set_ShapeLayerStippleTransparent(int LayerHandle, bool p1);
        
        /// <summary>
        /// BoundBox is typed as object and marshaled as IDispatch. The result comes back as an
        /// Image interface wrapper.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Image SnapShot([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object BoundBox);
        
        /// <summary>
        /// SnapShot2 takes an int, a double and an int instead of a bounding object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(136)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Image SnapShot2(int ClippingLayerNbr, double zoom, int pWidth);
        
        /// <summary>
        /// SnapShot3 takes its bounds as four doubles in the order left, right, top, bottom,
        /// followed by an int Width.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(153)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MapWinGIS.Image SnapShot3(double left, double right, double top, double bottom, int Width);
        
        /// <summary>
        /// hDC is passed as a raw pointer-sized handle with no marshaling conversion. Extents
        /// crosses as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(159)]
        bool SnapShotToDC(System.IntPtr hDC, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Extents Extents, int Width);
        
        /// <summary>
        /// SnapShotToDC2 extends SnapShotToDC with six float parameters, in the order OffsetX,
        /// OffsetY, ClipX, ClipY, clipWidth, clipHeight.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(202)]
        bool SnapShotToDC2(System.IntPtr hDC, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Extents Extents, int Width, float OffsetX, float OffsetY, float ClipX, float ClipY, float clipWidth, float clipHeight);
        
        /// <summary>
        /// DrawBackBuffer also takes a raw IntPtr device-context handle, along with two int sizes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(170)]
        void DrawBackBuffer(System.IntPtr hDC, int ImageWidth, int ImageHeight);
        
        /// <summary>
        /// Key is marshaled as LPWStr, like the filename parameters near the top of the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(201)]
        bool LoadTilesForSnapshot([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MapWinGIS.Extents Extents, int Width, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)] string Key);
        
        /// <summary>
        /// SerializeLayer returns a BSTR for a handle. DeserializeLayer (id 177) takes a handle
        /// plus a BSTR and returns bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(176)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string SerializeLayer(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(177)]
        bool DeserializeLayer(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string newVal);
        
        /// <summary>
        /// SaveMapState takes the filename as BSTR plus two bools and returns bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(178)]
        bool SaveMapState([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename, bool RelativePaths, bool Overwrite);
        
        /// <summary>
        /// Callback is marshaled as IDispatch, so it must be a COM-dispatchable object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(179)]
        bool LoadMapState([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object Callback);
        
        /// <summary>
        /// SaveLayerOptions takes a handle, an options name, an overwrite flag and a description,
        /// and returns bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(180)]
        bool SaveLayerOptions(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string OptionsName, bool Overwrite, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);
        
        /// <summary>
        /// Description is a ref BSTR, so its value goes in and may come back changed. The caller
        /// has to assign the variable before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(181)]
        bool LoadLayerOptions(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string OptionsName, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Description);
        
        /// <summary>
        /// LayerDescription is a read/write BSTR property per layer under id 182.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(182)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_LayerDescription(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(182)]
        void set_LayerDescription(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// DeserializeMapState takes the state as a BSTR rather than a filename, together with a
        /// LoadLayers flag and a BasePath.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(183)]
        bool DeserializeMapState([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string state, bool LoadLayers, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string BasePath);
        
        /// <summary>
        /// SerializeMapState returns the state as a BSTR. RelativePaths and BasePath are the same
        /// pair of inputs that SaveMapState and DeserializeMapState use.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(184)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string SerializeMapState(bool RelativePaths, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string BasePath);
        
        /// <summary>
        /// RemoveLayerOptions takes a handle and an options name, the same pair that
        /// SaveLayerOptions and LoadLayerOptions take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(185)]
        bool RemoveLayerOptions(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string OptionsName);
        
        /// <summary>
        /// LayerSkipOnSaving is a bool property per layer under id 186.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(186)]
        bool get_LayerSkipOnSaving(int LayerHandle);
        
        [System.Runtime.InteropServices.DispIdAttribute(186)]
        void set_LayerSkipOnSaving(int LayerHandle, bool p1);
        
        /// <summary>
        /// ShowToolTip takes a BSTR and a duration in milliseconds as an int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        void ShowToolTip([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, int Milliseconds);
        
        /// <summary>
        /// Resize takes two ints; Clear takes nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        void Resize(int Width, int Height);
        
        [System.Runtime.InteropServices.DispIdAttribute(206)]
        void Clear();
        
        /// <summary>
        /// get_ErrorMsg is a read-only indexed property: it takes an int code and returns a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_ErrorMsg(int ErrorCode);
        
        /// <summary>
        /// The window handle comes back as an int rather than an IntPtr, so callers wrap it with
        /// new IntPtr(value) before passing it to APIs that expect a handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        int HWnd();
        
        /// <summary>
        /// Tolerance and the two screen coordinates are input-only. xFound and yFound are marked
        /// both In and Out, so their initial values are sent and the results are written back into
        /// them. The method returns bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(203)]
        bool FindSnapPoint([System.Runtime.InteropServices.In()] double Tolerance, [System.Runtime.InteropServices.In()] double xScreen, [System.Runtime.InteropServices.In()] double yScreen, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref double xFound, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] ref double yFound);
        
        /// <summary>
        /// Undo is the last member and takes no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(244)]
        void Undo();
    }
}
#pragma warning restore 1591
