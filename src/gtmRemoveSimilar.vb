''' <summary>
''' Reports how the dialog closed: Load sets GTM.m_blnExample to False and m_blnCancel to True, so
''' closing without either button reads as a cancel, and only btnExamples leaves m_blnExample True.
''' </summary>
Public Class gtmRemoveSimilar

    Friend m_blnCancel As Boolean
    Private Sub gtmRemoveSimilar_Load(sender As Object, e As EventArgs) Handles Me.Load
        GTM.m_blnExample = False
        m_blnCancel = True
    End Sub

    Private Sub btnExamples_Click(sender As Object, e As EventArgs) Handles btnExamples.Click
        GTM.m_blnExample = True
        m_blnCancel = False
        Me.Close()
    End Sub

    Private Sub btnRemoveSimilar_Click(sender As Object, e As EventArgs) Handles btnRemoveSimilar.Click
        GTM.m_blnExample = False
        m_blnCancel = False
        Me.Close()
    End Sub
End Class
