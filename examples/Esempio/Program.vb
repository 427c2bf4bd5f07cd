''' <summary>
''' Esempio: fa la parte del programma di stampa scontrini che usa la libreria.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        ' Il database è data/dbScontrino.mdb nella cartella di lavoro.
        Dim db As New MyDatabase()
        Dim settings As Impostazioni = db.getSettings()
        Console.WriteLine("Azienda: {0}, prezzo del mezzo litro: {1}, prossimo codice: {2}", settings.ScoRigaAzienda, settings.PrezzoMezzoLitroUnico, settings.CodScontrinoSucc)

        ' Registra uno scontrino al prezzo delle impostazioni e fa avanzare il codice.
        db.addEmittedReceipt(New ScontrinoEmesso(0, settings.CodScontrinoSucc.ToString("0000000000"), settings.PrezzoMezzoLitroUnico, settings.DescrSimpleReceipt))
        settings.IncrementaCodScontrinoSucc(settings.IncCodScontrino, 0)
        db.setSettings(settings)

        For Each receipt As ScontrinoEmesso In db.getEmittedReceipts()
            Console.WriteLine("{0} {1} {2} {3}", receipt.Id, receipt.CodiceABarre, receipt.PrezzoMezzoLitro, receipt.Descrizione)
        Next

        ' Con il nome di una porta seriale: invia alcuni byte e mostra quelli ricevuti.
        If args.Length > 0 Then
            Dim port As New MySerialPort(args(0))
            Dim errore As String = port.OpenPort()
            If errore = String.Empty Then
                errore = port.TxBytes(Text.Encoding.ASCII.GetBytes("SCONTRINO" & vbLf))
                Threading.Thread.Sleep(2000)
                Console.WriteLine("Ricevuti: {0}", String.Join(" ", port.ReadAllRxBytes()))
                port.ClosePort()
            End If
            Console.WriteLine("Porta {0}: {1}", args(0), If(errore = String.Empty, "ok", errore))
        End If

        Application.Run(New About())
    End Sub

End Module
