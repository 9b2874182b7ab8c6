''' <summary>
''' Fills the label with the product name and, on a second line, the version when the form loads; OK
''' closes the form.
''' </summary>
Public Class gtmAbout

    Private Sub gtmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblAbout.Text = My.Application.Info.ProductName & Environment.NewLine & _
                        "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
