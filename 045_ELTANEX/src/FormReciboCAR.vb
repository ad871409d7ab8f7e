' Small form that asks the shell to open a download address built from the code in a text box, and
' offers a close button. Option Compare Text makes string comparisons in this file ignore case.
Option Compare Text

Public Class FormReciboCAR

    Private Sub FormReciboCAR_Load(sender As Object, e As EventArgs) Handles Me.Load
        If TXTCODIGO.Text = "" Then
            TXTCODIGO.Text = "RJ-3300000-0123456789ABCDEF0123456789ABCDEF"
        End If
        Me.Text = Me.Text & INFORMAFW()

    End Sub

    Private Sub BTBAIXAR_Click(sender As Object, e As EventArgs) Handles BTBAIXAR.Click
        Dim proc = New ProcessStartInfo()
        ' EscapeDataString encodes slashes and spaces, so the whole code stays a single path
        ' segment.
        proc.FileName = "https://www.car.gov.br/pdf/" + Uri.EscapeDataString(TXTCODIGO.Text) + "/baixar/1"
        proc.UseShellExecute = True
        proc.CreateNoWindow = False
        proc.WindowStyle = ProcessWindowStyle.Hidden
        proc.Verb = "open"
        Dim p As Process = Process.Start(proc)
        ' Start can return Nothing when no new process is created, so the check comes before
        ' disposing.
        If p IsNot Nothing Then p.Dispose()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub
End Class
