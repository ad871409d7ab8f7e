''' <summary>
''' Shows activation instructions in LBLCONFIGURA when the form loads, at 10-point regular in the
''' form's font family. The label is first cleared and then set to a multi-line literal. XIDE is
''' joined in at every mention, so the text uses whatever XIDE holds when Load runs. Doubled quotes
''' in the literal print as plain quote marks. Clicking BTNOK closes the form.
''' </summary>
Public Class FormMSG11

    Private Sub FormMSG11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)
        LBLCONFIGURA.Text = ""

        LBLCONFIGURA.Text = " Acesse um menu 
" & XIDE & " > VALNERO  para habilitar por:

CHAVE VIRTUAL:
Ative o " & XIDE & " com o Numero de Serie + Email + CPF/CNPJ
Necessario estar ""on line"" somente no momento da ativação. Uso ""off line""

CHAVE PENDRIVELOCK:
Ative o " & XIDE & " com uma chave pendrive fornecidada pelo proprio usuario e vinculada ao " & XIDE & ".
Não é necessario estar ""on line"" para esta ativação. Uso ""off line""

Instruções são enviadas por email quando da aquisição.
Ambos os metodos de ativação podem ser utilizados sem conflito

UTILIZAÇÃO POR 30 DIAS
Ativa o " & XIDE & " para uso de testes por 30 dias com todos os seus recursos completos, sem nenhuma restrição."

    End Sub

    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click

        Me.Close()
    End Sub
End Class
