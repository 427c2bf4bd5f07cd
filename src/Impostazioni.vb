Option Explicit On
Option Infer Off
Option Strict On


''' <summary>
''' Holds the single row of the Impostazioni table. New() with no arguments gives the full default
''' settings. Setters store values as given; the limits defined as constants here and in MyDatabase
''' are not checked in this class.
''' </summary>
Public Class Impostazioni


    ''' <summary>
    ''' Prefissa il valore del prezzo di default per il mezzo litro unico di una stampante 
    ''' (prezzo inferiore alla soglia di credito).
    ''' </summary>
    Public Const PRICE_HALF_LITER_UNIQUE As Double = 0.3
    ''' <summary>
    ''' Prefissa il valore del prezzo di default per il mezzo litro di una stampante 
    ''' (prezzo superiore alla soglia di credito).
    ''' </summary>
    Public Const PRICE_HALF_LITER_HIGH_THRESHOLD As Double = 0.295
    ''' <summary>
    ''' Prefissa il valore del prezzo di default per la soglia di credito affinché sia applicata il prezzo opportuno.
    ''' </summary>
    Public Const THRESHOLD_CREDIT_FOR_PRICE_DEF_VALUE As Byte = 30
    ''' <summary>
    ''' Prefissa il valore di default per quanto concerne la tipologia dei fronti simmetrici di litri:
    ''' 1:10=Un fronte simmetrico corrispone a 1 mezzo litro.
    ''' 10:1=Un fronte simmetrico corrispone a 10 mezzi litri.
    ''' </summary>
    Public Const RIS_CONTALITRI_FRONTI_SIM_DEF_VALUE As risContaLitFrontiSimmetrici = risContaLitFrontiSimmetrici.MEZZO_LITRO
    ''' <summary>
    ''' Fa vedere il logo (array di bytes) nello scontrino.
    ''' </summary>
    Public Const RECEIPT_VIEW_LOGO_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Visualizza il nome dell'azienda di default.
    ''' </summary>
    Public Const RECEIPT_COMPANY_DEF_VALUE As String = "SOLMEMEX"
    ''' <summary>
    ''' Visualizza l'indirizzo dell'azienda di default.
    ''' </summary>
    Public Const RECEIPT_ADDRESS_DEF_VALUE As String = "VIA ESEMPIO 1 (XX)"
    ''' <summary>
    ''' Visualizza il numero di telefono dell'azienda di default.
    ''' </summary>
    Public Const RECEIPT_TELEPHONE_DEF_VALUE As String = "000 000000"
    ''' <summary>
    ''' Mostra l'orario nello scontrino.
    ''' </summary>
    Public Const RECEIPT_SHOW_TIME_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Mostra la data nello scontrino.
    ''' </summary>
    Public Const RECEIPT_SHOW_DATE_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Mostra il codice a barre nello scontrino.
    ''' </summary>
    Public Const RECEIPT_SHOW_BARCODE_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Mostra il totale credito nello scontrino.
    ''' </summary>
    Public Const RECEIPT_SHOW_CREDIT_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Mostra il prezzo totale nello scontrino.
    ''' </summary>
    Public Const RECEIPT_SHOW_TOTAL_PRICE_DEF_VALUE As Boolean = True
    ''' <summary>
    ''' Definisce il valore di default del codice da associare al prossimo scontrino.
    ''' </summary>
    Public Const COD_SCONTRINO_SUCC_DEF_VALUE As UShort = 0 ' per ora è impostato un valore fisso
    ''' <summary>
    ''' Definisce il limite inferiore per l'incremento del codice ad ogni nuovo scontrino.
    ''' </summary>
    Public Const MIN_INC_COD_SCONTRINO As Byte = 1
    ''' <summary>
    ''' Definisce il limite superiore per l'incremento del codice ad ogni nuovo scontrino.
    ''' </summary>
    Public Const MAX_INC_COD_SCONTRINO As Byte = 10
    ''' <summary>
    ''' Definisce il valore di default per l'incremento del codice ad ogni nuovo scontrino.
    ''' </summary>
    Public Const INC_COD_SCONTRINO_DEF_VALUE As Byte = 1
    ''' <summary>
    ''' Definisce il valore di default per la numerazione della stampante appartenente ad un gruppo di stampanti.
    ''' </summary>
    Public Const NUM_STAMPANTE_NEL_GRUPPO As Byte = 0
    ''' <summary>
    ''' Definisce la descrizione di default dello scontrino semplice.
    ''' </summary>
    Public Const DESCR_SIMPLE_RECEIPT As String = "Semplice"
    ''' <summary>
    ''' Definisce la descrizione di default dello scontrino semplice con codice.
    ''' </summary>
    Public Const DESCR_SIMPLE_RECEIPT_WITH_COD As String = "Semplice con codice"
    ''' <summary>
    ''' Definisce la descrizione di default dello scontrino compresso.
    ''' </summary>
    Public Const DESCR_COMPRESSED_RECEIPT As String = "SOLMEMEX A"
    ''' <summary>
    ''' Definisce la descrizione di default dello scontrino compresso non leggibile.
    ''' </summary>
    Public Const DESCR_COMPRESSED_RECEIPT_NOT_READBLE As String = "SOLMEMEX B"
    ''' <summary>
    ''' Definisce il limite per il significante della parte decimale del prezzo.
    ''' </summary>
    Public Const PRICE_DIGITS As Byte = 3
    ''' <summary>
    ''' Definisce il limite inferiore per il prezzo.
    ''' </summary>
    Public Const MIN_PRICE As Double = 0.01
    ''' <summary>
    ''' Definisce il limite superiore per il prezzo.
    ''' </summary>
    Public Const MAX_PRICE As Double = 9999.98


    ''' <summary>
    ''' Imposta un mezzo costo unico della stampante, non tenendo conto della soglia credito.
    ''' </summary>
    ''' <value>Prezzo del mezzo lito unico della stampante.</value>
    ''' <returns>Mezzo costo della stampante.</returns>
    Property PrezzoMezzoLitroUnico() As Double
        Get
            ' A Double holds three-decimal prices such as 0.295 only approximately. PRICE_DIGITS
            ' gives the number of decimals that count.
            Return Me._prezzoMezLitroUnico
        End Get
        Set(ByVal value As Double)
            ' Any value is stored; the MIN_PRICE 0.01 to MAX_PRICE 9999.98 range is not checked
            ' here.
            Me._prezzoMezLitroUnico = value
        End Set
    End Property
    Private _prezzoMezLitroUnico As Double
    ''' <summary>
    ''' Imposta un mezzo costo della stampante, tenendo conto della soglia credito.
    ''' </summary>
    ''' <value>Prezzo del mezzo litro sopra soglia della stampante.</value>
    ''' <returns>Mezzo costo della stampante.</returns>
    Property PrezzoMezzoLitroSopraSoglia() As Double
        Get
            Return Me._prezzoMezLitroSopraSoglia
        End Get
        Set(ByVal value As Double)
            Me._prezzoMezLitroSopraSoglia = value
        End Set
    End Property
    Private _prezzoMezLitroSopraSoglia As Double
    ''' <summary>
    ''' Imposta la soglia per il prezzo.
    ''' </summary>
    ''' <value>Soglia raggiunto il quale il prezzo cambia.</value>
    ''' <returns>Soglia per il prezzo.</returns>
    Property SogliaCreditoPerPrezzo() As UShort
        Get
            ' This is a UShort because MyDatabase allows thresholds up to MAX_SOGLIA_CREDITO 840,
            ' which is beyond the Byte range used for the default of 30.
            Return Me._sogliaCreditoPerPrezzo
        End Get
        Set(ByVal value As UShort)
            ' Any UShort is stored; the 0 to 840 range from MyDatabase is not checked here.
            Me._sogliaCreditoPerPrezzo = value
        End Set
    End Property
    Private _sogliaCreditoPerPrezzo As UShort
    ''' <summary>
    ''' Imposta un risultato per il conta litri dei fronti simmetrici.
    ''' </summary>
    Public Enum risContaLitFrontiSimmetrici
        ''' <summary>
        ''' Each value is the number of half litres per symmetric edge: 1 half litre, or 10 half
        ''' litres, which is 5 litres. getSettings parses the stored number back into this enum, so
        ''' renumbering the members breaks saved settings.
        ''' </summary>
        MEZZO_LITRO = 1
        CINQUE_LITRI = 10
    End Enum
    ''' <summary>
    ''' Imposta il risultato per il conta litri con fronte simmetrici.
    ''' </summary>
    ''' <value>Modalità di conteggio dei litri attraverso fronti simmetrici.</value>
    ''' <returns>Valore per la modalità di conteggio.</returns>
    Property RisContalitriFrontiSim() As risContaLitFrontiSimmetrici
        Get
            Return Me._risContalitriFrontiSim
        End Get
        Set(ByVal value As risContaLitFrontiSimmetrici)
            Me._risContalitriFrontiSim = value
        End Set
    End Property
    Private _risContalitriFrontiSim As risContaLitFrontiSimmetrici
    ''' <summary>
    ''' Determina se mostrare il logo o meno all'interno dello stampa della stampante.
    ''' </summary>
    ''' <value>Valore booleano per stare attenti al logo.</value>
    ''' <returns>Valore booleano per stare attenti al logo.</returns>
    Property ScoMostraLogo() As Boolean
        Get
            Return Me._scoMostraLogo
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraLogo = value
        End Set
    End Property
    Private _scoMostraLogo As Boolean
    ''' <summary>
    ''' Consente di visualizzare l'azienda sullo scontrino.
    ''' </summary>
    ''' <value>Nome dell'azienda.</value>
    ''' <returns>Nome dell'azienda.</returns>
    Property ScoRigaAzienda() As String
        Get
            Return Me._scoRigaAzienda
        End Get
        Set(ByVal value As String)
            ' Length is not checked here; IMP_MAX_LEN_COMPANY in MyDatabase gives 12 characters.
            Me._scoRigaAzienda = value
        End Set
    End Property
    Private _scoRigaAzienda As String
    ''' <summary>
    ''' Consente di visualizzare l'indirizzo dell'azienda sullo scontrino.
    ''' </summary>
    ''' <value>Indirizzo dell'azienda.</value>
    ''' <returns>Indirizzo dell'azienda.</returns>
    Property ScoRigaIndirizzo() As String
        Get
            Return Me._scoRigaIndirizzo
        End Get
        Set(ByVal value As String)
            ' Length is not checked here; IMP_MAX_LEN_ADDRESS in MyDatabase gives 24 characters.
            Me._scoRigaIndirizzo = value
        End Set
    End Property
    Private _scoRigaIndirizzo As String
    ''' <summary>
    ''' Consente di visualizzare il numero di telefono dell'azienda sullo scontrino.
    ''' </summary>
    ''' <value>Numero di telefono dell'azienda.</value>
    ''' <returns>Numero di telefono dell'azienda.</returns>
    Property ScoRigaTelefono() As String
        Get
            Return Me._scoRigaTelefono
        End Get
        Set(ByVal value As String)
            ' Length is not checked here; IMP_MAX_LEN_TELEPHONE in MyDatabase gives 24 characters.
            Me._scoRigaTelefono = value
        End Set
    End Property
    Private _scoRigaTelefono As String
    ''' <summary>
    ''' Consente di mostrare l'orario all'interno dello scontrino.
    ''' </summary>
    ''' <value>Orario.</value>
    ''' <returns>Orario.</returns>
    Property ScoMostraOrario() As Boolean
        Get
            Return Me._scoMostraOrario
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraOrario = value
        End Set
    End Property
    Private _scoMostraOrario As Boolean
    ''' <summary>
    ''' Consente di mostrare la data all'interno dello scontrino.
    ''' </summary>
    ''' <value>Data.</value>
    ''' <returns>Data.</returns>
    Property ScoMostraData() As Boolean
        Get
            Return Me._scoMostraData
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraData = value
        End Set
    End Property
    Private _scoMostraData As Boolean
    ''' <summary>
    ''' Consente di mostrare il codice a barre all'interno dello scontrino.
    ''' </summary>
    ''' <value>Codice a barre.</value>
    ''' <returns>Codice a barre.</returns>
    Property ScoMostraCodiceABarre() As Boolean
        Get
            Return Me._scoMostraCodiceABarre
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraCodiceABarre = value
        End Set
    End Property
    Private _scoMostraCodiceABarre As Boolean
    ''' <summary>
    ''' Consente di mostrare il credito totale all'interno dello scontrino.
    ''' </summary>
    ''' <value>Credito totale.</value>
    ''' <returns>Credito totale.</returns>
    Property ScoMostraCredito() As Boolean
        Get
            Return Me._scoMostraCredito
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraCredito = value
        End Set
    End Property
    Private _scoMostraCredito As Boolean
    ''' <summary>
    ''' Consente di mostrare il prezzo totale all'interno dello scontrino.
    ''' </summary>
    ''' <value>Prezzo totale.</value>
    ''' <returns>Prezzo totale.</returns>
    Property ScoMostraPrezzoTotale() As Boolean
        Get
            Return Me._scoMostraPrezzoTotale
        End Get
        Set(ByVal value As Boolean)
            Me._scoMostraPrezzoTotale = value
        End Set
    End Property
    Private _scoMostraPrezzoTotale As Boolean
    ''' <summary>
    ''' Consente di ottenere il codice dello scontrino successivo.
    ''' </summary>
    ''' <returns>Il codice successivo.</returns>
    ReadOnly Property CodScontrinoSucc() As UShort
        Get
            ' Read-only: the counter changes only through the constructor and the increment and
            ' decrement methods.
            Return Me._codScontrinoSucc
        End Get
    End Property
    Private _codScontrinoSucc As UShort
    ''' <summary>
    ''' Consente di ottenere e di inpostare il limite di incremento a partire dalla base dello scontrino.
    ''' </summary>
    ''' <value>Valore dell'incremento.</value>
    Property IncCodScontrino() As UShort
        Get
            Return Me._incCodScontrino
        End Get
        Set(ByVal value As UShort)
            ' Any UShort is stored; the 1 to 10 range from MIN_INC_COD_SCONTRINO and
            ' MAX_INC_COD_SCONTRINO is not checked here.
            Me._incCodScontrino = value
        End Set
    End Property
    Private _incCodScontrino As UShort
    ''' <summary>
    ''' Restituisce il numero della stampante all'interno del gruppo di stampanti.
    ''' </summary>
    ''' <returns>Il valore della numerazione sulle stampanti.</returns>
    Property NumStampanteNelGruppo() As UShort
        Get
            Return Me._numStampanteNelGruppo
        End Get
        Set(ByVal value As UShort)
            Me._numStampanteNelGruppo = value
        End Set
    End Property
    Private _numStampanteNelGruppo As UShort
    ''' <summary>
    ''' Incrementa il codice successivo allo scontrino.
    ''' </summary>
    ''' <param name="quantity">Valore in unità singola dell'incremento da apportare al creditio.</param>
    Public Sub IncrementaCodScontrinoSucc(ByVal quantity As UShort, ByVal minValue As UShort)
        ' Keeps the code within three digits. 995 + 4 = 999 is kept, but 996 + 4 = 1000 jumps to
        ' minValue without carrying the excess. The bound holds only if minValue is 999 or less.
        If (Me._codScontrinoSucc + quantity) > 999 Then
            Me._codScontrinoSucc = minValue
        Else
            Me._codScontrinoSucc += quantity
        End If
    End Sub
    ''' <summary>
    ''' Decrementa il codice successivo allo scontrino.
    ''' </summary>
    ''' <param name="quantity">Valore in unità singola dell'incremento da apportare al creditio.</param>
    Public Sub DecrementaCodScontrinoSucc(ByVal quantity As UShort, ByVal restoreValue As UShort)
        ' The comparison comes before the subtraction because a UShort cannot go below zero: 5 - 5
        ' gives 0, while 2 - 5 gives restoreValue. After a wrap, decrementing does not undo the
        ' increment. With minValue 0, 998 + 3 gives 0, and decrementing that by 3 gives
        ' restoreValue, not 998.
        If Me._codScontrinoSucc < quantity Then
            Me._codScontrinoSucc = restoreValue
        Else
            Me._codScontrinoSucc -= quantity
        End If
    End Sub
    ''' <summary>
    ''' Definisce un tipo di scontrino in maniera semplice, cioè non contenente il codice.
    ''' </summary> 
    Property DescrSimpleReceipt() As String
        Get
            Return Me._descrSimpleReceipt
        End Get
        Set(ByVal value As String)
            ' Length is not checked here; IMP_MAX_LEN_DESCR_RECEIPT_TYPE in MyDatabase gives 30
            ' characters for each of the four descriptions.
            Me._descrSimpleReceipt = value
        End Set
    End Property
    Private _descrSimpleReceipt As String
    ''' <summary>
    ''' Definisce un tipo di scontrino in maniera semplice, cioè contenente il codice.
    ''' </summary> 
    Property DescrSimpleReceiptWithCod() As String
        Get
            Return Me._descrSimpleReceiptWithCod
        End Get
        Set(ByVal value As String)
            Me._descrSimpleReceiptWithCod = value
        End Set
    End Property
    Private _descrSimpleReceiptWithCod As String
    ''' <summary>
    ''' Definisce un tipo di scontrino in maniera compressa, cioè contenente le informazioni complete del codice a barre.
    ''' </summary> 
    Property DescrCompressedReceipt() As String
        Get
            Return Me._descrCompressedReceipt
        End Get
        Set(ByVal value As String)
            Me._descrCompressedReceipt = value
        End Set
    End Property
    Private _descrCompressedReceipt As String
    ''' <summary>
    ''' Definisce un tipo di scontrino in maniera compressa, cioè contenente le informazioni complete del codice a barre, ma non leggibile.
    ''' </summary> 
    Property DescrCompressedReceiptNotReadble() As String
        Get
            Return Me._descrCompressedReceiptNotReadble
        End Get
        Set(ByVal value As String)
            Me._descrCompressedReceiptNotReadble = value
        End Set
    End Property
    Private _descrCompressedReceiptNotReadble As String
    ''' <summary>
    ''' Imposta tutti i tipi di dato da modificare e quindi salvare all'interno del database.
    ''' </summary>
    Public Sub New(Optional ByVal PrezzoMezLitroUnico As Double = PRICE_HALF_LITER_UNIQUE, _
                   Optional ByVal PrezzoMezLitroSopraSoglia As Double = PRICE_HALF_LITER_HIGH_THRESHOLD, _
                   Optional ByVal SogliaCreditoPerPrezzo As UShort = THRESHOLD_CREDIT_FOR_PRICE_DEF_VALUE, _
                   Optional ByVal RisContalitriFrontiSim As risContaLitFrontiSimmetrici = RIS_CONTALITRI_FRONTI_SIM_DEF_VALUE, _
                   Optional ByVal MostraLogo As Boolean = RECEIPT_VIEW_LOGO_DEF_VALUE, _
                   Optional ByVal RigaAzienda As String = RECEIPT_COMPANY_DEF_VALUE, _
                   Optional ByVal RigaIndirizzo As String = RECEIPT_ADDRESS_DEF_VALUE, _
                   Optional ByVal RigaTelefono As String = RECEIPT_TELEPHONE_DEF_VALUE, _
                   Optional ByVal MostraOrario As Boolean = RECEIPT_SHOW_TIME_DEF_VALUE, _
                   Optional ByVal MostraData As Boolean = RECEIPT_SHOW_DATE_DEF_VALUE, _
                   Optional ByVal MostraCodiceABarre As Boolean = RECEIPT_SHOW_BARCODE_DEF_VALUE, _
                   Optional ByVal MostraCredito As Boolean = RECEIPT_SHOW_CREDIT_DEF_VALUE, _
                   Optional ByVal MostraPrezzoTotale As Boolean = RECEIPT_SHOW_TOTAL_PRICE_DEF_VALUE, _
                   Optional ByVal CodScontrinoSucc As UShort = COD_SCONTRINO_SUCC_DEF_VALUE, _
                   Optional ByVal IncCodScontrino As UShort = INC_COD_SCONTRINO_DEF_VALUE, _
                   Optional ByVal NumeroStampanteNelGruppo As UShort = NUM_STAMPANTE_NEL_GRUPPO, _
                   Optional ByVal DescrSimpleReceipt As String = DESCR_SIMPLE_RECEIPT, _
                   Optional ByVal DescrSimpleReceiptWithCod As String = DESCR_SIMPLE_RECEIPT_WITH_COD, _
                   Optional ByVal DescrCompressedReceipt As String = DESCR_COMPRESSED_RECEIPT, _
                   Optional ByVal DescrCompressedReceiptNotReadble As String = DESCR_COMPRESSED_RECEIPT_NOT_READBLE)
        
        ' getSettings relies on this parameter order as the table column order. Positions 10 to 12
        ' are barcode, credit and total price here, while setSettings lists them as credit, total
        ' price and barcode.
        Me._prezzoMezLitroUnico = PrezzoMezLitroUnico
        Me._prezzoMezLitroSopraSoglia = PrezzoMezLitroSopraSoglia
        Me._sogliaCreditoPerPrezzo = SogliaCreditoPerPrezzo
        Me._risContalitriFrontiSim = RisContalitriFrontiSim
        Me._scoMostraLogo = MostraLogo
        Me._scoRigaAzienda = RigaAzienda
        Me._scoRigaIndirizzo = RigaIndirizzo
        Me._scoRigaTelefono = RigaTelefono
        Me._scoMostraOrario = MostraOrario
        Me._scoMostraData = MostraData
        Me._scoMostraCodiceABarre = MostraCodiceABarre
        Me._scoMostraCredito = MostraCredito
        Me._scoMostraPrezzoTotale = MostraPrezzoTotale
        ' Apart from the increment and decrement methods, this is the only place the counter is
        ' set.
        Me._codScontrinoSucc = CodScontrinoSucc
        Me._incCodScontrino = IncCodScontrino
        Me._numStampanteNelGruppo = NumeroStampanteNelGruppo
        Me._descrSimpleReceipt = DescrSimpleReceipt
        Me._descrSimpleReceiptWithCod = DescrSimpleReceiptWithCod
        Me._descrCompressedReceipt = DescrCompressedReceipt
        Me._descrCompressedReceiptNotReadble = DescrCompressedReceiptNotReadble
    End Sub
End Class
