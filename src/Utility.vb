''' <summary>
''' Funzioni di utilità comuni.
''' </summary>
Public Module Utility

    ''' <summary>
    ''' Restituisce la versione del programma in esecuzione.
    ''' </summary>
    ''' <returns>Versione nel formato major.minor.build.</returns>
    Public Function GetProjectVersion() As String
        Return My.Application.Info.Version.ToString(3)
    End Function

End Module
