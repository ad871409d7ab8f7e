' Lets the user review and edit a closed ring of survey vertices in a grid, working directly on
' the caller's parallel string arrays. The constructor keeps references to those arrays, builds
' the window, and loads one row per vertex except the last array entry, which repeats the first.
' The grid has its own scrolling turned off and is sized to its full content inside a clipping
' panel, so the separate hbar and vbar scroll it by moving it to negative offsets. MedirConteudo
' must run before AjustaRolagem whenever sizes change. On save every PONTO must match the pattern;
' then the editable columns are written back, the closing entry is copied from the first, and
' Confirmado and DialogResult report the outcome.
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class FormEDITARVERTICES : Inherits Form

    ''' <summary>
    ''' Parallel arrays, one per column, where index i in each describes the same vertex. When nPT
    ''' is 2 or more they must hold at least nPT entries, since saving writes index nPT - 1.
    ''' </summary>
    Private aVERT, aPONTO, aDIST, aAZ, aCX, aCY, aCZ As String()
    Private aSGX, aSGY, aSGZ As String()
    Private aMETPOS, aTIPLIM, aCNS, aMATR, aCONFRO As String()
    Private aSIT As String()
    ''' <summary>
    ''' Count of entries in each array, including the final entry that closes the ring; the grid
    ''' shows nPT - 1 rows, so a value of 1 or less gives an empty grid.
    ''' </summary>
    Private nPT As Integer
    ''' <summary>
    ''' Kept without its own scrollbars; it is moved inside pnlClip by hbar and vbar.
    ''' </summary>
    Private WithEvents grd        As DataGridView
    Private WithEvents pnlClip    As Panel
    Private WithEvents hbar       As HScrollBar
    Private WithEvents vbar       As VScrollBar
    Private pnlGrid    As Panel
    Private WithEvents btnOK      As Button
    Private WithEvents btnVoltar  As Button
    Private WithEvents pnlBase    As Panel
    Private tip As ToolTip
    ''' <summary>
    ''' Set True only by a successful save, so the caller can read it after the dialog closes.
    ''' </summary>
    Public Confirmado As Boolean = False
    ''' <summary>
    ''' Full pixel size of the grid, computed by MedirConteudo and used by AjustaRolagem to size the
    ''' scrollbars.
    ''' </summary>
    Private contentW As Integer = 0, contentH As Integer = 0
    ''' <summary>
    ''' Column indices that follow the order of the AddCol calls in MontarTela, so adding or moving
    ''' a column means updating both places.
    ''' </summary>
    Private Const C_VERT = 0, C_PONTO = 1, C_DIST = 2, C_AZ = 3
    Private Const C_CX = 4, C_CY = 5, C_CZ = 6
    Private Const C_SGX = 7, C_SGY = 8, C_SGZ = 9
    Private Const C_MPOS = 10, C_TLIM = 11, C_CNS = 12, C_MATR = 13, C_CONF = 14

    Public Sub New(
    ByVal vVERT() As String, ByVal vPONTO() As String, ByVal vDIST() As String,
    ByVal vAZ() As String, ByVal vCX() As String, ByVal vCY() As String, ByVal vCZ() As String,
    ByVal vSGX() As String, ByVal vSGY() As String, ByVal vSGZ() As String,
    ByVal vMETPOS() As String, ByVal vTIPLIM() As String, ByVal vCNS() As String,
    ByVal vMATR() As String, ByVal vCONFRO() As String,
    ByVal vSIT() As String, ByVal vNPT As Integer)
        MyBase.New()
        ' Arrays are reference types, so these fields point to the caller's arrays and the writes
        ' in btnOK_Click are seen by the caller.
        aVERT  = vVERT   : aPONTO   = vPONTO   : aDIST   = vDIST
        aAZ    = vAZ     : aCX      = vCX      : aCY     = vCY     : aCZ = vCZ
        aSGX   = vSGX    : aSGY     = vSGY     : aSGZ    = vSGZ
        aMETPOS = vMETPOS : aTIPLIM = vTIPLIM
        aCNS   = vCNS    : aMATR    = vMATR    : aCONFRO = vCONFRO
        aSIT   = vSIT    : nPT      = vNPT
        ' MontarTela must run first because CarregarGrid adds rows to the grid it creates.
        MontarTela()
        CarregarGrid()
    End Sub

    Private Sub MontarTela()
        Me.SuspendLayout()
        Me.Text = "EDITAR VÉRTICES"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox = False : Me.MaximizeBox = True
        Me.ShowInTaskbar = False : Me.KeyPreview = True
        Me.ClientSize = New Size(1560, 620) : Me.MinimumSize = New Size(780, 440)

        tip = New ToolTip()

        pnlBase   = New Panel
        With pnlBase : .Dock = DockStyle.Bottom : .Height = 62 : End With
        btnVoltar = New Button
        With btnVoltar
            .Text = "SAIR SEM SALVAR" : .Size = New Size(210, 44)
            .Font = New Font("Segoe UI", 11, FontStyle.Bold) : .Anchor = AnchorStyles.Bottom
        End With
        tip.SetToolTip(btnVoltar, "Sair sem aplicar as alterações")

        btnOK     = New Button
        With btnOK
            .Text = "SALVAR E VOLTAR" : .Size = New Size(210, 44)
            .Font = New Font("Segoe UI", 11, FontStyle.Bold) : .Anchor = AnchorStyles.Bottom
        End With
        tip.SetToolTip(btnOK, "Salvar as alterações e voltar")

        pnlBase.Controls.Add(btnOK)
        pnlBase.Controls.Add(btnVoltar)

        ' pnlBase docks to the bottom and pnlGrid fills the rest; inside pnlGrid the bars dock to
        ' its edges and pnlClip fills what remains, clipping the oversized grid.
        pnlGrid = New Panel : pnlGrid.Dock = DockStyle.Fill
        hbar       = New HScrollBar : hbar.Dock = DockStyle.Bottom : hbar.Minimum = 0 : hbar.SmallChange = 40
        vbar       = New VScrollBar : vbar.Dock = DockStyle.Right  : vbar.Minimum = 0 : vbar.SmallChange = 30
        pnlClip    = New Panel : pnlClip.Dock = DockStyle.Fill : pnlClip.BackColor = SystemColors.Window

        grd = New DataGridView()
        grd.Location = New Point(0, 0)
        grd.AllowUserToAddRows = False : grd.AllowUserToDeleteRows = False : grd.AllowUserToResizeRows = False
        grd.RowHeadersWidth = 48 : grd.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        grd.SelectionMode = DataGridViewSelectionMode.CellSelect : grd.MultiSelect = False
        grd.Font = New Font("Segoe UI", 10F) : grd.BackgroundColor = SystemColors.Window
        ' Built-in scrolling and column autosizing are off so the grid's size equals its content
        ' and scrolling is done by moving the control.
        grd.ScrollBars = ScrollBars.None : grd.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        grd.RowTemplate.Height = 30
        grd.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grd.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        grd.ColumnHeadersHeight = 40
        grd.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
        grd.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grd.EnableHeadersVisualStyles = True

        ' Column order matches the C_ constants: the unlabelled first column holds the aVERT
        ' values, and the PONTO values sit under the VÉRTICE heading. The five read-only columns
        ' are never written back on save.
        AddCol("",             72,  False)
        AddCol("VÉRTICE",     120,  True)
        AddCol("DIST",         92,  False)
        AddCol("AZMT",        110,  False)
        AddCol("UTM X",       112,  False)
        AddCol("UTM Y",       122,  False)
        AddCol("ALT",         100,  True)
        AddCol("SGM X",        72,  True)
        AddCol("SGM Y",        72,  True)
        AddCol("SGM Z",        72,  True)
        AddCol("M.P.",         62,  True)
        AddCol("T.L.",         62,  True)
        AddCol("CNS",          92,  True)
        AddCol("MATR.",        92,  True)
        AddCol("CONFRONTANTE",220,  True)

        pnlClip.Controls.Add(grd)
        pnlGrid.Controls.Add(pnlClip)
        pnlGrid.Controls.Add(hbar)
        pnlGrid.Controls.Add(vbar)

        Me.Controls.Add(pnlGrid)
        Me.Controls.Add(pnlBase)

        ' Esc triggers btnVoltar, which discards the changes.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnVoltar

        PosBotoes()
        Me.ResumeLayout(False)
    End Sub

    Private Function AddCol(ByVal hdr As String, ByVal w As Integer,
                            ByVal editavel As Boolean) As DataGridViewTextBoxColumn
        ' Sorting is off on every column because rows are saved back by position, so the row order
        ' must stay the array order.
        Dim c As New DataGridViewTextBoxColumn()
        c.HeaderText = hdr : c.Width = w : c.SortMode = DataGridViewColumnSortMode.NotSortable
        If Not editavel Then
            c.ReadOnly = True
            c.DefaultCellStyle.BackColor = Color.Gainsboro
            c.DefaultCellStyle.ForeColor = Color.DimGray
        End If
        grd.Columns.Add(c)
        Return c
    End Function

    ''' <summary>
    ''' Width is the row header plus every column width, and height is the header plus every row
    ''' height, with 2 px added to each for the border. With the initial columns the width is 48 +
    ''' 1472 + 2 = 1522 px; ten 30 px rows give a height of 40 + 300 + 2 = 342 px.
    ''' </summary>
    Private Sub MedirConteudo()
        If grd Is Nothing Then Return
        Dim w, h As Integer
        w = grd.RowHeadersWidth
        For Each col As DataGridViewColumn In grd.Columns : w += col.Width : Next
        h = grd.ColumnHeadersHeight
        For Each row As DataGridViewRow In grd.Rows : h += row.Height : Next
        contentW = w + 2 : contentH = h + 2
        Me.grd.Size = New Size(contentW, contentH)
    End Sub

    ''' <summary>
    ''' Keeps each bar's visible span equal to the panel size and its Maximum equal to the content
    ''' size, then clamps the value so the grid cannot scroll past its end. Example: content 1522 px
    ''' wide in a 1000 px panel enables hbar with LargeChange 1000 and Maximum 1522, and any value
    ''' above 522 is cut back to 522. When the content fits, the bar is disabled and reset to 0. The
    ''' 20 px floor keeps LargeChange positive while the panel is collapsed.
    ''' </summary>
    Private Sub AjustaRolagem()
        If pnlClip Is Nothing OrElse grd Is Nothing OrElse
           hbar Is Nothing OrElse vbar Is Nothing Then Return
        Dim cW As Integer = pnlClip.ClientSize.Width
        Dim cH As Integer = pnlClip.ClientSize.Height
        If cW < 20 Then cW = 20
        If cH < 20 Then cH = 20
        If contentW > cW Then
            hbar.Enabled = True : hbar.LargeChange = cW : hbar.Maximum = contentW
            Dim maxV As Integer = contentW - cW
            If hbar.Value > maxV Then hbar.Value = maxV
        Else
            hbar.Enabled = False : hbar.Value = 0
        End If
        If contentH > cH Then
            vbar.Enabled = True : vbar.LargeChange = cH : vbar.Maximum = contentH
            Dim maxV As Integer = contentH - cH
            If vbar.Value > maxV Then vbar.Value = maxV
        Else
            vbar.Enabled = False : vbar.Value = 0
        End If
        ' Negative offsets shift the grid up and left, so the part scrolled past is hidden outside
        ' pnlClip.
        grd.Left = -hbar.Value
        grd.Top  = -vbar.Value
    End Sub

    Private Sub hbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) _
        Handles hbar.Scroll
        grd.Left = -hbar.Value
    End Sub
    Private Sub vbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) _
        Handles vbar.Scroll
        grd.Top = -vbar.Value
    End Sub
    Private Sub pnlClip_Resize(ByVal sender As Object, ByVal e As EventArgs) _
        Handles pnlClip.Resize
        AjustaRolagem()
    End Sub
    ''' <summary>
    ''' A column width change alters the content width, so the content is remeasured before the bars
    ''' are adjusted.
    ''' </summary>
    Private Sub grd_ColumnWidthChanged(ByVal sender As Object,
            ByVal e As DataGridViewColumnEventArgs) Handles grd.ColumnWidthChanged
        MedirConteudo() : AjustaRolagem()
    End Sub
    ''' <summary>
    ''' One notch (Delta 120) moves three rows, which is 90 px with 30 px rows, and a positive Delta
    ''' scrolls up. Example: Value 200 and Delta -240 give 200 + 180 = 380, which is then clamped
    ''' between 0 and Maximum - LargeChange + 1. Because of integer division, a Delta smaller than
    ''' 120 in size does not move the grid.
    ''' </summary>
    Private Sub grd_MouseWheel(ByVal sender As Object,
            ByVal e As MouseEventArgs) Handles grd.MouseWheel
        If Not vbar.Enabled Then Return
        Dim step_ As Integer = grd.RowTemplate.Height * 3
        Dim esp As Integer = vbar.Value - ((e.Delta \ 120) * step_)
        Dim maxV As Integer = vbar.Maximum - vbar.LargeChange + 1
        If maxV < 0 Then maxV = 0
        If esp < 0 Then esp = 0
        If esp > maxV Then esp = maxV
        vbar.Value = esp : grd.Top = -vbar.Value
    End Sub

    Private Sub PosBotoes()
        If pnlBase Is Nothing OrElse btnVoltar Is Nothing OrElse btnOK Is Nothing Then Return
        ' The gap between the buttons is 14 px. Two 210 px buttons span 434
        ' px, are centred, and start no closer than 8 px to the left edge.
        Dim espc As Integer = 14
        Dim total As Integer = btnOK.Width + espc + btnVoltar.Width
        Dim inicio As Integer = (pnlBase.ClientSize.Width - total) \ 2
        If inicio < 8 Then inicio = 8
        btnOK.Location     = New Point(inicio, 9)
        btnVoltar.Location = New Point(btnOK.Right + espc, 9)
    End Sub
    Private Sub pnlBase_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlBase.Resize
        PosBotoes()
    End Sub

    ''' <summary>
    ''' Sizes are remeasured here because the final client size is known only once the form is
    ''' shown. The first row's PONTO cell then opens for editing with its text selected; a failure
    ''' there is ignored, and the grid is left without an active edit.
    ''' </summary>
    Private Sub FormEDITARVERTICES_Shown(ByVal sender As Object, ByVal e As EventArgs) _
            Handles Me.Shown
        PosBotoes() : MedirConteudo() : AjustaRolagem()
        If grd.Rows.Count > 0 Then
            Try
                grd.CurrentCell = grd.Rows(0).Cells(C_PONTO)
                grd.BeginEdit(True)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Row i shows array index i for i from 0 to nPT - 2; the last entry is not shown because
    ''' saving rebuilds it from row 0. Each PONTO is validated here, so invalid values are marked as
    ''' soon as the form opens.
    ''' </summary>
    Private Sub CarregarGrid()
        grd.Rows.Clear()
        Dim i As Integer
        For i = 0 To nPT - 2
            grd.Rows.Add(
                aVERT(i), aPONTO(i), aDIST(i), aAZ(i),
                aCX(i), aCY(i), aCZ(i),
                aSGX(i), aSGY(i), aSGZ(i),
                aMETPOS(i), aTIPLIM(i),
                aCNS(i), aMATR(i), aCONFRO(i))
        Next
        For i = 0 To grd.Rows.Count - 1
            grd.Rows(i).HeaderCell.Value = CStr(i + 1)
            AtualizaErroPonto(i)
        Next
        MedirConteudo()
    End Sub

    ''' <summary>
    ''' An empty cell comes back as an empty string, so callers can Trim or match the result without
    ''' a null check.
    ''' </summary>
    Private Function CV(ByVal r As DataGridViewRow, ByVal c As Integer) As String
        Dim v As Object = r.Cells(c).Value
        If v Is Nothing Then Return "" Else Return CStr(v)
    End Function

    Private Function PontoValido(ByVal s As String) As Boolean
        If s Is Nothing Then Return False
        ' The value is trimmed before matching, and the trimmed text is what gets saved. Y
        ' must be an uppercase M, P, V or X. Examples: "A2T-M-M798" passes and "ABCDE-M-1" fails
        ' (the prefix is over 4 characters).
        Return Regex.IsMatch(s.Trim(), "^([A-Za-z0-9]{1,4}-)?[MPVX]-[A-Za-z0-9]{1,7}$")
    End Function

    ''' <summary>
    ''' Setting ErrorText shows the grid's error icon and tooltip on the cell, and clearing it
    ''' removes them.
    ''' </summary>
    Private Sub AtualizaErroPonto(ByVal row As Integer)
        Dim cel As DataGridViewCell = grd.Rows(row).Cells(C_PONTO)
        Dim val As String = ""
        If cel.Value IsNot Nothing Then val = CStr(cel.Value)
        If PontoValido(val) Then
            cel.ErrorText = ""
        Else
            cel.ErrorText = "PONTO invalido. Padrao: XXXX-Y-NNNNNNN  ou  Y-NNNNNNN" & _
                            "   (Y = M, P, V ou X; NNNNNNN = ate 7 numeros e/ou letras)"
        End If
    End Sub

    ''' <summary>
    ''' Only PONTO edits are rechecked, because the other columns have no validation.
    ''' </summary>
    Private Sub grd_CellEndEdit(ByVal sender As Object,
                                ByVal e As DataGridViewCellEventArgs) Handles grd.CellEndEdit
        If e.ColumnIndex = C_PONTO AndAlso e.RowIndex >= 0 Then
            AtualizaErroPonto(e.RowIndex)
        End If
    End Sub


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles btnOK.Click
        ' Commits any cell still being edited, so its typed text is included in the check; an
        ' exception while committing is ignored.
        Try : grd.EndEdit() : Catch : End Try
        Dim msgs As New System.Text.StringBuilder
        Dim pontoInvalId As Integer = -1
        Dim r, i As Integer
        Dim dr As DataGridViewRow
        ' Every row is checked, not just up to the first failure, so the message lists all bad
        ' lines with 1-based numbers that match the row headers.
        For r = 0 To nPT - 2
            Dim v As String = CV(grd.Rows(r), C_PONTO)
            If Not PontoValido(v) Then
                If pontoInvalId < 0 Then pontoInvalId = r
                msgs.AppendLine("   Linha " & CStr(r + 1) & ":  " & v)
                AtualizaErroPonto(r)
            End If
        Next
        If pontoInvalId >= 0 Then
            MessageBox.Show( _
                "Coluna PONTO com formato invalido:" & vbCrLf & vbCrLf &
                msgs.ToString() & vbCrLf &
                "Padroes aceitos:" & vbCrLf &
                "   XXXX-Y-NNNNNNN   (com prefixo)" & vbCrLf &
                "   Y-NNNNNNN        (sem prefixo)" & vbCrLf & vbCrLf &
                "   XXXX = ate 4 caracteres (opcional)" & vbCrLf &
                "   Y = M, P, V ou X" & vbCrLf &
                "   NNNNNNN = sequencial, ate 7 numeros e/ou letras" & vbCrLf & vbCrLf &
                "   Exemplos: CZWI-M-000640   A2T-M-M798   M-0146",
                "PONTO invalido",
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Scrolls so that the first bad row reaches the top. Its offset is the header height
            ' plus the heights of the rows above it; for example, index 4 gives 40 + 4 × 30 = 160
            ' px, clamped to the highest reachable value. The Return after this block leaves the
            ' form open and the arrays untouched.
            Try
                Dim esp As Integer = 0
                If vbar.Enabled Then
                    esp = grd.ColumnHeadersHeight
                    For k As Integer = 0 To pontoInvalId - 1 : esp += grd.Rows(k).Height : Next
                    Dim maxV As Integer = vbar.Maximum - vbar.LargeChange + 1
                    If maxV < 0 Then maxV = 0
                    If esp > maxV Then esp = maxV
                End If
                vbar.Value = esp : grd.Top = -vbar.Value
                grd.CurrentCell = grd.Rows(pontoInvalId).Cells(C_PONTO)
            Catch : End Try
            Return
        End If
        ' Only the trimmed PONTO and the editable columns are written back; the vertex, DIST,
        ' AZMT, UTM X and UTM Y arrays keep their values.
        For i = 0 To nPT - 2
            dr = grd.Rows(i)
            aPONTO(i)   = CV(dr, C_PONTO).Trim()
            aCZ(i)      = CV(dr, C_CZ)
            aSGX(i)     = CV(dr, C_SGX)
            aSGY(i)     = CV(dr, C_SGY)
            aSGZ(i)     = CV(dr, C_SGZ)
            aMETPOS(i)  = CV(dr, C_MPOS)
            aTIPLIM(i)  = CV(dr, C_TLIM)
            aCNS(i)     = CV(dr, C_CNS)
            aMATR(i)    = CV(dr, C_MATR)
            aCONFRO(i)  = CV(dr, C_CONF)
        Next
        ' The entry at nPT - 1 closes the ring, so it is rebuilt from row 0 to match any change
        ' the user made there.
        If nPT >= 2 Then
            Dim li As Integer = nPT - 1
            aPONTO(li)  = aPONTO(0)
            aCZ(li)     = aCZ(0)
            aSGX(li)    = aSGX(0)
            aSGY(li)    = aSGY(0)
            aSGZ(li)    = aSGZ(0)
            aMETPOS(li) = aMETPOS(0)
            aTIPLIM(li) = aTIPLIM(0)
            aCNS(li)    = aCNS(0)
            aMATR(li)   = aMATR(0)
            aCONFRO(li) = aCONFRO(0)
        End If
        ' Confirmado and DialogResult.OK are set only after every write, so a caller that sees OK
        ' finds the arrays already updated.
        Confirmado = True : Me.DialogResult = DialogResult.OK : Me.Close()
    End Sub

    Private Sub btnVoltar_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles btnVoltar.Click
        ' Edits stay only in the grid until a save, so leaving here keeps every array as it was.
        Confirmado = False : Me.DialogResult = DialogResult.Cancel : Me.Close()
    End Sub

End Class
