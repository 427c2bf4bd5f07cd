''' <summary>
''' Esempio: fa la parte del programma di stampa scontrini che usa la libreria.
''' </summary>
Module Program

    Sub Main()
        Application.Run(New About())
    End Sub

End Module
