''' <summary>
''' Fills a help window that explains the update-check button. On load it sets a larger font on the
''' single label and writes a fixed, multi-paragraph text describing the check and the choices
''' offered when an update exists. The close button is the only other handler.
''' </summary>
Public Class FormMSG3
    Private Sub FormMSG3_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Keeps the form's own font family and changes only the size, to 11 points, so the label
        ' matches the form's typeface.
        LBLCONFIGURA.Font = New Font(Font.FontFamily, 11, FontStyle.Regular)
        ' Each paragraph ends with two vbCrLf pairs, which leaves a blank line before the
        ' description of each choice.
        LBLCONFIGURA.Text = "VERIFICAR ATUALIZAÇÕES" & vbCrLf & vbCrLf &
            "Clique neste botão para verificar se está utilizando a ultima atualização de sua versão ou se existe uma versão mais atual" & vbCrLf & vbCrLf &
            "No caso de haver uma atualização será apresentado uma tela com alguns botões:" & vbCrLf & vbCrLf &
            "SIM - Redireciona baixar baixar a ultima atualização." & vbCrLf & vbCrLf &
            "AGORA NÃO - Deixa a tela e será apresentada na proxima execução de um comando do Toocad2000." & vbCrLf & vbCrLf &
            "MAIS TARDE - Deixa a tela e será apresentada somente após a execução de varios comandos do Topocad2000." & vbCrLf & vbCrLf &
            "LISTA DE ATUALIZAÇÃO - Abre um arquivo texto apresentando a lista de todas as atualizações de todas as versões do Topocad2000" & vbCrLf & vbCrLf &
            "Atualização na mesma versão são gratis, de outra versão são pagas e com desconto."
    End Sub

    Private Sub BTN3_Click(sender As Object, e As EventArgs) Handles BTN3.Click
        ' Closing is the only action, because the form holds no state that would need saving.
        Me.Close()
    End Sub
End Class
