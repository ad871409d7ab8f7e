''' <summary>
''' Shows installation-management help in LBLCONFIGURA when the form loads, at 10-point regular in
''' the form's font family. The current value of NOMEPROG is inserted once into the multi-line
''' literal, and every other program reference stays fixed text. Clicking BTNOK2 closes the form,
''' and no state is read back from it.
''' </summary>
Public Class FormMSG2

    Private Sub FormMSG2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)
        LBLCONFIGURA.Text = "GERENCIAR INSTALAÇÕES:

O TOPOCAD2000 não tem limite de instalações, tem somente limite de micros habilitados e o próprio usuário pode remover as instalações não mais utilizadas através do GERENCIAR INSTALAÇÕES acessado por um menu " & NOMEPROG & " - VALNERO.

Acesse o GERENCIAR INSTALAÇÕES, remova as que desejar e/ou informe por email as que deseja bloquear.


DESABILITAR TOPOCAD2000

Remove a habilitação do Topocad2000 no micro mas não remove do Servidor.

Para remover do Servidor utilize o GERENCIAR INSTALAÇÕES."
    End Sub

    Private Sub BTNOK2_Click(sender As Object, e As EventArgs) Handles BTNOK2.Click
        Me.Close()
    End Sub
End Class
