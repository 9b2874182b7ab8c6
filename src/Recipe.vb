''' <summary>
''' On load, puts the form in normal window state at location 0,0 and sets its width to 10 pixels.
''' </summary>
Public Class Recipe


    Private Sub Recipe_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        '-----------------------------------
        'set window location
        '-----------------------------------
        Me.WindowState = FormWindowState.Normal
        Me.Location = New Point(0, 0)
        Me.Width = 10
    End Sub
End Class
