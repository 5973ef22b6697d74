#pragma warning disable CS1591

namespace MapWinGIS
{
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Dispatch interface for Map Control events
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("ABEA1545-08AB-4D5C-A594-D3017211EA95")]
    public interface _DMapEvents
    {
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(-601)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DblClick();
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(short Button, short Shift, int x, int y);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseUp(short Button, short Shift, int x, int y);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseMove(short Button, short Shift, int x, int y);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void FileDropped([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SelectBoxFinal(int left, int right, int bottom, int top);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SelectBoxDrag(int left, int right, int bottom, int top);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ExtentsChanged();
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MapState(int LayerHandle);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDrawBackBuffer(int BackBuffer);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ShapeHighlighted(int LayerHandle, int ShapeIndex);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BeforeDrawing(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AfterDrawing(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void TilesLoaded(bool SnapShot, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, bool fromCache);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MeasuringChanged(tkMeasuringAction action);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BeforeShapeEdit(int LayerHandle, int ShapeIndex, ref MapWinGIS.tkMwBoolean Cancel);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ValidateShape(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Shape Shape, ref MapWinGIS.tkMwBoolean Cancel);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AfterShapeEdit(tkUndoOperation Operation, int LayerHandle, int ShapeIndex);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ChooseLayer(double xProj, double yProj, ref int LayerHandle);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ShapeValidationFailed([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string errorMessage);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BeforeDeleteShape(tkDeleteTarget target, ref MapWinGIS.tkMwBoolean Cancel);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ProjectionChanged();
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UndoListChanged();
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SelectionChanged(int LayerHandle);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ShapeIdentified(int LayerHandle, int ShapeIndex, double pointX, double pointY);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LayerProjectionIsEmpty(int LayerHandle, ref MapWinGIS.tkMwBoolean cancelAdding);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ProjectionMismatch(int LayerHandle, ref MapWinGIS.tkMwBoolean cancelAdding, ref MapWinGIS.tkMwBoolean Reproject);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LayerReprojected(int LayerHandle, bool Success);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LayerAdded(int LayerHandle);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LayerRemoved(int LayerHandle, bool fromRemoveAllLayers);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BackgroundLoadingStarted(int TaskId, int LayerHandle);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BackgroundLoadingFinished(int TaskId, int LayerHandle, int NumFeatures, int NumLoaded);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GridOpened(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string gridFilename, int bandIndex, bool isUsingProxy);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ShapesIdentified([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] SelectionList selectedShapes, double ProjX, double ProjY);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(36)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDrawBackBuffer2(int Height, int Width, int Stride, int pixelFormat, int scan0);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void BeforeLayers(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AfterLayers(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
    }
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_DblClickEventHandler();
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_MouseDownEventHandler(short Button, short Shift, int x, int y);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_MouseUpEventHandler(short Button, short Shift, int x, int y);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_MouseMoveEventHandler(short Button, short Shift, int x, int y);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_FileDroppedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_SelectBoxFinalEventHandler(int left, int right, int bottom, int top);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_SelectBoxDragEventHandler(int left, int right, int bottom, int top);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ExtentsChangedEventHandler();
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_MapStateEventHandler(int LayerHandle);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_OnDrawBackBufferEventHandler(int BackBuffer);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ShapeHighlightedEventHandler(int LayerHandle, int ShapeIndex);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BeforeDrawingEventHandler(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_AfterDrawingEventHandler(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_TilesLoadedEventHandler(bool SnapShot, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, bool fromCache);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_MeasuringChangedEventHandler(tkMeasuringAction action);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BeforeShapeEditEventHandler(int LayerHandle, int ShapeIndex, ref MapWinGIS.tkMwBoolean Cancel);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ValidateShapeEventHandler(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Shape Shape, ref MapWinGIS.tkMwBoolean Cancel);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_AfterShapeEditEventHandler(tkUndoOperation Operation, int LayerHandle, int ShapeIndex);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ChooseLayerEventHandler(double xProj, double yProj, ref int LayerHandle);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ShapeValidationFailedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string errorMessage);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BeforeDeleteShapeEventHandler(tkDeleteTarget target, ref MapWinGIS.tkMwBoolean Cancel);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ProjectionChangedEventHandler();
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_UndoListChangedEventHandler();
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_SelectionChangedEventHandler(int LayerHandle);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ShapeIdentifiedEventHandler(int LayerHandle, int ShapeIndex, double pointX, double pointY);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_LayerProjectionIsEmptyEventHandler(int LayerHandle, ref MapWinGIS.tkMwBoolean cancelAdding);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ProjectionMismatchEventHandler(int LayerHandle, ref MapWinGIS.tkMwBoolean cancelAdding, ref MapWinGIS.tkMwBoolean Reproject);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_LayerReprojectedEventHandler(int LayerHandle, bool Success);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_LayerAddedEventHandler(int LayerHandle);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_LayerRemovedEventHandler(int LayerHandle, bool fromRemoveAllLayers);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BackgroundLoadingStartedEventHandler(int TaskId, int LayerHandle);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BackgroundLoadingFinishedEventHandler(int TaskId, int LayerHandle, int NumFeatures, int NumLoaded);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_GridOpenedEventHandler(int LayerHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string gridFilename, int bandIndex, bool isUsingProxy);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_ShapesIdentifiedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] SelectionList selectedShapes, double ProjX, double ProjY);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_OnDrawBackBuffer2EventHandler(int Height, int Width, int Stride, int pixelFormat, int scan0);
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_BeforeLayersEventHandler(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);

    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DMapEvents_AfterLayersEventHandler(int hDC, int xMin, int xMax, int yMin, int yMax, ref MapWinGIS.tkMwBoolean Handled);

    /// <summary>
    /// Events interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("94EC8DF4-6614-463A-B622-F65913BF98DE")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public interface _ITableEvents
    {
        
        /// <remarks/>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnUpdateJoin([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string fieldList, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string JoinOptions, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Table joinSource);
    }
    
    /// <remarks/>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ITableEvents_OnUpdateJoinEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Filename, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string fieldList, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string JoinOptions, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Table joinSource);
    
    /// <summary>
    /// Angle format of the longitude and latitude values.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("82134A4F-5442-4E75-850B-025AE50C805B")]
    public enum tkAngleFormat
    {
        
        /// <summary>
        /// Latitude and longitude are displayed in decimal degrees.
        /// </summary>
        afDegrees = 0,
        
        /// <summary>
        /// Latitude and longitude are displayed in decimal minutes.
        /// </summary>
        afMinutes = 1,
        
        /// <summary>
        /// Latitude and longitude are displayed in decimal seconds.
        /// </summary>
        afSeconds = 2,
        
        /// <summary>
        /// Latitude and longitude are displayed in radians.
        /// </summary>
        afRadians = 3,
    }
    
    /// <summary>
    /// Format of shape area display.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("03653908-7002-420D-BCD8-F686556B65E2")]
    public enum tkAreaDisplayMode
    {
        
        /// <summary>
        /// Metric format (m2 or km2 depending on area value).
        /// </summary>
        admMetric = 0,
        
        /// <summary>
        /// Decimal hectares format.
        /// </summary>
        admHectars = 1,
        
        /// <summary>
        /// American format (acres and sq feet or miles depending on area value).
        /// </summary>
        admAmerican = 2,
    }
    
    /// <summary>
    /// Bearing type of the polygon inverse solution.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("2E938DB8-3C6C-47C8-BE04-4A456E45A757")]
    public enum tkBearingType
    {
        
        /// <summary>
        /// Azimuths are calculated from North.
        /// </summary>
        btAbsolute = 0,
        
        /// <summary>
        /// Bearings are calculated with north and south where quadrants are N to E, N to W, S to E, S to W.
        /// </summary>
        btReducedNDE = 1,
        
        /// <summary>
        /// Bearings are calculated with north and south where quadrants are N to E, S to E, N to W, S to W.
        /// </summary>
        btReducedNED = 2,
        
        /// <summary>
        /// Azimuths are calculated from South (+180 degrees from North).
        /// </summary>
        btRelative = 3,
        
        /// <summary>
        /// Azimuth is a left angle.
        /// </summary>
        btLeftAngle = 4,
        
        /// <summary>
        /// Azimuth is a right angle.
        /// </summary>
        btRightAngle = 5,
    }
    
    /// <summary>
    /// Specifies the method for rendering lines on the ends of geometry in a buffer.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("41BCBD8E-8F68-4E19-9FF4-8DDA388F5F2C")]
    public enum tkBufferCap
    {
        
        /// <summary>
        /// Round-caps are generated to smooth the ends of the buffer.
        /// </summary>
        bcROUND = 0,
        
        /// <summary>
        /// Buffer edges are not extended beyond buffer ends.
        /// </summary>
        bcFLAT = 1,
        
        /// <summary>
        /// Buffers edges are extended to square ends beyond buffer ends.
        /// </summary>
        bcSQUARE = 2,
    }
    
    /// <summary>
    /// Specifies the method for joining adjacent buffer outlines.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("99A2C9DE-35B7-4079-88A5-B6B2358BA889")]
    public enum tkBufferJoin
    {
        
        /// <summary>
        /// The buffer shoulds have round joins.
        /// </summary>
        bjROUND = 0,
        
        /// <summary>
        /// The buffer shoulds have pointy rims.
        /// </summary>
        bjMITRE = 1,
        
        /// <summary>
        /// The buffer shapes should have flat rims.
        /// </summary>
        bjBEVEL = 2,
    }
    
    /// <summary>
    /// Cache type for map tiles
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("5060FBD5-A4F8-4F06-B9E1-4E6C89992347")]
    public enum tkCacheType
    {
        
        /// <summary>
        /// Tiles will be cached in a temporary Path in memory
        /// </summary>
        RAM = 0,
        
        /// <summary>
        /// Tiles will be cached in a temporary Path on disk
        /// </summary>
        Disk = 1,
    }
    
    /// <summary>
    /// The way callbacks are sent to the map.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("77528AF3-A9F0-4F42-9B89-E55FC7221C6A")]
    public enum tkCallbackVerbosity
    {
        
        /// <summary>
        /// Report all shapes.
        /// </summary>
        cvAll = 0,
        
        /// <summary>
        /// Report limited numbers of shapes.
        /// </summary>
        cvLimited = 1,
    }
    
    /// <summary>
    /// Category values.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("72F792CE-B3B0-4246-A8E8-0335BD03455F")]
    public enum tkCategoryValue
    {
        
        /// <summary>
        /// Single value type.
        /// </summary>
        cvSingleValue = 0,
        
        /// <summary>
        /// Range value type.
        /// </summary>
        cvRange = 1,
        
        /// <summary>
        /// Expression value type.
        /// </summary>
        cvExpression = 2,
    }
    
    /// <summary>
    /// Basic chart types.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("EBBC71F6-D747-485F-AEA0-51BF87432F15")]
    public enum tkChartType
    {
        
        /// <summary>
        /// A bar chart.
        /// </summary>
        chtBarChart = 0,
        
        /// <summary>
        /// A pie chart.
        /// </summary>
        chtPieChart = 1,
    }
    
    /// <summary>
    /// Value display mode.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("C5C7A7BF-17D4-4953-9CBC-4068B0FC59E6")]
    public enum tkChartValuesStyle
    {
        
        /// <summary>
        /// Values are placed horizontally, along the x-axis.
        /// </summary>
        vsHorizontal = 0,
        
        /// <summary>
        /// Values are placed vertically, along the y-axis.
        /// </summary>
        vsVertical = 1,
    }
    
    /// <summary>
    /// Type of the classification
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("343CAE84-D677-4BC6-A7F4-4C7E5096D776")]
    public enum tkClassificationType
    {
        
        /// <summary>
        /// The classes are formed using natural breaks algorithm, for instance K-Means clustering.
        /// </summary>
        ctNaturalBreaks = 0,
        
        /// <summary>
        /// Shapes are broken into classes by unique values.
        /// </summary>
        ctUniqueValues = 1,
        
        /// <summary>
        /// Equal intervals.
        /// </summary>
        ctEqualIntervals = 2,
        
        /// <summary>
        /// Every class will have approximately the same amount of shapes.
        /// </summary>
        ctEqualCount = 3,
        
        /// <summary>
        /// Standard deviation.
        /// </summary>
        ctStandardDeviation = 4,
        
        /// <summary>
        /// Equal sum of values.
        /// </summary>
        ctEqualSumOfValues = 5,
    }
    
    /// <summary>
    /// Clip operation input for shapefile objects
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("85C1F392-6405-4B9A-82F4-43D4D54E4264")]
    public enum tkClipOperation
    {
        
        /// <summary>
        /// First shapefile minus second.
        /// </summary>
        clDifference = 0,
        
        /// <summary>
        /// Intersection of the two shapefiles.
        /// </summary>
        clIntersection = 1,
        
        /// <summary>
        /// Symmetric difference of the two shapefiles.
        /// </summary>
        clSymDifference = 2,
        
        /// <summary>
        /// Union of the two shapefiles.
        /// </summary>
        clUnion = 3,
        
        /// <summary>
        /// This member has no summary, unlike the other clip operations. Its numeric value crosses
        /// the COM boundary as a plain integer, so it must stay 4 and match the component's type
        /// library. Renumbering it or inserting a member before it would make managed callers
        /// request a different operation than the one they name.
        /// </summary>
        clClip = 4,
    }
    
    /// <summary>
    /// Collision mode.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("EF5AFCDA-91D5-4B81-A13C-0D3EB24E4E97")]
    public enum tkCollisionMode
    {
        
        /// <summary>
        /// No collision avoidance.
        /// </summary>
        AllowCollisions = 0,
        
        /// <summary>
        /// Avoid collisions for labels within one layer.
        /// </summary>
        LocalList = 1,
        
        /// <summary>
        /// Avoid collisions between layers.
        /// </summary>
        GlobalList = 2,
    }
    
    /// <summary>
    /// Color interpretation.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("1009AFD4-40D9-4BED-A4EB-108FCF8F6C95")]
    public enum tkColorInterpretation
    {
        
        /// <summary>
        /// Undefined.
        /// </summary>
        ciUndefined = 0,
        
        /// <summary>
        /// Grayscale.
        /// </summary>
        ciGrayIndex = 1,
        
        /// <summary>
        /// Indexed.
        /// </summary>
        ciPaletteIndex = 2,
        
        /// <summary>
        /// Red.
        /// </summary>
        ciRedBand = 3,
        
        /// <summary>
        /// Green.
        /// </summary>
        ciGreenBand = 4,
        
        /// <summary>
        /// Blue.
        /// </summary>
        ciBlueBand = 5,
        
        /// <summary>
        /// Alpha.
        /// </summary>
        ciAlphaBand = 6,
        
        /// <summary>
        /// Hue.
        /// </summary>
        ciHueBand = 7,
        
        /// <summary>
        /// Saturation.
        /// </summary>
        ciSaturationBand = 8,
        
        /// <summary>
        /// Lightness.
        /// </summary>
        ciLightnessBand = 9,
        
        /// <summary>
        /// Cyan.
        /// </summary>
        ciCyanBand = 10,
        
        /// <summary>
        /// Magenta.
        /// </summary>
        ciMagentaBand = 11,
        
        /// <summary>
        /// Yellow.
        /// </summary>
        ciYellowBand = 12,
        
        /// <summary>
        /// Black.
        /// </summary>
        ciBlackBand = 13,
        
        /// <summary>
        /// YCbCr Y.
        /// </summary>
        ciYCbCr_YBand = 14,
        
        /// <summary>
        /// YCbCr Cb.
        /// </summary>
        ciYCbCr_CbBand = 15,
        
        /// <summary>
        /// YCbCr Cr.
        /// </summary>
        ciYCbCr_CrBand = 16,
    }
    
    /// <summary>
    /// Color scheme types.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("8ED72532-E5F9-4424-AA90-BF0904086689")]
    public enum tkColorSchemeType
    {
        
        /// <summary>
        /// Colors are placed randomly when colors for classes are generated.
        /// </summary>
        ctSchemeRandom = 0,
        
        /// <summary>
        /// Colors are placed in the order of interpolation, i.e. colors are interpolated with respect to the values of classification.
        /// </summary>
        ctSchemeGraduated = 1,
    }
    
    /// <summary>
    /// Compositing quality
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("86786053-9C59-41FB-825A-5D0382603C4B")]
    public enum tkCompositingQuality
    {
        
        /// <summary>
        /// Use global setting.
        /// </summary>
        Default = 0,
        
        /// <summary>
        /// No anti-aliasing and alpha blending. Solid color drawing.
        /// </summary>
        HighSpeed = 1,
        
        /// <summary>
        /// Anti-aliasing and alpha blending. No gamma correction.
        /// </summary>
        HighQuality = 2,
        
        /// <summary>
        /// Uses gamma correction control for drawing. Algorithm is using the width of the tile (image in bitmap format) and pixel position to control the gamma correction. Instead of providing the look up table GDI plus will generate one based on position. This gamma correction is intended mostly for text. See also: Graphics::EnableTextGammaCorrection;
        /// </summary>
        GammaCorrected = 3,
        
        /// <summary>
        /// Uses gamma correction control for drawing. Instead of using the width of the tile (bitmap), compositing is based on requirement of linarity (if draws overally). It sets gamma correction to 0.5. See also: Graphics::EnableTextGammaCorrection
        /// </summary>
        AssumeLinear = 4,
    }
}
