''' <summary>
''' Calls GTM.RecalculateLanes each time msAutoCalc becomes checked; unchecking it triggers nothing.
''' </summary>
Public Class gtmLaneCalc
    Private Sub msAutoCalc_CheckStateChanged(sender As Object, e As EventArgs) Handles msAutoCalc.CheckStateChanged
        If msAutoCalc.Checked Then
            GTM.RecalculateLanes()
        End If
    End Sub
End Class
