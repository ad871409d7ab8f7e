Option Compare Text
Public Class FormReciboCAR

    Private Sub FormReciboCAR_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A code is filled in only when the box is empty.
        If TXTCODIGO.Text = "" Then TXTCODIGO.Text = "RJ-3305505-666E5B02CF6248009CCD55E85F013E05"
        Me.Text = Me.Text & ModNORDAREN.INFORMAFW()
    End Sub

    Private Sub BTBAIXAR_Click(sender As Object, e As EventArgs) Handles BTBAIXAR.Click
        Dim xproc As New ProcessStartInfo()
        ' The code becomes a URL path segment exactly as typed, so it needs no spaces or slashes.
        xproc.FileName = "https://www.car.gov.br/pdf/" & (TXTCODIGO.Text) & "/baixar/1"
        xproc.CreateNoWindow = False
        xproc.WindowStyle = ProcessWindowStyle.Hidden
        xproc.Verb = "open"
        Dim xprocess As Process = Process.Start(xproc)
        ' Process.Start returns Nothing when no new process starts; otherwise this dialog releases
        ' its handle without waiting for it to exit.
        If xprocess IsNot Nothing Then xprocess.Dispose()

    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub
End Class
