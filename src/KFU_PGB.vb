''' <summary>
''' While the form is topmost, losing focus makes it immediately request focus again.
''' </summary>
Public Class KFU_PGB

    Private Sub KFU_PGB_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Me.TopMost = True Then
            Me.Focus()
        End If
    End Sub
End Class
