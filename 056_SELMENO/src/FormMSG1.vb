''' <summary>
''' Shows a fixed multi-line instruction message in LBLCONFIGURA when the form loads. The label is
''' set to 13-point regular in the form's own font family. Clicking BTNOK1 closes the form, and
''' nothing is passed back to the caller.
''' </summary>
Public Class FormMSG1

    Private Sub FormMSG1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 13, FontStyle.Regular)
        LBLCONFIGURA.Text = "Se possuir uma licença do Topocad2000 
e desejar receber o numero de serie por email 
abra o AutoCAD / BricsCAD / GstarCAD / ZWCAD 
acesse um menu TOPOCAD2000 
clique em VALNERO 
e clique em SOLICITAR CHAVE POR EMAIL 
e receba automaticamente em seu email cadastrado. 
"
    End Sub

    Private Sub BTNOK1_Click(sender As Object, e As EventArgs) Handles BTNOK1.Click
        Me.Close()
    End Sub
End Class
