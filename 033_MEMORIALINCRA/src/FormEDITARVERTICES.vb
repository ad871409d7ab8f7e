' Shows a modal grid for correcting per-vertex data held in parallel string arrays that the caller
' passes in and later reads back. The constructor builds the controls and fills one grid row per
' perimeter vertex, leaving out the closing vertex; grid row i always maps to array index i. The
' grid is sized to its full content and moved inside a clipping panel by two external scrollbars.
' On SALVAR E VOLTAR every PONTO value is checked against a pattern. Edits are copied back only
' when all of them pass, the first vertex is copied onto the closing one, and Confirmado is set.
Option Explicit On 

Imports System.Text.RegularExpressions
Imports System.Text

''' <summary>
''' Popup editar vertices: permite corrigir os dados dos vertices e validar os valores da coluna PONTO.
''' </summary>

Public Class FormEDITARVERTICES

    ''' <summary>
    ''' Parallel arrays indexed by vertex. The constructor stores the caller's array references
    ''' rather than copies, so the writes in btnOK_Click change the caller's arrays directly.
    ''' </summary>
    Dim aVERT() As String, aPONTO() As String, aDIST() As String, aAZ() As String, aCX() As String, aCY() As String, aCZ() As String
    Dim aSGX() As String, aSGY() As String, aSGZ() As String, aMETPOS() As String, aTIPLIM() As String, aCNS() As String, aMATR() As String, aCONFRO() As String, aSIT() As String
    ''' <summary>
    ''' Vertex count including the closing vertex, which is the last index (nPT - 1). The grid shows
    ''' only indices 0 to nPT - 2.
    ''' </summary>
    Dim nPT As Integer

    ' "Confirmado" = true somente se o usuario clicou SALVAR E VOLTAR (e nao cancelou)
    Public Confirmado As Boolean = False

    ''' <summary>
    ''' Full pixel size of the grid, computed by MedirConteudo and used by AjustaRolagem to decide
    ''' whether each scrollbar is needed.
    ''' </summary>
    Dim contentW As Integer = 0
    Dim contentH As Integer = 0

    ' Indices das colunas (mesma logica de disposicao do FormEDITARMEMORIAL)
    Const C_VERT As Integer = 0
    Const C_PONTO As Integer = 1
    Const C_DIST As Integer = 2
    Const C_AZ As Integer = 3
    Const C_CX As Integer = 4
    Const C_CY As Integer = 5
    Const C_CZ As Integer = 6
    Const C_SGX As Integer = 7
    Const C_SGY As Integer = 8
    Const C_SGZ As Integer = 9
    Const C_MPOS As Integer = 10
    Const C_TLIM As Integer = 11
    Const C_CNS As Integer = 12
    Const C_MATR As Integer = 13
    Const C_CONF As Integer = 14

    ''' <summary>
    ''' MontarTela must run before CarregarGrid, because CarregarGrid adds rows to the grid that
    ''' MontarTela creates.
    ''' </summary>
    Public Sub New( _
            ByVal vVERT() As String, ByVal vPONTO() As String, ByVal vDIST() As String, ByVal vAZ() As String, _
            ByVal vCX() As String, ByVal vCY() As String, ByVal vCZ() As String, _
            ByVal vSGX() As String, ByVal vSGY() As String, ByVal vSGZ() As String, _
            ByVal vMETPOS() As String, ByVal vTIPLIM() As String, ByVal vCNS() As String, _
            ByVal vMATR() As String, ByVal vCONFRO() As String, ByVal vSIT() As String, ByVal vNPT As Integer)
        aVERT = vVERT : aPONTO = vPONTO : aDIST = vDIST : aAZ = vAZ
        aCX = vCX : aCY = vCY : aCZ = vCZ
        aSGX = vSGX : aSGY = vSGY : aSGZ = vSGZ
        aMETPOS = vMETPOS : aTIPLIM = vTIPLIM : aCNS = vCNS : aMATR = vMATR : aCONFRO = vCONFRO
        aSIT = vSIT
        nPT = vNPT

        MontarTela()
        CarregarGrid()
    End Sub

    Private Sub MontarTela()
        Me.SuspendLayout()

        Me.Text = "EDITAR VÉRTICES"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.MaximizeBox = True
        Me.ShowInTaskbar = False
        Me.KeyPreview = True

        ' The default width holds the whole grid (1520 of column and row-header widths plus 2 =
        ' 1522), so the horizontal bar starts disabled.
        Me.ClientSize = New Size(1560, 620)
        Me.MinimumSize = New Size(780, 440)

        Me.tip = New ToolTip

        ' ---------- Rodape com os botoes ----------
        Me.pnlBase = New Panel
        Me.pnlBase.Dock = DockStyle.Bottom
        Me.pnlBase.Height = 62

        Me.btnVoltar = New Button
        Me.btnVoltar.Text = "SAIR SEM SALVAR"
        Me.btnVoltar.Size = New Size(210, 44)
        Me.btnVoltar.Font = New Font("Segoe UI", 11, FontStyle.Bold)
        Me.btnVoltar.Anchor = AnchorStyles.Bottom
        Me.tip.SetToolTip(Me.btnVoltar, "Sair sem aplicar as alterações")

        Me.btnOK = New Button
        Me.btnOK.Text = "SALVAR E VOLTAR"
        Me.btnOK.Size = New Size(210, 44)
        Me.btnOK.Font = New Font("Segoe UI", 11, FontStyle.Bold)
        Me.btnOK.Anchor = AnchorStyles.Bottom
        Me.tip.SetToolTip(Me.btnOK, "Salvar as alterações e voltar")

        Me.pnlBase.Controls.Add(Me.btnOK)
        Me.pnlBase.Controls.Add(Me.btnVoltar)

        ' ---------- Area da grade (Fill) ----------
        Me.pnlGrid = New Panel
        Me.pnlGrid.Dock = DockStyle.Fill

        ' The grid's own scrollbars are turned off further down. These bars move the grid instead
        ' by setting negative Left and Top values inside pnlClip.
        Me.hbar = New HScrollBar
        Me.hbar.Dock = DockStyle.Bottom
        Me.hbar.Minimum = 0
        Me.hbar.SmallChange = 40

        Me.vbar = New VScrollBar
        Me.vbar.Dock = DockStyle.Right
        Me.vbar.Minimum = 0
        Me.vbar.SmallChange = 30

        Me.pnlClip = New Panel
        Me.pnlClip.Dock = DockStyle.Fill
        Me.pnlClip.BackColor = SystemColors.Window

        Me.grd = New DataGridView
        Me.grd.Location = New Point(0, 0)
        Me.grd.AllowUserToAddRows = False
        Me.grd.AllowUserToDeleteRows = False
        Me.grd.AllowUserToResizeRows = False
        Me.grd.RowHeadersWidth = 48
        Me.grd.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.grd.SelectionMode = DataGridViewSelectionMode.CellSelect
        Me.grd.MultiSelect = False
        Me.grd.Font = New Font("Segoe UI", 10)
        Me.grd.BackgroundColor = SystemColors.Window
        ' The grid is sized to its content by MedirConteudo, so its internal scrolling is never
        ' used and all scrolling goes through hbar and vbar.
        Me.grd.ScrollBars = ScrollBars.None
        Me.grd.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.grd.RowTemplate.Height = 30
        Me.grd.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Me.grd.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grd.ColumnHeadersHeight = 40
        Me.grd.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10.5, FontStyle.Bold)
        Me.grd.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Me.grd.EnableHeadersVisualStyles = True

        ' Colunas: VERT, DIST, AZMT e UTM X/Y ficam travadas apenas para visualizacao; as demais sao editaveis
        AddCol("", 72, False)             ' VERT (numero da linha do PERIMETRO)
        AddCol("VÉRTICE", 120, True)    ' PONTO (entrada editavel)
        AddCol("DIST", 92, False)
        AddCol("AZMT", 110, False)
        AddCol("UTM X", 112, False)
        AddCol("UTM Y", 122, False)
        AddCol("ALT", 100, True)
        AddCol("SGM X", 72, True)
        AddCol("SGM Y", 72, True)
        AddCol("SGM Z", 72, True)
        AddCol("M.P.", 62, True)
        AddCol("T.L.", 62, True)
        AddCol("CNS", 92, True)
        AddCol("MATR.", 92, True)
        AddCol("CONFRONTANTE", 220, True)

        ' pnlClip is added before the bars and docks last, so the Fill panel gets only the area
        ' the two docked bars leave free.
        Me.pnlClip.Controls.Add(Me.grd)
        Me.pnlGrid.Controls.Add(Me.pnlClip)
        Me.pnlGrid.Controls.Add(Me.hbar)
        Me.pnlGrid.Controls.Add(Me.vbar)

        ' Adiciona area da grade e rodape
        Me.Controls.Add(Me.pnlGrid)
        Me.Controls.Add(Me.pnlBase)

        ' Enter clicks btnOK and Esc clicks btnVoltar, so both keys go through the same handlers
        ' as the buttons.
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnVoltar

        PosBotoes()

        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Read-only columns get a gray style so locked cells look different from editable ones.
    ''' Sorting is disabled in every column so row order stays the same as array order.
    ''' </summary>
    Private Function AddCol(ByVal hdr As String, ByVal w As Integer, ByVal editavel As Boolean) As DataGridViewTextBoxColumn
        Dim c As New DataGridViewTextBoxColumn
        c.HeaderText = hdr
        c.Width = w
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        If Not editavel Then
            c.ReadOnly = True
            c.DefaultCellStyle.BackColor = Color.Gainsboro
            c.DefaultCellStyle.ForeColor = Color.DimGray
        End If
        Me.grd.Columns.Add(c)
        Return c
    End Function

#Region "#ROLAGEM_DINAMICA"
    ''' <summary>
    ''' Sums the row-header width and all column widths, plus the header height and all row heights,
    ''' with 2 pixels added for borders. Example with 10 rows: width 48 + 1472 + 2 = 1522 and height
    ''' 40 + 10 × 30 + 2 = 342. This must run again after rows or column widths change.
    ''' </summary>
    Private Sub MedirConteudo()
        If Me.grd Is Nothing Then Exit Sub
        Dim lw As Integer = Me.grd.RowHeadersWidth
        Dim col As DataGridViewColumn
        For Each col In Me.grd.Columns
            lw += col.Width
        Next
        Dim lh As Integer = Me.grd.ColumnHeadersHeight
        Dim m As DataGridViewRow
        For Each m In Me.grd.Rows
            lh += m.Height
        Next
        Me.contentW = lw + 2
        Me.contentH = lh + 2
        Me.grd.Size = New Size(contentW, contentH)
    End Sub

    ''' <summary>
    ''' A scrollbar is enabled only when the content is larger than the visible area. Example:
    ''' contentH 342 and ch 300 gives LargeChange 300, Maximum 342 and Value clamped to at most 42.
    ''' The visible size is held to at least 20 so a collapsed panel still gets sane values.
    ''' </summary>
    Private Sub AjustaRolagem()
        If Me.pnlClip Is Nothing OrElse Me.grd Is Nothing OrElse Me.hbar Is Nothing OrElse Me.vbar Is Nothing Then Exit Sub
        Dim cw As Integer = Me.pnlClip.ClientSize.Width
        Dim ch As Integer = Me.pnlClip.ClientSize.Height
        If cw < 20 Then cw = 20
        If ch < 20 Then ch = 20

        If contentW > cw Then
            Me.hbar.Enabled = True
            Me.hbar.LargeChange = cw
            Me.hbar.Maximum = contentW
            Dim mx As Integer = contentW - cw
            If Me.hbar.Value > mx Then Me.hbar.Value = mx
        Else
            Me.hbar.Enabled = False
            Me.hbar.Value = 0
        End If

        If contentH > ch Then
            Me.vbar.Enabled = True
            Me.vbar.LargeChange = ch
            Me.vbar.Maximum = contentH
            Dim my As Integer = contentH - ch
            If Me.vbar.Value > my Then Me.vbar.Value = my
        Else
            Me.vbar.Enabled = False
            Me.vbar.Value = 0
        End If

        ' Negative offsets slide the oversized grid under pnlClip, which hides everything outside
        ' its bounds.
        Me.grd.Left = -Me.hbar.Value
        Me.grd.Top = -Me.vbar.Value
    End Sub

    Private Sub hbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles hbar.Scroll
        Me.grd.Left = -Me.hbar.Value
    End Sub

    Private Sub vbar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles vbar.Scroll
        Me.grd.Top = -Me.vbar.Value
    End Sub

    Private Sub pnlClip_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlClip.Resize
        AjustaRolagem()
    End Sub

    ''' <summary>
    ''' Column resizing changes the content width, so the size is measured again before the bars are
    ''' recalculated.
    ''' </summary>
    Private Sub grd_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles grd.ColumnWidthChanged
        MedirConteudo()
        AjustaRolagem()
    End Sub

    Private Sub grd_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grd.MouseWheel
        If Not Me.vbar.Enabled Then Exit Sub
        ' Each wheel notch (Delta 120) moves three row heights, 90 pixels. A negative Delta
        ' scrolls down. A partial Delta under 120 divides to 0 and does not move.
        Dim lin As Integer = 3 * Me.grd.RowTemplate.Height
        Dim v As Integer = Me.vbar.Value - (e.Delta \ 120) * lin
        ' This is the highest Value the scrollbar accepts through user interaction. Example:
        ' Maximum 342 and LargeChange 300 give 43.
        Dim mx As Integer = Me.vbar.Maximum - Me.vbar.LargeChange + 1
        If mx < 0 Then mx = 0
        If v < 0 Then v = 0
        If v > mx Then v = mx
        Me.vbar.Value = v
        Me.grd.Top = -Me.vbar.Value
    End Sub

    ''' <summary>
    ''' Centers the two buttons with a 14-pixel gap. Example: panel width 1560 and total width 434
    ''' put btnOK at x 563 and btnVoltar at 787. If the panel is narrower than the buttons, the left
    ''' edge stays at 8.
    ''' </summary>
    Private Sub PosBotoes()
        If Me.pnlBase Is Nothing OrElse Me.btnVoltar Is Nothing OrElse Me.btnOK Is Nothing Then Exit Sub
        Dim g As Integer = 14
        Dim tot As Integer = Me.btnOK.Width + g + Me.btnVoltar.Width
        Dim ini As Integer = (Me.pnlBase.ClientSize.Width - tot) \ 2
        If ini < 8 Then ini = 8
        Me.btnOK.Location = New Point(ini, 9)
        Me.btnVoltar.Location = New Point(Me.btnOK.Right + g, 9)
    End Sub

    Private Sub pnlBase_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlBase.Resize
        PosBotoes()
    End Sub

    ''' <summary>
    ''' The sizes are only final once the form is visible, so the buttons, grid size and bars are
    ''' recalculated here.
    ''' </summary>
    Private Sub FormEDITARVERTICES_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        PosBotoes()
        MedirConteudo()
        AjustaRolagem()

        ' Ja deixa a primeira linha em modo de entrada para ja poder corrigir um PONTO na coluna PONTO
        If Me.grd.Rows.Count > 0 Then
            Try
                Me.grd.CurrentCell = Me.grd.Rows(0).Cells(C_PONTO)
                ' Passing True selects the existing text, so typing replaces it. Any failure to
                ' enter edit mode is ignored.
                Me.grd.BeginEdit(True)
            Catch
            End Try
        End If
    End Sub
