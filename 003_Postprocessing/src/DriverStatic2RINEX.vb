' DriverStatic2RINEX.Test è chiamata per prima in frm_postprocessing.New e non è definita altrove;
' nulla nel progetto dice che cosa verificasse, quindi non fa nulla e lascia proseguire New. La
' conversione dei dati grezzi in Rinex la fa convbin di RTKLIB.
Module DriverStatic2RINEX

    Sub Test()
    End Sub

End Module
