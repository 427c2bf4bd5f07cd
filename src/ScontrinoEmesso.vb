''' <summary>
''' Rappresenta uno scontrino emesso, cioè una riga della tabella ScontriniEmessi. I valori sono
''' memorizzati così come dati; i limiti di lunghezza definiti come costanti in MyDatabase non sono
''' verificati in questa classe.
''' </summary>
Public Class ScontrinoEmesso

    ''' <summary>
    ''' Identificativo dello scontrino emesso.
    ''' </summary>
    ''' <returns>Identificativo dello scontrino emesso.</returns>
    ReadOnly Property Id() As UInteger
        Get
            Return Me._id
        End Get
    End Property
    Private _id As UInteger
    ''' <summary>
    ''' Codice a barre dello scontrino emesso.
    ''' </summary>
    ''' <returns>Codice a barre.</returns>
    ReadOnly Property CodiceABarre() As String
        Get
            Return Me._codiceABarre
        End Get
    End Property
    Private _codiceABarre As String
    ''' <summary>
    ''' Prezzo del mezzo litro applicato allo scontrino emesso.
    ''' </summary>
    ''' <returns>Prezzo del mezzo litro.</returns>
    ReadOnly Property PrezzoMezzoLitro() As Double
        Get
            Return Me._prezzoMezzoLitro
        End Get
    End Property
    Private _prezzoMezzoLitro As Double
    ''' <summary>
    ''' Descrizione dello scontrino emesso.
    ''' </summary>
    ''' <returns>Descrizione.</returns>
    ReadOnly Property Descrizione() As String
        Get
            Return Me._descrizione
        End Get
    End Property
    Private _descrizione As String

    ''' <summary>
    ''' Imposta tutti i dati dello scontrino emesso.
    ''' </summary>
    Public Sub New(ByVal Id As UInteger, ByVal CodiceABarre As String, ByVal PrezzoMezzoLitro As Double, ByVal Descrizione As String)
        Me._id = Id
        Me._codiceABarre = CodiceABarre
        Me._prezzoMezzoLitro = PrezzoMezzoLitro
        Me._descrizione = Descrizione
    End Sub
End Class