#End Region

    Private Sub CarregarGrid()
        Me.grd.Rows.Clear()
        ' Apenas as linhas de PERIMETRO (1) ate N (N-1 sao as coordenadas publicadas); excluimos o fechamento N
        Dim i As Integer
        ' Row i takes index i of every array, which is why btnOK_Click can write row i straight
        ' back to index i.
        For i = 0 To nPT - 2
            Me.grd.Rows.Add(New Object() {aVERT(i), aPONTO(i), aDIST(i), aAZ(i), aCX(i), aCY(i), aCZ(i), aSGX(i), aSGY(i), aSGZ(i), aMETPOS(i), aTIPLIM(i), aCNS(i), aMATR(i), aCONFRO(i)})
        Next
        For i = 0 To Me.grd.Rows.Count - 1
            ' The row header shows a 1-based number.
            Me.grd.Rows(i).HeaderCell.Value = CStr(i + 1)
            ' Marca erro (se houver) ja de entrada
            AtualizaErroPonto(i)
        Next
        MedirConteudo()
    End Sub

    Private Function CV(ByVal r As DataGridViewRow, ByVal c As Integer) As String
        Dim v As Object = r.Cells(c).Value
        If v Is Nothing Then Return ""
        Return CStr(v)
    End Function

    ' PONTO valido: [XXXX-]Y-NNNNNNN
    '   XXXX = prefixo opcional de 1 a 4 letras/numeros seguido de hifen
    '   Y = M, P, V ou X
    '   NNNNNNN = 1 a 7 letras e/ou numeros, p.ex.: CZWI-M-000640 | A2T-M-M798 | M-0146
    Private Function PontoValido(ByVal s As String) As Boolean
        If s Is Nothing Then Return False
        Return System.Text.RegularExpressions.Regex.IsMatch(s.Trim(), "^([A-Za-z0-9]{1,4}-)?[MPVX]-[A-Za-z0-9]{1,7}$")
    End Function

    ''' <summary>
    ''' Setting ErrorText makes the grid show an error icon with this text as its tooltip in the
    ''' PONTO cell. Clearing it removes the icon.
    ''' </summary>
    Private Sub AtualizaErroPonto(ByVal row As Integer)
        Dim c As DataGridViewCell = Me.grd.Rows(row).Cells(C_PONTO)
        Dim s As String = ""
        If c.Value IsNot Nothing Then s = CStr(c.Value)
        If PontoValido(s) Then
            c.ErrorText = ""
        Else
            c.ErrorText = "PONTO invalido. Padrao: XXXX-Y-NNNNNNN  ou  Y-NNNNNNN   (Y = M, P, V ou X; NNNNNNN = ate 7 numeros e/ou letras)"
        End If
    End Sub

    ''' <summary>
    ''' Only PONTO is validated while editing. The RowIndex check skips header events.
    ''' </summary>
    Private Sub grd_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grd.CellEndEdit
        If e.ColumnIndex = C_PONTO AndAlso e.RowIndex >= 0 Then
            AtualizaErroPonto(e.RowIndex)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' Commits a cell that is still being edited, so its typed text reaches Value before
            ' validation.
            Me.grd.EndEdit()
        Catch
        End Try

        ' -------- Validacao do PONTO e listagem dos invalidos ----------
        Dim sb As New StringBuilder
        Dim firstInval As Integer = -1
        Dim i As Integer
        ' Every row is checked before any message is shown. The message therefore lists all
        ' invalid rows at once, and firstInval keeps the lowest one.
        For i = 0 To nPT - 2
            Dim val As String = CV(Me.grd.Rows(i), C_PONTO)
            If Not PontoValido(val) Then
                If firstInval < 0 Then firstInval = i
                sb.AppendLine("   Linha " & CStr(i + 1) & ":  " & val)
                AtualizaErroPonto(i)
            End If
        Next
        If firstInval >= 0 Then
            MessageBox.Show( _
                "Coluna PONTO com formato invalido:" & vbCrLf & vbCrLf & sb.ToString() & vbCrLf & _
                "Padroes aceitos:" & vbCrLf & _
                "   XXXX-Y-NNNNNNN   (com prefixo)" & vbCrLf & _
                "   Y-NNNNNNN        (sem prefixo)" & vbCrLf & vbCrLf & _
                "   XXXX = ate 4 caracteres (opcional)" & vbCrLf & _
                "   Y = M, P, V ou X" & vbCrLf & _
                "   NNNNNNN = sequencial, ate 7 numeros e/ou letras" & vbCrLf & vbCrLf & _
                "   Exemplos: CZWI-M-000640   A2T-M-M798   M-0146", _
                "PONTO invalido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' vbar and grd.Top are set together so the scrollbar and the grid position stay in
            ' step.
            Try
                ' The scroll offset is the header height plus the heights of the rows above the
                ' first invalid one. Example: row 5 at 30 pixels each gives 40 + 150 = 190, which
                ' puts that row at the top of the view. The offset is capped at the maximum
                ' reachable value, and it stays 0 when vbar is disabled.
                Dim esp As Integer = 0
                If Me.vbar.Enabled Then
                    esp = Me.grd.ColumnHeadersHeight
                    For k As Integer = 0 To firstInval - 1
                        esp += Me.grd.Rows(k).Height
                    Next
                    Dim maxV As Integer = Me.vbar.Maximum - Me.vbar.LargeChange + 1
                    If maxV < 0 Then maxV = 0
                    If esp > maxV Then esp = maxV
                End If
                Me.vbar.Value = esp
                Me.grd.Top = -Me.vbar.Value
                Me.grd.CurrentCell = Me.grd.Rows(firstInval).Cells(C_PONTO)
            Catch
            End Try
            Exit Sub   ' permanece na tela para correcao
        End If

        ' -------- Aplica edicao e fecha ----------
        Dim r As DataGridViewRow
        ' The arrays are written only after every row is valid, so a failed validation leaves the
        ' caller's arrays untouched. PONTO is stored trimmed, the other editable columns as typed,
        ' and read-only columns are not written back.
        For i = 0 To nPT - 2
            r = Me.grd.Rows(i)
            aPONTO(i) = CV(r, C_PONTO).Trim()
            aCZ(i) = CV(r, C_CZ)
            aSGX(i) = CV(r, C_SGX)
            aSGY(i) = CV(r, C_SGY)
            aSGZ(i) = CV(r, C_SGZ)
            aMETPOS(i) = CV(r, C_MPOS)
            aTIPLIM(i) = CV(r, C_TLIM)
            aCNS(i) = CV(r, C_CNS)
            aMATR(i) = CV(r, C_MATR)
            aCONFRO(i) = CV(r, C_CONF)
        Next

        ' Propaga as alteracoes do 1o vertice do perimetro para o fechamento N
        If nPT >= 2 Then
            Dim li As Integer = nPT - 1
            aPONTO(li) = aPONTO(0)
            aCZ(li) = aCZ(0)
            aSGX(li) = aSGX(0)
            aSGY(li) = aSGY(0)
            aSGZ(li) = aSGZ(0)
            aMETPOS(li) = aMETPOS(0)
            aTIPLIM(li) = aTIPLIM(0)
            aCNS(li) = aCNS(0)
            aMATR(li) = aMATR(0)
            aCONFRO(li) = aCONFRO(0)
        End If

        ' The caller can check either Confirmado or the DialogResult. Only this path sets them to
        ' a positive result.
        Me.Confirmado = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing has been written to the arrays at this point, so cancelling leaves the caller's data
    ''' as it was before the dialog opened.
    ''' </summary>
    Private Sub btnVoltar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVoltar.Click
        Me.Confirmado = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
