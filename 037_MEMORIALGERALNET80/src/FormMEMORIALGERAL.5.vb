' Lets the user review and edit survey points held in parallel module-level arrays, shown as a
' fixed-width text table in LBPONTOS. Selecting a row copies that index's values into text boxes.
' Each box's change handler writes back into the arrays at ILBP and rebuilds the whole table.
' Action buttons store a numeric code in VIXTIPO, call SUB_MEMORIAL_GR_VAR and close the form.
' Opened files are routed by their first line to one of three readers. Option Compare Text makes
' string comparisons case-insensitive, so the header checks also match lower-case headers.
Option Compare Text

Imports System.IO
Imports Microsoft.Win32

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only warns, because values must use a dot as the decimal separator; the comma is left in the
    ''' text and focus returns to the box.
    ''' </summary>
    Private Sub TXT06_TextChanged(sender As Object, e As EventArgs) Handles TXT06.TextChanged
        If TXT06.Text.Contains(",") = True Then
            TXT06.Focus()
            MsgBox("*** Use ""."" e não "",""! ***")
        Else
        End If
    End Sub

    Private Sub LBPONTOS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBPONTOS.SelectedIndexChanged
        ' The combo lists are refilled before the index check, so they are rebuilt even when the
        ' selection has just been cleared.
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(XLPONTO)
        ComboBox2.Items.Clear()
        ComboBox2.Items.AddRange(XLSITUA)
        ComboBox33.Items.Clear()
        ComboBox33.Items.AddRange(XLCONFRO)

        ' SelectedIndex is -1 when nothing is selected, including right after the list is cleared;
        ' leaving here keeps ILBP at the last valid row.
        If LBPONTOS.SelectedIndex < 0 Then Exit Sub
        ILBP = LBPONTOS.SelectedIndex
        ' Each assignment raises that box's TextChanged handler, which stores the value back and
        ' rebuilds the list. The rebuild clears the selection and restores it only for rows other
        ' than 0, so it is reselected here.
        TXTPONTO.Text = XPONTO(ILBP)
        TXTSITUACAO.Text = XSITUACAO(ILBP)
        TXTCOORDZ.Text = XCOORDZ(ILBP)
        TXTCONFRONTANTE.Text = XCONFRONTA(ILBP)
        LBPONTOS.SelectedIndex = ILBP
    End Sub

    ''' <summary>
    ''' Rebuilds the header label and one row for each point from 0 to XNPT-1. Each column is padded
    ''' to the same width as its header caption, so the header lines up over the rows. NCDA widens
    ''' the azimuth column to fit its extra decimals.
    ''' </summary>
    Private Sub LBPONTOS_ATUALIZA()

        Dim i As Integer
        Dim x1, x2, x3, x4, x5, x6, x7, x8, x9, x10, xx As String

        xx = "Vert".PadLeft(4) & " |" &
            "Ponto".PadLeft(10) & " |" &
            "Distancia".PadLeft(10) & " |" &
            "Raio".PadLeft(8) & " |" &
            "Azimute".PadLeft(12 + NCDA) & " | " &
            "E=Coord X".PadLeft(11) & " | " &
            "N=Coord Y".PadLeft(12) & " |" &
            "H=Coord".PadLeft(8) & " | " &
            "Confrontante"

        ' A zero MaximumSize removes the size limit, so AutoSize can grow the label to the full
        ' header width. The label uses the list's font so the padded widths match.
        Label22.MaximumSize = New Size(0, 0)
        Label22.AutoSize = True
        Label22.Font = LBPONTOS.Font
        Label22.Text = xx
        Label22.Left = LBPONTOS.Left + 3
        Label14.Visible = False

        LBPONTOS.Items.Clear()

        For i = 0 To XNPT - 1

            x1 = XVERTICE(i).PadLeft(4, "."c) & " |"
            x2 = XPONTO(i).PadLeft(10) & " |"

            ' An empty distance is replaced by "0" in the array itself, not only in the display,
            ' so the change persists.
            If XDISTANCIA(i) = "" Then XDISTANCIA(i) = "0"
            x3 = CONVSTRMIL(XDISTANCIA(i), NCDD).PadLeft(10) & " |"

            ' Val returns 0 for empty or non-numeric text, so such radii show as eight dots.
            If Val(XRAIO(i)) > 0 Then
                x4 = CONVSTRMIL(XRAIO(i), NCDD).PadLeft(8) & " |"
            Else
                x4 = "".PadRight(8, "."c) & " |"
            End If

            ' As with distance, empty X and Y coordinates are written back to the array as "0".
            If XCOORDX(i) = "" Then XCOORDX(i) = "0"
            x6 = CONVSTRMIL(XCOORDX(i), NCDC).PadLeft(11) & " | "

            If XCOORDY(i) = "" Then XCOORDY(i) = "0"
            x7 = CONVSTRMIL(XCOORDY(i), NCDC).PadLeft(12) & " |"

            ' The azimuth is recomputed by FAZMT on every rebuild and stored back, overwriting
            ' whatever XAZIMUTE held.
            XAZIMUTE(i) = FAZMT(i)
            x5 = XAZIMUTE(i).PadLeft(12 + NCDA) & " | "

            x8 = Mid(XSITUACAO(i), 1, 32).PadRight(32, "."c) & " | "
            x9 = XCONFRONTA(i)
            ' Unlike X and Y, an empty height is left empty in the array and shown as a dotted
            ' placeholder.
            If XCOORDZ(i) = "" Then
                x10 = "........| "
            Else
                x10 = CONVSTRMIL(XCOORDZ(i), NCDC).PadLeft(8) & " | "
            End If

            ' Column order is vertex, point, distance, radius, azimuth, E, N, H, then
            ' confrontante, matching the header built above.
            xx = x1 & x2 & x3 & x4 & x5 & x6 & x7 & x10 & x9
            LBPONTOS.Items.Add(xx)

        Next i

        If ILBP <> 0 Then LBPONTOS.SelectedIndex = ILBP

    End Sub

    ''' <summary>
    ''' Runs on every keystroke, writing into the slot of the currently selected row and rebuilding
    ''' the entire list.
    ''' </summary>
    Private Sub TXTPONTO_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTPONTO.TextChanged
        XPONTO(ILBP) = TXTPONTO.Text
        LBPONTOS_ATUALIZA()
    End Sub
    Private Sub TXTSITUACAO_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTSITUACAO.TextChanged
        XSITUACAO(ILBP) = TXTSITUACAO.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub TXTCOORDZ_TextChanged(sender As Object, e As EventArgs) Handles TXTCOORDZ.TextChanged
        XCOORDZ(ILBP) = TXTCOORDZ.Text
        LBPONTOS_ATUALIZA()
    End Sub


    Private Sub TXTCONFRONTANTE_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTCONFRONTANTE.TextChanged
        XCONFRONTA(ILBP) = TXTCONFRONTANTE.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub CMDNOVODADOS_Click(sender As Object, e As EventArgs) Handles CMDNOVODADOS.Click
        Call SUB_MEMORIAL_GR_VAR()

        VSXMEARQ = ""

        ' Passing False stops DeleteSubKeyTree from throwing when the key does not exist. The
        ' subtree is then recreated holding only these four values, with the file path emptied.
        Registry.CurrentUser.DeleteSubKeyTree(MGEREG, False)
        Registry.CurrentUser.CreateSubKey(MGEREG)
        K_MGEREG = Registry.CurrentUser.
            OpenSubKey(MGEREG, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MGEREG.SetValue("VSXMEARQ", VSXMEARQ, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXIDE", VSXIDE, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXIDEV", VSXIDEV, RegistryValueKind.String)
        K_MGEREG.SetValue("VSXDRV", VSXDRV, RegistryValueKind.String)
        K_MGEREG.Close()

        ' Reloads the working variables from the freshly reset registry key.
        Call SUB_MEMORIAL_LE_VAR()
        MsgBox("NOVOS DADOS COM SUCESSO!")
    End Sub

    Private Sub CMDABRIRDADOS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click

        ' Current values are saved before the dialog opens, so this happens even if the user
        ' cancels.
        Call SUB_MEMORIAL_GR_VAR()

        OpenFileDialog1.CheckFileExists = True
        ' Only sets the initial state of the read-only checkbox in the dialog.
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo de Memorial.."
        OpenFileDialog1.FileName = NOMEARQ
        OpenFileDialog1.DefaultExt = "MEM"
        OpenFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        NOMEARQ = OpenFileDialog1.FileName
        Me.Text = NOMEARQ
        VSXMEARQ = NOMEARQ

        Call LER_DADOSX()


    End Sub


    Private Sub CMDSALVARDADOS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
        SaveFileDialog1.Title = "Selecione Arquivo de Memorial..."
        SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
        SaveFileDialog1.FileName = NOMEARQ
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        NOMEARQ = SaveFileDialog1.FileName
        Me.Text = NOMEARQ
        VSXMEARQ = NOMEARQ

        ' Runs after VSXMEARQ is set, so it sees the newly chosen path.
        Call SUB_MEMORIAL_GR_VAR()
        Call SUB_GRAVARDADOSX()

    End Sub

    Private Sub CMDEDITDOC_Click(sender As Object, e As EventArgs) Handles CMDEDITDOC.Click
        ' Like the buttons below, this stores a distinct code in VIXTIPO, saves the variables and
        ' closes the form, leaving the requested action in that code.
        VIXTIPO = 11
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()

    End Sub

    Private Sub CMDEDITRTF_Click(sender As Object, e As EventArgs) Handles CMDEDITRTF.Click
        VIXTIPO = 12
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub


    Private Sub CMDSELECIONARPOLILINHA_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDSELECIONARPOLILINHA.Click
        VIXTIPO = 2
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDVIDEOAULAS_Click(sender As Object, e As EventArgs) Handles CMDVIDEOAULAS.Click
        VIXTIPO = 3
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub


    Private Sub CMDQUADROANALITICO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDQUADROANALITICO.Click
        VIXTIPO = 4
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDGERARMEMORIALDOC_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDGERARMEMORIALDOC.Click
        VIXTIPO = 51
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDGERARMEMORIALRTF_Click(sender As Object, e As EventArgs) Handles CMDGERARMEMORIALRTF.Click
        VIXTIPO = 52
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub


    Private Sub CMDINSERIRFORMATO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDINSERIRFORMATO.Click
        VIXTIPO = 6
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDIMPORTARPONTOS_Click(sender As Object, e As EventArgs) Handles CMDIMPORTARPONTOS.Click
        VIXTIPO = 71
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDEXPORTARPONTOS_Click(sender As Object, e As EventArgs) Handles CMDEXPORTARPONTOS.Click
        VIXTIPO = 72
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDSELECIONARLIMITES_Click(sender As Object, e As EventArgs) Handles CMDSELECIONARLIMITES.Click
        VIXTIPO = 8
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDEXPORTAXLS_Click(sender As Object, e As EventArgs)
        VIXTIPO = 9
        Call SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDSAIR_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDSAIR.Click

        ' When FLAGOK is false, the variables are not saved; only VIXTIPO = 0 is written to the
        ' registry key as a DWord.
        VIXTIPO = 0
        If FLAGOK = True Then
            Call SUB_MEMORIAL_GR_VAR()
        Else
            K_MGEREG = Registry.CurrentUser.OpenSubKey(MGEREG, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MGEREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
            K_MGEREG.Close()
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reads the first line as a header to pick a reader. "00**", "00**I", "00**G", "00**U" and
    ''' "00**GERAL" go to the new-format reader, and "00**INCRA" reads points only. Anything else
    ''' goes to the old-format reader with its first three characters removed, so "12 45" becomes
    ''' "45".
    ''' </summary>
    Private Sub LER_DADOSX()

        ' A missing file returns silently, with no message.
        If File.Exists(NOMEARQ) = False Then Exit Sub

        ' File number 2 stays open while the selected reader runs.
        FileOpen(2, NOMEARQ, OpenMode.Input)
        Try
            X01 = LineInput(2)

            If X01 = "00**" Or X01 = "00**I" Or X01 = "00**G" Or X01 = "00**U" Or X01 = "00**GERAL" Then
                If X01 = "00**" Or X01 = "00**I" Then MsgBox("ARQUIVO MEMORIAL INCRA")
                If X01 = "00**U" Then MsgBox("ARQUIVO MEMORIAL URBANO")
                LER_DADOSX_NOVO()

            Else
                If X01 = "00**INCRA" Then
                    MsgBox("ARQUIVO MEMORIAL INCRA. " & "SOMENTE PONTOS SERÃO LIDOS!")
                    LER_DADOSX_INCRA()
                Else
                    X01 = Mid(X01, 4)
                    LER_DADOSX_VELHO()
                End If

            End If

        Catch ex As Exception
            ' Any exception from the header read or the readers ends up here, and the file is
            ' still closed below.
            MessageBox.Show("*** NÃO FOI POSSIVEL LER O ARQUIVO. ***", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        FileClose(2)

    End Sub

End Class
