''' <summary>
''' Shows a fixed instruction message in a label that is built when the form loads, and closes when
''' the OK button is clicked; the two handlers share only the form itself.
''' </summary>
Public Class FormMSG12
    ''' <summary>
    ''' Replaces the designer's bold font and resource text on every load.
    ''' </summary>
    Private Sub FormMSG12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the size (13) and style are fixed here; the family comes from the form's own font.
        LBLCONFIGURA.Font = New Font(Font.FontFamily, 13, FontStyle.Regular)
        ' XIDE and XIDEV are read at load time, so they must hold their values before the form is
        ' shown.
        LBLCONFIGURA.Text = "Se possuir uma licença do " + XIDE + vbCrLf + "e desejar receber o numero de serie por email " + vbCrLf +
            "abra o AutoCAD / BricsCAD / GstarCAD / ZWCAD " + vbCrLf +
            "acesse um menu " + XIDEV + "" + vbCrLf +
            "clique em VALNERO " + vbCrLf +
            "e clique em SOLICITAR CHAVE POR EMAIL " + vbCrLf +
            "e receba automaticamente em seu email cadastrado. " + vbCrLf
    End Sub

    ''' <summary>
    ''' Closing is the form's only response.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Close()
    End Sub
End Class
