' Lets the user choose a parcel code, run an external program for it with a CPF and password, and
' check that three CSV files named after that code exist in the SIGEF folder under XDRV. When all
' three exist, the import button is shown, XRETCOD is set to 1 and the code is saved in the
' registry value XCODIGO under MICREG. Otherwise XRETCOD is 0 and the button is hidden. Load
' restores the saved code, and every change to TXTCODIGO repeats the file check. The form closes
' through the import or exit button.
Option Compare Text

Imports Microsoft.Win32
Imports System.IO
Imports System.Text.RegularExpressions

Public Class FormPARCELASIGEF

    Private Sub FormPARCELASIGEF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' CreateSubKey opens the key, or creates it when absent, so the first run can read it;
        ' GetValue returns "" when the value is missing.
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)
        XCODIGO = K_MICREG.GetValue("XCODIGO", "").ToString
        K_MICREG.Close()

        If XCODIGO = "" Then
            XCODIGO = "0163e50d-40bb-449c-9758-dbd23de9b7a8"
        End If

        TXTCODIGO.Text = XCODIGO

        ' Called directly because TextChanged fires only when the assigned text differs from what
        ' the box already holds.
        SUBVERIBTTXTCODIGO()
    End Sub

    Private Sub TXTCODIGO_TextChanged(sender As Object, e As EventArgs) Handles TXTCODIGO.TextChanged
        SUBVERIBTTXTCODIGO()
    End Sub

    Private Sub SUBVERIBTTXTCODIGO()
        Dim XARQUIVO1 As String = XDRV & "SIGEF\" & TXTCODIGO.Text & "-informa.csv"
        Dim XARQUIVO2 As String = XDRV & "SIGEF\" & TXTCODIGO.Text & "-vertices.csv"
        Dim XARQUIVO3 As String = XDRV & "SIGEF\" & TXTCODIGO.Text & "-limites.csv"

        ' All three files are required; the non-short-circuit And evaluates every File.Exists
        ' call.
        If File.Exists(XARQUIVO1) And File.Exists(XARQUIVO2) And File.Exists(XARQUIVO3) Then
            BTIMPORTAR.Visible = True
            XCODIGO = TXTCODIGO.Text.Trim()
            XRETCOD = 1
            ' Saving the code here lets the next Load restore it.
            K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MICREG.SetValue("XCODIGO", XCODIGO, RegistryValueKind.String)
            K_MICREG.Close()
        Else
            XRETCOD = 0
            BTIMPORTAR.Visible = False
        End If
    End Sub

    Private Sub BTCOLAR_Click(sender As Object, e As EventArgs) Handles BTCOLAR.Click
        ' Setting Text raises TextChanged, so pasting also runs the file check.
        TXTCODIGO.Text = System.Windows.Forms.Clipboard.GetText().Trim()
    End Sub

    ''' <summary>
    ''' Quotes a value as one command-line argument. A backslash run before a quote is doubled and
    ''' the quote escaped, so a\"b becomes "a\\\"b".
    ''' </summary>
    Private Function ARGSEGURO(ByVal XVALOR As String) As String
        If XVALOR Is Nothing Then XVALOR = ""
        XVALOR = Regex.Replace(XVALOR, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so the closing quote stays unescaped: C:\d\ becomes
        ' "C:\d\\".
        XVALOR = Regex.Replace(XVALOR, "(\\+)$", "$1$1")
        Return """" & XVALOR & """"
    End Function

    Private Sub BTCONSULTAR_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR.Click
        XCODIGO = TXTCODIGO.Text.Trim()
        Dim XCPF As String = TXTCPF.Text
        Dim XSENHA As String = TXTSENHA.Text

        Try
            XRETCOD = 1
            Dim XPROG As String = XDRV & "SIGEF\CONSULTASIGEF.EXE"
            Dim psi As New ProcessStartInfo()
            psi.FileName = XPROG
            psi.Arguments = ARGSEGURO(XCODIGO) & " " & ARGSEGURO(XCPF) & " " & ARGSEGURO(XSENHA)
            ' If the user refuses the elevation prompt, Process.Start throws and the Catch below
            ' handles it.
            psi.Verb = "runas"
            Using XPROC As Process = Process.Start(psi)
                ' Waiting ensures the files are checked only after the program has finished
                ' writing them.
                XPROC.WaitForExit()
            End Using


            Dim XARQUIVO1 As String = XDRV & "SIGEF\" & XCODIGO & "-informa.csv"
            Dim XARQUIVO2 As String = XDRV & "SIGEF\" & XCODIGO & "-vertices.csv"
            Dim XARQUIVO3 As String = XDRV & "SIGEF\" & XCODIGO & "-limites.csv"
            If File.Exists(XARQUIVO1) And File.Exists(XARQUIVO2) And File.Exists(XARQUIVO3) Then
                BTIMPORTAR.Visible = True
                K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
                K_MICREG.SetValue("XCODIGO", XCODIGO, RegistryValueKind.String)
                K_MICREG.Close()
                MsgBox("PARCELA CONSULTADA COM SUCESSO!")
            Else
                XRETCOD = 0
                BTIMPORTAR.Visible = False
                MsgBox("PARCELA NÃO ENCONTARADA")
            End If
        Catch ex As Exception
            XRETCOD = 0
            BTIMPORTAR.Visible = False
            MsgBox("ERRO AO CONSULTAR PARCELA: " & ex.Message)
        End Try
    End Sub

    Private Sub BTIMPORTAR_Click(sender As Object, e As EventArgs) Handles BTIMPORTAR.Click
        ' XRETCOD keeps the value from the last check.
        Me.Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        ' The value 2 marks leaving through this button, apart from the 0 or 1 set by the checks.
        XRETCOD = 2
        Me.Close()
    End Sub
End Class
