''' <summary>
''' Owns one of each collection and disposes them all with itself.
''' </summary>
Public Class CubeDocument : Implements IDisposable

    ''' <summary>
    ''' A default instance has createLayer0 False, so the layer list is built without the default
    ''' layer unless the caller sets it.
    ''' </summary>
    Structure CreateCubeDocumentOptions
        Dim createLayer0 As Boolean
    End Structure

    ''' <summary>
    ''' options.createLayer0 decides whether the layer list starts with the default layer.
    ''' </summary>
    Public Sub New(ByRef options As CreateCubeDocumentOptions)
        ' Each document gets its own new instance of every collection; the constructor only reads
        ' options, even though it is passed ByRef.
        mRefSys = New CubeRefSys
        mLayers = New CubeLayers(options.createLayer0)
        mPuntiTopo = New CubePuntiTopo
        mContorni = New CubeContorni
        mEntRaster = New CubeEntRaster
        mLineTable = New CubeLineTable
        mEntDisPianta = New CubeEntDisPianta
    End Sub

    ''' <summary>
    ''' These fields stay set from construction until Dispose(True) clears them, and Dispose calls
    ''' each one's Dispose without checking for Nothing.
    ''' </summary>
    Private mRefSys As CubeRefSys
    Private mLayers As CubeLayers
    Private mPuntiTopo As CubePuntiTopo
    Private mContorni As CubeContorni
    Private mEntRaster As CubeEntRaster
    Private mLineTable As CubeLineTable
    Private mEntDisPianta As CubeEntDisPianta

    ''' <summary>
    ''' Getters return the live collections, not copies. After Dispose they return Nothing.
    ''' </summary>
    Function GetRefSys() As CubeRefSys
        GetRefSys = mRefSys
    End Function

    Function GetLayers() As CubeLayers
        GetLayers = mLayers
    End Function

    Function GetPuntiTopo() As CubePuntiTopo
        GetPuntiTopo = mPuntiTopo
    End Function

    Function GetContorni() As CubeContorni
        GetContorni = mContorni
    End Function

    Function GetEntRaster() As CubeEntRaster
        GetEntRaster = mEntRaster
    End Function

    Function GetLineTable() As CubeLineTable
        GetLineTable = mLineTable
    End Function

    Function GetEntDisPianta() As CubeEntDisPianta
        GetEntDisPianta = mEntDisPianta
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Once this is True, later Dispose calls skip the whole block, so the cleared fields are not
    ''' touched a second time.
    ''' </summary>
    Private disposed As Boolean = False

    ''' <summary>
    ''' Only disposing = True releases the collections; with False nothing is released, yet the
    ''' object is still marked disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' liberare le risorse gestite chiamate in modo esplicito
                mRefSys.Dispose()

                mRefSys = Nothing
                ' Each collection is disposed and then its field is cleared, which is why the
                ' getters return Nothing afterwards.
                mPuntiTopo.Dispose()
                mPuntiTopo = Nothing
                mLayers.Dispose()
                mLayers = Nothing
                mContorni.Dispose()
                mContorni = Nothing
                mEntRaster.Dispose()
                mEntRaster = Nothing
                mLineTable.Dispose()
                mLineTable = Nothing
                mEntDisPianta.Dispose()
                mEntDisPianta = Nothing
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime that no finalizer needs to run for this object once it has been
        ' disposed explicitly.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
