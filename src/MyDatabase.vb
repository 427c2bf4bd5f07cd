Imports System
Imports System.Data.OleDb

''' <summary>
''' Every data method opens the one shared connection and closes it in its Finally block, so calls
''' must not overlap. A call made while another call holds the connection open fails on Open, and
''' its Finally then closes the other call's connection. Errors are shown in a message box and reach
''' the caller only as False or Nothing.
''' </summary>
Public Class MyDatabase
    ''' <summary>
    ''' Imposta le specifiche del database generico da utilizzare mediante Ole DB.
    ''' </summary>
    Private Const DB_PROVIDER As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;"
    ''' <summary>
    ''' Imposta le specifiche della sorgente del database da utilizzare.
    ''' </summary>
    Private Const DB_SOURCE As String = "Data Source = .\data\dbScontrino.mdb"

    ''' <summary>
    ''' Rappresenta la connessione con il database.
    ''' </summary>
    Private conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Rappresenta un set di dati non connessi al database dalla quale si effettuano le interrogazioni.
    ''' </summary>
    Private ds As DataSet = Nothing
    ''' <summary>
    ''' Rappresenta un insieme di dati rerstituiti da una o più tabelle.
    ''' </summary>
    Private da As OleDbDataAdapter = Nothing
    ''' <summary>
    ''' Rapresenta l'eventuale query in formato stringa.
    ''' </summary>
    Private sql As String = String.Empty

    ''' <summary>
    ''' Crea la connessione con il database.
    ''' </summary>
    Public Sub New()
        ' The relative path is resolved against the process working directory, not the executable
        ' folder. The Jet 4.0 OLE DB provider exists only as 32-bit, so the process must run as
        ' 32-bit.
        conn = New OleDbConnection With {.ConnectionString = DB_PROVIDER & DB_SOURCE}
    End Sub

#Region "ScontrinoEmesso"
    ''' <summary>
    ''' Imposta la lunghezza massima consentita per il codice a barre dello scontrino.
    ''' </summary>
    Public Const EMITTED_RECEIPT_MAX_LEN_BAR_CODE As Byte = 10
    ''' <summary>
    ''' Imposta la lunghezza massima consentita per la descrizione dello scontrino.  
    ''' </summary>
    Public Const EMITTED_RECEIPT_MAX_LEN_DESCRIPTION As Byte = 150

    ''' <summary>
    ''' Inserisce un nuovo scontrino emesso nel db.
    ''' </summary>
    ''' <param name="newEmittedReceipt">Oggetto che rappresenta il nuovo scontrino emesso da inserire.</param>
    ''' <returns>Valore true se l'inserimento è avvenuto con successo, altrimenti valore false.</returns>
    Public Function addEmittedReceipt(ByVal newEmittedReceipt As ScontrinoEmesso) As Boolean

        Dim result As Boolean = True

        ' OLE DB ignores parameter names and binds by position, so the AddWithValue calls must
        ' follow the order of the placeholders in the statement.
        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "INSERT INTO ScontriniEmessi (CodiceABarre,PrezzoMezzoLitro,Descrizione) VALUES(@CodiceABarre,@PrezzoMezzoLitro,@Descrizione)"}
        cmd.Parameters.Clear()
        ' A Nothing argument throws here, outside the Try, so the exception reaches the caller
        ' instead of the message box.
        cmd.Parameters.AddWithValue("@CodiceABarre", newEmittedReceipt.CodiceABarre)
        cmd.Parameters.AddWithValue("@PrezzoMezzoLitro", newEmittedReceipt.PrezzoMezzoLitro)
        cmd.Parameters.AddWithValue("@Descrizione", newEmittedReceipt.Descrizione)

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Close also runs when Open failed; closing a connection that is already closed does
            ' nothing.
            conn.Close()
        End Try

        ' True means only that no exception occurred; the affected row count is not checked.
        Return result
    End Function

    ''' <summary>
    ''' Aggiorna in modo opportuno tutti i dati relativi ad uno scontrino emesso.
    ''' </summary>
    ''' <param name="oldEmittedReceipt">Oggetto che rappresenta lo scontrino emesso da aggiornare.</param>
    ''' <param name="newEmittedReceipt">Oggetto che rappresenta il nuovo valore dello scontrino emesso da aggiornare.</param>
    ''' <returns>Valore true se l'aggiornamento è avvenuto con successo, altrimenti valore false.</returns> 
    Public Function updateEmittedReceipt(ByVal oldEmittedReceipt As ScontrinoEmesso, ByVal newEmittedReceipt As ScontrinoEmesso) As Boolean

        Dim result As Boolean = True

        ' Binding is by position: the three new values come first and the Id last, matching the
        ' Add order below.
        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "UPDATE ScontriniEmessi SET " & _
                                                                    "ScontriniEmessi.CodiceABarre=@newCodiceABarre," & _
                                                                    "ScontriniEmessi.PrezzoMezzoLitro=@newPrezzoMezzoLitro," & _
                                                                    "ScontriniEmessi.Descrizione=@newDescrizione " & _
                                                                    "WHERE ScontriniEmessi.Id=@oldId"
                                                     }
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@newCodiceABarre", newEmittedReceipt.CodiceABarre)
        cmd.Parameters.AddWithValue("@newPrezzoMezzoLitro", newEmittedReceipt.PrezzoMezzoLitro)
        cmd.Parameters.AddWithValue("@newDescrizione", newEmittedReceipt.Descrizione)
        ' The key comes from the old receipt. The new receipt's Id is never written, so a row's Id
        ' never changes.
        cmd.Parameters.AddWithValue("@oldId", oldEmittedReceipt.Id)

        Try
            conn.Open()
            cmd.Connection = conn
            ' An Id that matches no row updates nothing, and the method still returns True.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Rimuove uno scontrino emesso dal db.
    ''' </summary>
    ''' <param name="emittedReceipt">Oggetto che rappresenta lo scontrino emesso da rimuovere.</param>
    ''' <returns>Valore true se la rimozione è avvenuta con successo, altrimenti valore false.</returns>
    Public Function removeEmittedReceipt(ByVal emittedReceipt As ScontrinoEmesso) As Boolean

        Dim result As Boolean = True

        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "DELETE FROM ScontriniEmessi " & _
                                                                         "WHERE ScontriniEmessi.Id=@Id"
                                                     }
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@Id", emittedReceipt.Id)

        Try
            conn.Open()
            cmd.Connection = conn
            ' A missing Id deletes nothing, and the method still returns True.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Restituisce uno scontrino emesso appartenente al db.
    ''' </summary>
    ''' <param name="Id">Identificativo dello scontrino emesso da selezionare.</param>
    ''' <returns>Oggetto che rappresenta lo scontrino emesso selezionato da restituire.
    ''' In caso di errori viene restituito un valore nullo.</returns>
    Public Function getEmittedReceipt(ByVal Id As UInteger) As ScontrinoEmesso

        Dim retEmittedReceipt As ScontrinoEmesso = Nothing

        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "SELECT * FROM ScontriniEmessi " & _
                                                                         "WHERE ScontriniEmessi.Id=@Id"
                                                     }
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@Id", Id)

        Try
            conn.Open()
            cmd.Connection = conn
            ' Fill leaves the connection open when it was already open, so the Finally block is
            ' what closes it.
            da = New OleDbDataAdapter(cmd)
            ' da and ds are fields replaced on every query, so they hold only the last result.
            ds = New DataSet()
            da.Fill(ds, "scontrini_emessi")
            ' Any row count other than one returns Nothing without a message. That is the same
            ' value as an error, so callers cannot tell the two apart.
            If ds.Tables("scontrini_emessi").Rows.Count = 1 Then
                Dim row As DataRow = ds.Tables("scontrini_emessi").Rows(0)
                ' Columns are read by position: 1 is the barcode, 2 the price per half litre, 3
                ' the description. The Id comes from the argument. A DBNull barcode or description
                ' becomes an empty string through ToString.
                retEmittedReceipt = New ScontrinoEmesso(Id, row.Item(1).ToString, row.Item(2), row.Item(3).ToString)
                row = Nothing
            End If
        Catch ex As Exception
            retEmittedReceipt = Nothing
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return retEmittedReceipt

    End Function

    ''' <summary>
    ''' Restituisce l'insieme degli scontrini emessi dal db.
    ''' L'insieme può eventualmente risultare vuoto se il database non contiene nessuno scontrino emesso.
    ''' </summary>
    ''' <returns>Lusta degli scontrini emessi.
    ''' In caso di errori viene restituto un valore nullo.</returns>
    Public Function getEmittedReceipts() As List(Of ScontrinoEmesso)

        Dim EmittedReceipts As New List(Of ScontrinoEmesso)

        Try
            conn.Open()
            ' There is no ORDER BY, so the list order is whatever Jet returns.
            sql = "SELECT * FROM ScontriniEmessi"
            da = New OleDbDataAdapter(sql, conn)
            ds = New DataSet
            da.Fill(ds, "scontrini_emessi")
            For Each row As DataRow In ds.Tables("scontrini_emessi").Rows
                With row
                    ' Column 0 is the Id here; the other positions match getEmittedReceipt.
                    EmittedReceipts.Add(New ScontrinoEmesso(.Item(0), .Item(1).ToString, .Item(2), .Item(3).ToString))
                End With
            Next
        Catch ex As Exception
            ' On error the partly filled list is dropped and Nothing is returned. An empty list
            ' means the table holds no receipts.
            EmittedReceipts = Nothing
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return EmittedReceipts

    End Function
#End Region

#Region "Impostazioni"
    ''' <summary>
    ''' Definisce il limite massimo per il nome dell'azienda.
    ''' </summary>
    Public Const IMP_MAX_LEN_COMPANY As Byte = 12
    ''' <summary>
    ''' Definisce il limite massimo per l'indirizzo.
    ''' </summary>
    Public Const IMP_MAX_LEN_ADDRESS As Byte = 24
    ''' <summary>
    ''' Definisce il limite massimo per il numero di telefono dell'azienda.
    ''' </summary>
    Public Const IMP_MAX_LEN_TELEPHONE As Byte = 24
    ''' <summary>
    ''' Definisce il limite massimo per la descrizione del tipo di scontrino.
    ''' </summary>
    Public Const IMP_MAX_LEN_DESCR_RECEIPT_TYPE As Byte = 30
    ''' <summary>
    ''' Definisce il limite minimo per il codice iniziale da associare al primo scontrino emesso.
    ''' </summary>
    Public Const MIN_COD_IMP As Byte = 0
    ''' <summary>
    ''' Definisce il limite massimo per il codice iniziale da associare al primo scontrino emesso.
    ''' </summary>
    Public Const MAX_COD_IMP As Byte = 255
    ''' <summary>
    ''' Definisce il limite minimo per la soglia di credito.
    ''' </summary>
    Public Const MIN_SOGLIA_CREDITO As Byte = 0
    ''' <summary>
    ''' Definisce il limi massimo per la soglia di credito.
    ''' </summary>
    Public Const MAX_SOGLIA_CREDITO As UShort = 840

    ''' <summary>
    ''' Imposta un valore di impostazioni nel database.
    ''' </summary>
    ''' <param name="newSettings">Oggetto che rappresenta le impostazioni aggiornate.</param>
    ''' <returns>Valore true se l'aggiornamento degli impostazioni è avvenuto con successo, altrimenti valore false.</returns>
    Public Function setSettings(ByVal newSettings As Impostazioni) As Boolean

        Dim result As Boolean = True

        ' The UPDATE has no WHERE clause, so it writes every row of Impostazioni. getSettings
        ' accepts exactly one row, so the table must hold a single row. On an empty table nothing
        ' is written and True is still returned.
        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "UPDATE Impostazioni SET " & _
                                                                    "Impostazioni.PrezzoMezLitroUnico=@newPrezzoMezLitroUnico," & _
                                                                    "Impostazioni.PrezzoMezLitroSopraSoglia=@newPrezzoMezLitroSopraSoglia," & _
                                                                    "Impostazioni.SogliaCreditoPerPrezzo=@newSogliaCreditoPerPrezzo," & _
                                                                    "Impostazioni.RisContalitriFrontiSim=@newRisContalitriFrontiSim," & _
                                                                    "Impostazioni.ScoMostraLogo=@newScoMostraLogo," & _
                                                                    "Impostazioni.ScoRigaAzienda=@newScoRigaAzienda," & _
                                                                    "Impostazioni.ScoRigaIndirizzo=@newScoRigaIndirizzo," & _
                                                                    "Impostazioni.ScoRigaTelefono=@newScoRigaTelefono," & _
                                                                    "Impostazioni.ScoMostraOrario=@newScoMostraOrario," & _
                                                                    "Impostazioni.ScoMostraData=@newScoMostraData," & _
                                                                    "Impostazioni.ScoMostraCredito=@newScoMostraCredito," & _
                                                                    "Impostazioni.ScoMostraPrezzoTotale=@newScoMostraPrezzoTotale," & _
                                                                    "Impostazioni.ScoMostraCodiceABarre=@newScoMostraCodiceABarre," & _
                                                                    "Impostazioni.CodScontrinoSucc=@newCodScontrinoSucc," & _
                                                                    "Impostazioni.IncCodScontrino=@newIncCodScontrino," & _
                                                                    "Impostazioni.NumeroStampanteNelGruppo=@newNumStampanteNelGruppo," & _
                                                                    "Impostazioni.DescrScoSemplice=@newDescrScoSemplice," & _
                                                                    "Impostazioni.DescrScoSempliceConCod=@newDescrScoSempliceConCod," & _
                                                                    "Impostazioni.DescrScoCompresso=@newDescrScoCompresso," & _
                                                                    "Impostazioni.DescrScoCompressoNonLegg=@newDescrScoCompressoNonLegg "
                                                    }
        ' Parameters bind by position, so these twenty lines must stay in the order of the SET
        ' list above.
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@newPrezzoMezLitroUnico", newSettings.PrezzoMezzoLitroUnico)
        cmd.Parameters.AddWithValue("@newPrezzoMezLitroSopraSoglia", newSettings.PrezzoMezzoLitroSopraSoglia)
        cmd.Parameters.AddWithValue("@newSogliaCreditoPerPrezzo", newSettings.SogliaCreditoPerPrezzo)
        cmd.Parameters.AddWithValue("@newRisContalitriFrontiSim", newSettings.RisContalitriFrontiSim)
        cmd.Parameters.AddWithValue("@newScoMostraLogo", newSettings.ScoMostraLogo)
        cmd.Parameters.AddWithValue("@newScoRigaAzienda", newSettings.ScoRigaAzienda)
        cmd.Parameters.AddWithValue("@newScoRigaIndirizzo", newSettings.ScoRigaIndirizzo)
        cmd.Parameters.AddWithValue("@newScoRigaTelefono", newSettings.ScoRigaTelefono)
        cmd.Parameters.AddWithValue("@newScoMostraOrario", newSettings.ScoMostraOrario)
        cmd.Parameters.AddWithValue("@newScoMostraData", newSettings.ScoMostraData)
        cmd.Parameters.AddWithValue("@newScoMostraCredito", newSettings.ScoMostraCredito)
        cmd.Parameters.AddWithValue("@newScoMostraPrezzoTotale", newSettings.ScoMostraPrezzoTotale)
        cmd.Parameters.AddWithValue("@newScoMostraCodiceABarre", newSettings.ScoMostraCodiceABarre)
        ' The counter is read-only on Impostazioni and advances only in memory, so it is kept
        ' across runs only when the settings are saved here.
        cmd.Parameters.AddWithValue("@newCodScontrinoSucc", newSettings.CodScontrinoSucc)
        cmd.Parameters.AddWithValue("@newIncCodScontrino", newSettings.IncCodScontrino)
        cmd.Parameters.AddWithValue("@newNumStampanteNelGruppo", newSettings.NumStampanteNelGruppo)
        cmd.Parameters.AddWithValue("@newDescrScoSemplice", newSettings.DescrSimpleReceipt)
        cmd.Parameters.AddWithValue("@newDescrScoSempliceConCod", newSettings.DescrSimpleReceiptWithCod)
        cmd.Parameters.AddWithValue("@newDescrScoCompresso", newSettings.DescrCompressedReceipt)
        cmd.Parameters.AddWithValue("@newDescrScoCompressoNonLegg", newSettings.DescrCompressedReceiptNotReadble)

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Restituisce il valore delle impostazioni del db.
    ''' </summary>
    ''' <returns>Oggetto che rappresenta le impostazioni mantenute nel database.
    ''' In caso di errori viene restituto un valore nullo.</returns>
    Public Function getSettings() As Impostazioni

        Dim retSettings As Impostazioni = Nothing

        ' The twenty columns are read by position, 0 to 19, into the Impostazioni constructor. The
        ' table column order must therefore match the constructor parameter order, not the SET
        ' order used in setSettings.
        Dim cmd As OleDbCommand = New OleDbCommand With {.CommandText = "SELECT * FROM Impostazioni"}
        Try
            conn.Open()
            cmd.Connection = conn
            da = New OleDbDataAdapter(cmd)
            ds = New DataSet()
            da.Fill(ds, "impostazioni")
            ' Zero or several rows give Nothing with no message, the same result as an error.
            If ds.Tables("impostazioni").Rows.Count = 1 Then
                Dim row As DataRow = ds.Tables("impostazioni").Rows(0)
                ' Enum.Parse receives the stored number as text: "1" gives MEZZO_LITRO and "10"
                ' gives CINQUE_LITRI. Any other numeric text gives an enum value outside the
                ' defined members instead of an error.
                retSettings = New Impostazioni(row.Item(0), row.Item(1), row.Item(2), [Enum].Parse(GetType(Impostazioni.risContaLitFrontiSimmetrici), row.Item(3)), row.Item(4), row.Item(5), row.Item(6), row.Item(7), row.Item(8), row.Item(9), row.Item(10), row.Item(11), row.Item(12), row.Item(13), row.Item(14), row.Item(15), row.Item(16), row.Item(17), row.Item(18), row.Item(19))
                row = Nothing
            End If
        Catch ex As Exception
            retSettings = Nothing
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try

        Return retSettings
    End Function
#End Region

End Class
