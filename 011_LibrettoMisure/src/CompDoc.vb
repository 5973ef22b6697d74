' Kind of a point or station in the field book: measured, calculated or known (the values the
' page's radio buttons store in TipoPunto and TipoStazione).
Namespace Global.CompDoc
    Public Enum opPuntoMis
        TP_Misurato = 0
        TP_Calcolato = 1
        TP_Noto = 2
    End Enum
End Namespace
