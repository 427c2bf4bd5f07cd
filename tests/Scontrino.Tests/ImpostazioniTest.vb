Public Class ImpostazioniTest

    <Fact>
    Public Sub CodScontrinoSuccStepsAndWraps()
        Dim settings As New Impostazioni(CodScontrinoSucc:=995)

        settings.IncrementaCodScontrinoSucc(4, 7)
        Assert.Equal(999US, settings.CodScontrinoSucc)
        ' Past 999 the code starts again from minValue.
        settings.IncrementaCodScontrinoSucc(1, 7)
        Assert.Equal(7US, settings.CodScontrinoSucc)

        settings.DecrementaCodScontrinoSucc(7, 50)
        Assert.Equal(0US, settings.CodScontrinoSucc)
        ' Below zero the code is restored to restoreValue.
        settings.DecrementaCodScontrinoSucc(1, 50)
        Assert.Equal(50US, settings.CodScontrinoSucc)
    End Sub

End Class
