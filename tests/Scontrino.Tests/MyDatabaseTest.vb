''' <summary>
''' Tests MyDatabase against a database file that is deleted before each test. One test adds two
''' receipts, reads them back in insertion order, then updates and removes the second by its stored
''' Id. The other checks that a fresh settings row equals a default Impostazioni, writes a changed
''' set and reads it back. Settings are compared property by property through reflection.
''' </summary>
Public Class MyDatabaseTest

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this deletion runs before each one.
    ''' </summary>
    Public Sub New()
        ' Each test starts on a fresh database, made from the schema on the first Open.
        IO.File.Delete(IO.Path.Combine("data", "dbScontrino.mdb"))
    End Sub

    <Fact>
    Public Sub EmittedReceiptsAreStoredUpdatedAndRemoved()
        Dim db As New MyDatabase()
        ' Both receipts are added with Id 0, and the test afterwards reads the Ids the database
        ' assigned rather than assuming them.
        Assert.True(db.addEmittedReceipt(New ScontrinoEmesso(0, "1234567890", 0.3, "Primo")))
        Assert.True(db.addEmittedReceipt(New ScontrinoEmesso(0, "0987654321", 0.295, "Secondo")))

        Dim receipts As List(Of ScontrinoEmesso) = db.getEmittedReceipts()
        Assert.Equal({"Primo", "Secondo"}, receipts.Select(Function(r) r.Descrizione))
        Dim second As ScontrinoEmesso = db.getEmittedReceipt(receipts(1).Id)
        Assert.Equal("0987654321", second.CodiceABarre)
        Assert.Equal(0.295, second.PrezzoMezzoLitro)

        ' The replacement carries Id 0, yet it is read back under second.Id, so the update is
        ' expected to keep the original Id.
        Assert.True(db.updateEmittedReceipt(second, New ScontrinoEmesso(0, "1111111111", 0.5, "Cambiato")))
        Dim updated As ScontrinoEmesso = db.getEmittedReceipt(second.Id)
        Assert.Equal("1111111111", updated.CodiceABarre)
        Assert.Equal(0.5, updated.PrezzoMezzoLitro)
        Assert.Equal("Cambiato", updated.Descrizione)

        Assert.True(db.removeEmittedReceipt(updated))
        ' After removal, a lookup by the same Id yields Nothing and only the first receipt
        ' remains.
        Assert.Null(db.getEmittedReceipt(second.Id))
        Assert.Equal("Primo", Assert.Single(db.getEmittedReceipts()).Descrizione)
    End Sub

    <Fact>
    Public Sub SettingsRowIsReadAndWritten()
        Dim db As New MyDatabase()
        AssertSameSettings(New Impostazioni(), db.getSettings())

        ' Barcode, credit and total price are set unlike their neighbours, since setSettings lists
        ' them in another order than the table.
        Dim changed As New Impostazioni(1.5, 1.25, 840, Impostazioni.risContaLitFrontiSimmetrici.CINQUE_LITRI, False,
                                        "AZIENDA", "VIA ROMA 2", "011 123456", False, False, True, False, True,
                                        123, 5, 3, "A", "B", "C", "D")
        Assert.True(db.setSettings(changed))
        AssertSameSettings(changed, db.getSettings())
    End Sub

    Private Sub AssertSameSettings(ByVal expected As Impostazioni, ByVal actual As Impostazioni)
        ' Each value is paired with its property name so a failure names the differing property; a
        ' newly added public property is compared without changing this loop.
        For Each field As Reflection.PropertyInfo In GetType(Impostazioni).GetProperties()
            Assert.Equal(Tuple.Create(field.Name, field.GetValue(expected)), Tuple.Create(field.Name, field.GetValue(actual)))
        Next
    End Sub

End Class
