''' <summary>
''' Shows a fixed Portuguese message, built at load from XIDE and XIDEV, telling licensed users how
''' to request their serial number by email; the OK button closes the form.
''' </summary>
Public Class FormMSG12

    Private Sub FormMSG12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Gives the message label the form's own typeface at a fixed 13 points.
        LBLCONFIGURA.Font = New Font(Me.Font.FontFamily, 13, FontStyle.Regular)
        ' XIDE and XIDEV are read at load time.
        LBLCONFIGURA.Text = "Se possuir uma licença do " & XIDE & "
e desejar receber o numero de serie por email 
abra o AutoCAD / BricsCAD / GstarCAD / ZWCAD 
acesse um menu " & XIDEV & "
clique em VALNERO 
e clique em SOLICITAR CHAVE POR EMAIL 
e receba automaticamente em seu email cadastrado. 
"
    End Sub

    ''' <summary>
    ''' Closing the form is the only action taken on OK.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
