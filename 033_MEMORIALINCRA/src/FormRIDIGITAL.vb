''' <summary>
''' Dialog that takes a code, typed or pasted from the clipboard, in one of two text boxes and
''' returns it through the shared module fields XCODRID and XRETCOD before closing: 1 for the first
''' box, 2 for the second, 3 with an empty code for exit.
''' </summary>
Public Class FormRIDIGITAL
    Private Sub FormRIDIGITAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub BTCOLAR1_Click(sender As Object, e As EventArgs) Handles BTCOLAR1.Click
        TXTCODSNCI.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR1_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR1.Click
        XCODRID = TXTCODSNCI.Text.Trim
        XRETCOD = 1
        Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        XRETCOD = 3
        ' Clearing the code on exit keeps a value from an earlier submission from being read as a
        ' new one.
        XCODRID = ""
        Close()
    End Sub

    Private Sub BTCOLAR2_Click(sender As Object, e As EventArgs) Handles BTCOLAR2.Click
        TXTCODSIGEF.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR2_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR2.Click
        XCODRID = TXTCODSIGEF.Text.Trim
        XRETCOD = 2
        Close()
    End Sub
End Class
