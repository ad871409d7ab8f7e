''' <summary>
''' Shows a fixed Portuguese help message that describes the available ways to activate the program:
''' a virtual key, a pendrive key or a 30-day trial. The OK button closes the form.
''' </summary>
Public Class FormMSG0
    Private Sub FormMSG0_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the label font to size 10 before the long multi-line text is assigned.
        LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)
        LBLCONFIGURA.Text = ""
        ' The text is built with vbCrLf breaks and doubled quotes, which VB uses to put a quote
        ' mark inside a string. Unlike FormGERINS, it is not switched by XIDI.
        LBLCONFIGURA.Text = " Acesse um menu " + vbCrLf + "TOPOCAD2000 > VALNERO  para habilitar por:" + vbCrLf + vbCrLf + "CHAVE VIRTUAL:" + vbCrLf + "Ativa o Topocad2000 com o Numero de Serie + Email + CPF/CNPJ" + vbCrLf + "Necessario estar ""on line"" somente no momento da ativação. Uso ""off line""" + vbCrLf + vbCrLf + "CHAVE PENDRIVELOCK:" + vbCrLf + "Ativa o Topocad2000 com uma chave pendrive fornecidada pelo proprio usuario e vinculada ao Topocad2000." + vbCrLf + "Não é necessario estar ""on line"" para esta ativação. Uso ""off line""" + vbCrLf + vbCrLf + "Instruções são enviadas por email quando da aquisição." + vbCrLf + "Ambos os metodos de ativação podem ser utilizados sem conflito" + vbCrLf + vbCrLf + "UTILIZAÇÃO POR 30 DIAS" + vbCrLf + "Ativa o Topocad2000 para uso de testes por 30 dias com todos os seus recursos completos, sem nenhuma restrição."
    End Sub

    ''' <summary>
    ''' Only closes the form. It sets no activation and returns no result.
    ''' </summary>
    Private Sub BTNOK0_Click(sender As Object, e As EventArgs) Handles BTNOK0.Click
        Me.Close()


    End Sub


End Class
