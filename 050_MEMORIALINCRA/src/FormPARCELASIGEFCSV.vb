Imports System.IO
Imports System.Text.RegularExpressions

Public Class FormPARCELASIGEFCSV

    Private Sub FormPARCELASIGEFCSV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TXTCODIGO.Text = XCODIGO
    End Sub

    ''' <summary>
    ''' Same quoting as in FormPARCELASIGEF.
    ''' </summary>
    Private Function ARGSEGURO(ByVal XVALOR As String) As String
        If XVALOR Is Nothing Then XVALOR = ""
        ' Doubles the backslashes before each quote and escapes the quote, so a\"b becomes a\\\"b.
        XVALOR = Regex.Replace(XVALOR, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so they cannot escape the closing quote added next, so
        ' c:\ becomes c:\\.
        XVALOR = Regex.Replace(XVALOR, "(\\+)$", "$1$1")
        Return """" & XVALOR & """"
    End Function

    Private Sub BTIMPORTAR_Click(sender As Object, e As EventArgs) Handles BTIMPORTAR.Click
        Try
            Dim XPROG As String = XDRV & "SIGEF\CONSULTASIGEF.EXE"
            Dim psi As New ProcessStartInfo()
            psi.FileName = XPROG
            ' Only the code is passed here, with no login.
            psi.Arguments = ARGSEGURO(XCODIGO)
            ' If the elevation prompt is declined, Process.Start throws and the Catch sets XRETCOD
            ' to 0.
            psi.Verb = "runas"
            Using XPROC As Process = Process.Start(psi)
                XPROC.WaitForExit()
            End Using


            Dim XARQUIVO1 As String = XDRV & "SIGEF\" & XCODIGO & "-informa.csv"
            Dim XARQUIVO2 As String = XDRV & "SIGEF\" & XCODIGO & "-vertices.csv"
            Dim XARQUIVO3 As String = XDRV & "SIGEF\" & XCODIGO & "-limites.csv"
            If File.Exists(XARQUIVO1) And File.Exists(XARQUIVO2) And File.Exists(XARQUIVO3) Then
                XRETCOD = 1
            Else
                XRETCOD = 0
            End If
        Catch ex As Exception
            XRETCOD = 0
        End Try
        ' Always closes. XRETCOD is 1 only when all three files exist after the tool exits.
        Me.Close()
    End Sub
End Class
