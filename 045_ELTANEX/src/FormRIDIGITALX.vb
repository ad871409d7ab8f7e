''' <summary>
''' Collects a code, pasted from the clipboard or typed, and hands it back through the module's
''' XCODRID. Only BTCONSULTAR sets XRETCOD to 1, so closing with BTSAIR leaves both shared values as
''' they were.
''' </summary>
Public Class FormRIDIGITALX

    Private Sub FormRIDIGITAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Text + INFORMAFW()
    End Sub

    Private Sub BTCOLAR_Click(sender As Object, e As EventArgs) Handles BTCOLAR.Click
        TXTCODSICAR.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR.Click
        XCODRID = TXTCODSICAR.Text.Trim
        XRETCOD = 1
        Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Close()
    End Sub
End Class
