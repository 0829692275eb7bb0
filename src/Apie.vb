Public Class Apie
    Private Sub Apie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Apie " & My.Application.Info.ProductName
        lblPavadinimas.Text = My.Application.Info.ProductName
        lblVersija.Text = "Versija " & My.Application.Info.Version.ToString
        lblAutorinesTeises.Text = My.Application.Info.Copyright
        lblAprasymas.Text = My.Application.Info.Description
    End Sub

    Private Sub btnGerai_Click(sender As Object, e As EventArgs) Handles btnGerai.Click
        Close()
    End Sub
End Class
