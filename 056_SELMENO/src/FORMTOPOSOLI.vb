''' <summary>
''' Closes the form when OK is clicked; nothing else happens.
''' </summary>
Public Class FormTOPOSOLI

    Private Sub BTOK_Click(sender As Object, e As EventArgs) Handles BTOK.Click
        Me.Close()
    End Sub
End Class
