Imports System.Net

''' <summary>
''' Teste de conexao ao servidor (comando FIREWALLAPI): faz a mesma consulta apivalnero do comando SELMENO com
''' os valores do registro que o comando leu (XNSERIE ou XIDVE, XUNAME, XCNAME) e mostra se o servidor respondeu
''' "ok", se recusou, ou se a conexao nao foi possivel (firewall). Module1.RETCOD: 1 ok, 2 recusado, 0 sem conexao.
''' </summary>
Public Class FormFireWall
    Inherits Form

    Friend WithEvents LBLRESULTADO As New Label With {.Left = 10, .Top = 10, .Width = 400, .Height = 90, .UseMnemonic = False}
    Friend WithEvents BTOK As New Button With {.Left = 330, .Top = 105, .Width = 80, .Text = "OK"}

    Public Sub New()
        Me.Text = "FIREWALL API"
        Me.ClientSize = New Size(420, 140)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.AddRange(New Control() {LBLRESULTADO, BTOK})
    End Sub

    Private Sub FormFireWall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim XMSG As String
        If Mid(Module1.XNSERIE, 5) = "000" Or Mid(Module1.XNSERIE, 5) = "0000" Then
            Module1.LINHA = Module1.XIDVE & "&" & Module1.XUNAME & "&" & Module1.XCNAME
        Else
            Module1.LINHA = Module1.XNSERIE & "&" & Module1.XUNAME & "&" & Module1.XCNAME
        End If
        Try
            Module1.JSURL = "https://servidor-api.example/apivalnero/" & Module1.LINHA
            Dim XWEB As New WebClient()
            Dim XRESP As String = XWEB.DownloadString(Module1.JSURL)
            XWEB.Dispose()
            If XRESP = """ok""" Then
                Module1.RETCOD = 1
                XMSG = "CONEXÃO COM O SERVIDOR OK."
            Else
                Module1.RETCOD = 2
                XMSG = "O SERVIDOR RESPONDEU: " & XRESP
            End If
        Catch ex As Exception
            Module1.RETCOD = 0
            XMSG = "NÃO FOI POSSIVEL CONECTAR AO SERVIDOR." & vbCrLf & "VERIFIQUE O ""WINDOWS DEFENDER FIREWALL""." & vbCrLf & ex.Message
        End Try
        LBLRESULTADO.Text = Module1.LINHA & vbCrLf & vbCrLf & XMSG
    End Sub

    Private Sub BTOK_Click(sender As Object, e As EventArgs) Handles BTOK.Click
        Me.Close()
    End Sub
End Class
