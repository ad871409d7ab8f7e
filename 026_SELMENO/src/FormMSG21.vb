''' <summary>
''' Shows a fixed help text about managing and disabling installations, built once in the Load
''' handler; the OK button just closes the form.
''' </summary>
Public Class FormMSG21
    Private Sub FormMSG21_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Reuses the form's font family at a fixed 10 points, so the long text keeps the form's
        ' typeface whatever size the designer set.
        Me.LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)
        Me.LBLCONFIGURA.Text = "GERENCIAR INSTALAÇÕES:" + vbCrLf + vbCrLf +
       "O TOPOCAD2000 não tem limite de instalações, tem somente limite de micros habilitados e o próprio usuário pode remover as instalações não mais utilizadas através do GERENCIAR INSTALAÇÕES acessado por um menu " + NOMEPROG + " - VALNERO." + vbCrLf + vbCrLf +
       "Acesse o GERENCIAR INSTALAÇÕES, remova as que desejar e/ou informe por email as que deseja bloquear." + vbCrLf + vbCrLf +
       vbCrLf + "DESABILITAR TOPOCAD2000" + vbCrLf + vbCrLf +
       "Remove a habilitação do Topocad2000 no micro mas não remove do Servidor." + vbCrLf + vbCrLf +
       "Para remover do Servidor utilize o GERENCIAR INSTALAÇÕES."

    End Sub

    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
