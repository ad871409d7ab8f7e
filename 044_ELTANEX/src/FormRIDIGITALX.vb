''' <summary>
''' Collects a code and hands it back through the shared module state. The paste button copies
''' trimmed clipboard text into the box. Consult stores the trimmed code in XCODRID, sets XRETCOD to
''' 1, then closes. Exit closes and leaves both values unchanged.
''' </summary>
Public Class FormRIDIGITALX

    Private Sub FormRIDIGITAL_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Me.Text & ModNORDAREN.INFORMAFW()
    End Sub

    Private Sub BTCOLAR_Click(sender As Object, e As EventArgs) Handles BTCOLAR.Click
        TXTCODSICAR.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR.Click
        XCODRID = TXTCODSICAR.Text.Trim
        XRETCOD = 1
        Me.Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub
End Class
