' Collects a code, typed or pasted from the clipboard into one of two text boxes, and hands it
' back through the shared module variables XCODRID and XRETCOD before closing. The caller reads
' XRETCOD to tell which box was used: 1 for the first, 2 for the second, 3 when leaving with an
' empty code.
Imports System.Net.Http

Imports Newtonsoft.Json.Linq

Imports System.Text.Json
Imports System.Text.Json.Serialization

Friend Class FormRIDIGITAL

    Private Sub FormRIDIGITAL_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub


    Private Sub BTCOLAR1_Click(sender As Object, e As EventArgs) Handles BTCOLAR1.Click

        ' Trim drops the spaces and line breaks that copied text often carries.
        TXTCODSNCI.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR1_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR1.Click

        XCODRID = TXTCODSNCI.Text.Trim
        XRETCOD = 1
        ' Both variables are set before Close, so the caller finds them filled once the form
        ' closes.
        Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click

        XRETCOD = 3
        ' Clears any code left over from an earlier use of the form.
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
