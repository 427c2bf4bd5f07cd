''' <summary>
''' Form - About.
''' </summary>
''' <remarks>
''' Form di descrizione.
''' </remarks>
Public Class About

#Region " Events "

    ' Tasto premuto caricamento AboutBox with keyboard
    Private Sub About_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' No CancelButton is set on the form, so Escape is handled here.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ' Caricamento dell'AboutBox.
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assegno la versione dell'applicazione.
        lblVersionValue.Text = Utility.GetProjectVersion()

        ' Assegno i dati della AssemblyInfo.
        With My.Application.Info
            ' Replaces the designer placeholder texts with the assembly attribute values; AutoSize
            ' lets the labels widen to fit.
            lblCompanyNameValue.Text = .CompanyName
            lblCopyrightValue.Text = .Copyright
        End With
    End Sub

#End Region

End Class
