' Lets the user choose a SIGEF parcel code and reports through XRETCOD whether a CSV for it exists
' under XDRV\INCRA. The code is kept in the registry under MICREG. Each text change rechecks the
' file and switches the import and view buttons on or off. Querying runs an external tool that
' writes that CSV. XRETCOD ends as 1 when the file exists, 0 when it doesn't and 2 when the user
' leaves.
Option Compare Text
Imports Microsoft.Win32
Partial Public Class FormPARCELAINCRA
    Private Sub FormPARCELAINCRA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)
        XCODIGOI = K_MICREG.GetValue("XCODIGOI", "").ToString
        K_MICREG.Close()
        ' With nothing stored, a fixed code is shown so the field is never empty.
        If XCODIGOI = "" Then
            XCODIGOI = "081008000136-89"
        End If
        ' Setting Text fires TextChanged when the value differs, so the check can run twice here.
        TXTCODIGO.Text = XCODIGOI
        SUBVERIBTTXTCODIGO()
    End Sub

    Private Sub TXTCODIGO_TextChanged(sender As Object, e As EventArgs) Handles TXTCODIGO.TextChanged
        SUBVERIBTTXTCODIGO()
    End Sub
    Private Sub SUBVERIBTTXTCODIGO()
        ' The path uses the text as typed, while the saved code is trimmed.
        Dim xarq As String = XDRV & "INCRA\" & TXTCODIGO.Text & ".csv"
        If IO.File.Exists(xarq) Then
            BTIMPORTAR.Enabled = True
            BTVISUALIZAR.Enabled = True
            XCODIGOI = TXTCODIGO.Text.Trim
            XRETCOD = 1
            ' The code is saved only when its CSV is found, so the registry keeps the last code
            ' that had a file.
            K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MICREG.SetValue("XCODIGOI", XCODIGOI, RegistryValueKind.String)
            K_MICREG.Close()
        Else
            XRETCOD = 0
            BTIMPORTAR.Enabled = False
            BTVISUALIZAR.Enabled = False
        End If
    End Sub
    Private Sub BTCOLAR_Click(sender As Object, e As EventArgs) Handles BTCOLAR.Click
        ' Trimming before assignment triggers TextChanged and therefore the file check.
        TXTCODIGO.Text = Clipboard.GetText.Trim
    End Sub

    Private Sub BTCONSULTAR_Click(sender As Object, e As EventArgs) Handles BTCONSULTAR.Click
        XCODIGOI = TXTCODIGO.Text.Trim
        ' The code is stored before the tool runs, whether or not the query later succeeds.
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MICREG.SetValue("XCODIGOI", XCODIGOI, RegistryValueKind.String)
        K_MICREG.Close()
        XRETCOD = 1
        Dim XARQCONSULTAINCRA As String = XDRV & "INCRA\" & "CONSULTAINCRA.EXE"

        Dim startInfo As New ProcessStartInfo()
        startInfo.FileName = XARQCONSULTAINCRA
        startInfo.Arguments = XCODIGOI
        startInfo.CreateNoWindow = False
        startInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' The "runas" verb asks Windows to start the tool with elevated rights; a refused prompt
        ' or missing file ends up in the Catch.
        startInfo.Verb = "runas"
        Dim processo As Process = Nothing
        Try
            processo = Process.Start(startInfo)
        Catch ex As Exception
            XRETCOD = 0
            MsgBox(ex.Message, MsgBoxStyle.ApplicationModal)
            Exit Sub
        End Try
        ' Blocks the form until the tool finishes, so the CSV check sees its final output.
        processo.WaitForExit()
        processo.Dispose()
        Dim xarq As String = XDRV & "INCRA\" & XCODIGOI & ".csv"
        If IO.File.Exists(xarq) Then
            ' A file under 100 bytes is deleted and treated as not found.
            If FileLen(xarq) < 100 Then
                IO.File.Delete(xarq)
            End If
        End If
        If IO.File.Exists(xarq) Then
            BTIMPORTAR.Enabled = True
            BTVISUALIZAR.Enabled = True
            MsgBox("PARCELA CONSULTADA COM SUCESSO!", MsgBoxStyle.ApplicationModal)
        Else
            XRETCOD = 0
            BTIMPORTAR.Enabled = False
            BTVISUALIZAR.Enabled = False
            MsgBox("PARCELA NÃO ENCONTARADA", MsgBoxStyle.ApplicationModal)
        End If
    End Sub

    Private Sub BTVISUALIZAR_Click(sender As Object, e As EventArgs) Handles BTVISUALIZAR.Click
        Dim url As String = "https://sigef.incra.gov.br/geo/parcela/detalhe/" & XCODIGOI & "/"
        ' Opens the parcel's detail page on the public SIGEF site for the current code.
        Process.Start(url)
    End Sub

    Private Sub BTIMPORTAR_Click(sender As Object, e As EventArgs) Handles BTIMPORTAR.Click
        ' Closes without changing XRETCOD, so it keeps the value from the last check, 1 when the
        ' CSV existed.
        Me.Close()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        XRETCOD = 2
        Me.Close()
    End Sub
End Class
