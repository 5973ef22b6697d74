''' <summary>
''' Slot 0 is an unused head; entities are at 1..upper bound.
''' </summary>
Public Class CubeEntDisPianta : Implements IDisposable

    '-----------------------------------
    'tiene conto dell'indice !
    '-----------------------------------

    'simulo una lista

    Private mEntDisPianta(0) As Types.Disegno

    Function GetCount() As Int32
        GetCount = mEntDisPianta.GetLength(0) - 1 '(include la testa)
    End Function

    Function EntDisPiantaByIndex(ByVal Index As Int32) As Types.Disegno
        EntDisPiantaByIndex = mEntDisPianta(Index)
    End Function

    Function EntDisPiantaByIndexNoThrow(ByVal Index As Int32) As Types.Disegno
        If Index < 1 Or Index > mEntDisPianta.GetUpperBound(0) Then
            'anziche' andare in error evita il throw
            Return Nothing
        Else
            Return mEntDisPianta(Index)
        End If
    End Function

    ''' <summary>
    ''' The new entity is always appended last, at index GetCount(), with Tipo set to [Type].
    ''' </summary>
    Function AddNewEntityOfType(ByVal [Type] As Int32) As Types.Disegno
        '----------------------------------------------------------------
        'appendo in coda
        '----------------------------------------------------------------
        Dim ds As Types.Disegno
        ds = New Types.Disegno
        ds.Tipo = [Type]
        Dim Indice As Int32
        Indice = mEntDisPianta.GetUpperBound(0) + 1
        ReDim Preserve mEntDisPianta(Indice)
        mEntDisPianta(Indice) = ds
        AddNewEntityOfType = ds


    End Function

    ''' <summary>
    ''' Keeps slots 0..index; 0 removes every entity.
    ''' </summary>
    Sub DeleteAllEntitiesAfterIndex(ByVal index As Int32)
        ReDim Preserve mEntDisPianta(index)
    End Sub

    Public Function CountSelected() As Int32
        Dim ii As Int32
        CountSelected = 0
        For ii = 1 To mEntDisPianta.GetUpperBound(0)
            Dim e As Types.Disegno
            e = mEntDisPianta(ii)
            ' Entries with Tipo 0 are never counted.
            If e.Tipo <> 0 And e.Sel = True Then CountSelected = CountSelected + 1
        Next
    End Function

    Sub UnselectAll()
        Dim ii As Int32
        For ii = 1 To mEntDisPianta.GetUpperBound(0)
            ' Clears Sel on every entry, including the Tipo 0 ones that SelectAll and
            ' CountSelected skip.
            mEntDisPianta(ii).Sel = False
        Next
    End Sub

    Sub SelectAll()
        Dim ii As Int32
        For ii = 1 To mEntDisPianta.GetUpperBound(0)
            Dim e As Types.Disegno
            e = mEntDisPianta(ii)
            ' Tipo 0 entries are never selected.
            If e.Tipo = 0 Then Continue For
            e.Sel = True
        Next
    End Sub

    ''' <summary>
    ''' Both indexes must lie in 0..upper bound or this throws. Only the order of the array changes.
    ''' </summary>
    Sub SwapEntities(index1 As Int32, index2 As Int32)
        Dim t As Types.Disegno
        t = mEntDisPianta(index1)
        mEntDisPianta(index1) = mEntDisPianta(index2)
        mEntDisPianta(index2) = t
    End Sub

    Sub DeleteAll()
        ' Same content as DeleteAllEntitiesAfterIndex(0), but in a new array.
        mEntDisPianta = New Types.Disegno(0) {}
    End Sub

#Region "IDisposable Support"
    Private disposed As Boolean = False

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' liberare le risorse gestite chiamate in modo esplicito
                mEntDisPianta = Nothing
            End If
        End If
        Me.disposed = True
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
