''' <summary>
''' Raggruppa i tipi enumerativi.
''' </summary>
Public Class enums

    ''' <summary>
    ''' Values rise by ten in declaration order, so comparing them numerically follows that order.
    ''' </summary>
    Enum WinCarStatoPratica
        ''' <summary>
        ''' Zero makes Aperta the value of any uninitialised variable of this type.
        ''' </summary>
        Aperta = 0
        Preventivo = 10
        DaConcordare = 20
        Accettazione = 30
        Autorizzata = 40
        Lavorazione = 50
        DaCollaudare = 60
        Finita = 70
        Fatturata = 80
        InConsegna = 90
        Consegnata = 100
        Chiusa = 110
    End Enum

End Class
