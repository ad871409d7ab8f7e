''' <summary>
''' Shows a form whose only coded behaviour is closing itself when BTOK is clicked.
''' </summary>
Public Class FormTOPOSOLI

    Private Sub BTOK_Click(sender As Object, e As EventArgs) Handles BTOK.Click
        Me.Close()
    End Sub
End Class
