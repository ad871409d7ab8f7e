Imports System.IO

''' <summary>
''' Captcha do LFCAPTCHA: mostra a imagem do arquivo Module1.XIMG e devolve em Module1.XTXT o texto digitado.
''' </summary>
Public Class FormCAPTCHA
    Inherits Form

    ''' <summary>
    ''' Zoom fits the captcha image inside the 260x80 box and keeps its proportions.
    ''' </summary>
    Friend WithEvents PICCAPTCHA As New PictureBox With {.Left = 10, .Top = 10, .Width = 260, .Height = 80, .SizeMode = PictureBoxSizeMode.Zoom}
    Friend WithEvents TXTCAPTCHA As New TextBox With {.Left = 10, .Top = 100, .Width = 170}
    Friend WithEvents BTOK As New Button With {.Left = 190, .Top = 98, .Width = 80, .Text = "OK"}

    Public Sub New()
        Me.Text = "CAPTCHA"
        Me.ClientSize = New Size(280, 135)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Because BTOK is the AcceptButton, pressing Enter in the text box works the same as
        ' clicking OK.
        Me.AcceptButton = BTOK
        Me.Controls.AddRange(New Control() {PICCAPTCHA, TXTCAPTCHA, BTOK})
    End Sub

    Private Sub FormCAPTCHA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' XTXT is cleared first, so closing the window without pressing OK leaves the answer
        ' empty.
        Module1.XTXT = ""
        ' If the image file is missing, the box stays blank and the form still opens;
        ' Image.FromFile keeps the file open while the image is in use.
        If File.Exists(Module1.XIMG) Then PICCAPTCHA.Image = Image.FromFile(Module1.XIMG)
        TXTCAPTCHA.Focus()
    End Sub

    Private Sub BTOK_Click(sender As Object, e As EventArgs) Handles BTOK.Click
        ' Trim drops any spaces typed around the answer before it is handed back.
        Module1.XTXT = TXTCAPTCHA.Text.Trim()
        Me.Close()
    End Sub
End Class
