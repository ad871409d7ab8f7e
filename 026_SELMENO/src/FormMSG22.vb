''' <summary>
''' Shows a fixed help text explaining the update check and the buttons of its prompt; Load fills
''' the label and the OK button closes the form.
''' </summary>
Public Class FormMSG22
    Private Sub FormMSG22_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Fixed 11 points here against 10 in the installations message, taking only the family
        ' from the form's font.
        Me.LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 11, FontStyle.Regular)
        ' Paragraphs are separated by blank lines made of two vbCrLf pairs; the text is a single
        ' literal with no runtime values.
        Me.LBLCONFIGURA.Text = "VERIFICAR ATUALIZAÇÕES" + vbCrLf + vbCrLf +
       "Clique neste botão para verificar se está utilizando a ultima atualização de sua versão ou se existe uma versão mais atual" + vbCrLf + vbCrLf +
     "No caso de haver uma atualização será apresentado uma tela com alguns botões:" + vbCrLf + vbCrLf +
     "SIM - Redireciona baixar baixar a ultima atualização." + vbCrLf + vbCrLf +
       "AGORA NÃO - Deixa a tela e será apresentada na proxima execução de um comando do Toocad2000." + vbCrLf + vbCrLf +
       "MAIS TARDE - Deixa a tela e será apresentada somente após a execução de varios comandos do Topocad2000." + vbCrLf + vbCrLf +
       "LISTA DE ATUALIZAÇÃO - Abre um arquivo texto apresentando a lista de todas as atualizações de todas as versões do Topocad2000" + vbCrLf + vbCrLf +
        "Atualização na mesma versão são gratis, de outra versão são pagas e com desconto."
    End Sub

    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
