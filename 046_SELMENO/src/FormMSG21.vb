''' <summary>
''' Shows help text about managing installations and disabling the program on one machine, assembled
''' into a single label at load time, and closes on OK.
''' </summary>
Public Class FormMSG21
    ''' <summary>
    ''' The designer sets no text, so this is the label's only content.
    ''' </summary>
    Private Sub FormMSG21_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label takes the form's current font family at 10 points, so only the size and style
        ' are fixed here.
        LBLCONFIGURA.Font = New Font(Font.FontFamily, 10, FontStyle.Regular)
        ' NOMEPROG is the only value read from outside the form; two vbCrLf leave a blank line
        ' between paragraphs, and three set off the second heading.
        LBLCONFIGURA.Text = "GERENCIAR INSTALAÇÕES:" + vbCrLf + vbCrLf +
            "O TOPOCAD2000 não tem limite de instalações, tem somente limite de micros habilitados e o próprio usuário pode remover as instalações não mais utilizadas " +
            "através do GERENCIAR INSTALAÇÕES acessado por um menu " + NOMEPROG + " - VALNERO." + vbCrLf + vbCrLf +
            "Acesse o GERENCIAR INSTALAÇÕES, remova as que desejar e/ou informe por email as que deseja bloquear." + vbCrLf + vbCrLf + vbCrLf +
            "DESABILITAR TOPOCAD2000" + vbCrLf + vbCrLf +
            "Remove a habilitação do Topocad2000 no micro mas não remove do Servidor." + vbCrLf + vbCrLf +
            "Para remover do Servidor utilize o GERENCIAR INSTALAÇÕES."
    End Sub

    ''' <summary>
    ''' OK simply closes the form.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
