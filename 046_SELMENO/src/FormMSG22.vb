''' <summary>
''' Explains the update-check screen and each of its buttons in one label filled when the form
''' loads, and closes on OK; the two handlers share nothing but the form.
''' </summary>
Public Class FormMSG22
    ''' <summary>
    ''' Overwrites the designer's resource text, so wording changes belong here.
    ''' </summary>
    Private Sub FormMSG22_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label takes the form's font family at 11 points regular, so only the size and style
        ' are set here.
        LBLCONFIGURA.Font = New Font(Font.FontFamily, 11, FontStyle.Regular)
        ' Unlike the other message forms, this text is entirely literal and reads no shared
        ' values; each button description ends with two vbCrLf, leaving a blank line between
        ' entries.
        LBLCONFIGURA.Text = "VERIFICAR ATUALIZAÇÕES" + vbCrLf + vbCrLf +
            "Clique neste botão para verificar se está utilizando a ultima atualização de sua versão ou se existe uma versão mais atual" + vbCrLf + vbCrLf +
            "No caso de haver uma atualização será apresentado uma tela com alguns botões:" + vbCrLf + vbCrLf +
            "SIM - Redireciona baixar baixar a ultima atualização." + vbCrLf + vbCrLf +
            "AGORA NÃO - Deixa a tela e será apresentada na proxima execução de um comando do Toocad2000." + vbCrLf + vbCrLf +
            "MAIS TARDE - Deixa a tela e será apresentada somente após a execução de varios comandos do Topocad2000." + vbCrLf + vbCrLf +
            "LISTA DE ATUALIZAÇÃO - Abre um arquivo texto apresentando a lista de todas as atualizações de todas as versões do Topocad2000" + vbCrLf + vbCrLf +
            "Atualização na mesma versão são gratis, de outra versão são pagas e com desconto."
    End Sub

    ''' <summary>
    ''' OK only closes the form.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
