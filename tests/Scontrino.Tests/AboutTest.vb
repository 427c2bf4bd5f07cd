Public Class AboutTest

    <Fact>
    Public Sub ShowsPlaceholdersAndProgramInfoAndClosesOnEscape()
        ' My.Application.Info describes the entry assembly, or the library where there is none.
        Dim program As New ApplicationServices.AssemblyInfo(If(Reflection.Assembly.GetEntryAssembly(), GetType(About).Assembly))
        Dim form As New About()
        form.Show()
        Assert.NotNull(CType(form.Controls("picBoxBanner"), PictureBox).Image)
        Assert.NotNull(form.Icon)
        Assert.Equal(program.Version.ToString(3), form.Controls("lblVersionValue").Text)
        Assert.Equal(program.CompanyName, form.Controls("lblCompanyNameValue").Text)
        Assert.Equal(program.Copyright, form.Controls("lblCopyrightValue").Text)

        ' The key as the form receives it from the keyboard.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {New KeyEventArgs(Keys.Escape)})
        Assert.True(form.IsDisposed)
    End Sub

End Class
