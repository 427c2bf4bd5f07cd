''' <summary>
''' Esempio: fa la parte del programma di stampa scontrini che usa la libreria.
''' </summary>
Module Program

    Sub Main()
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

        Application.Run(New About())
    End Sub

End Module
