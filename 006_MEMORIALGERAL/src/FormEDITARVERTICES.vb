' Shows a dialog that lays out a polygon's vertex arrays in a grid, lets the user edit three of
' its columns, and on confirmation writes those columns back into the same arrays it received, so
' the holder of those array references sees the edits. The constructor builds the controls and
' then fills the grid. The grid never scrolls itself: it is sized to its full content and moved
' inside a clipping panel by separate scroll bars. MedirConteudo measures that content,
' AjustaRolagem fits the bars to it, and resize, column-width and wheel events keep the two in
' step. The last array slot is kept as a copy of the first.
Partial Public Class FormEDITARVERTICES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parallel arrays indexed by point, so index i in each describes the same vertex; nPT counts
    ''' entries including the final repeated one.
    ''' </summary>
    Private aVERT, aPONTO, aDIST, aAZ, aCX, aCY, aCZ, aSIT, aCONFRO As String()
    Private nPT As Integer

    ''' <summary>
    ''' Set to True only by the save button and to False by the exit button; it stays False if the
    ''' form is closed any other way.
    ''' </summary>
    Public Confirmado As Boolean = False

    ''' <summary>
    ''' Reentry guard: AjustaRolagem widens a column, which raises ColumnWidthChanged, which would
    ''' otherwise call AjustaRolagem again.
    ''' </summary>
    Private bAjustando As Boolean = False
    ''' <summary>
    ''' Pixel size of the grid's full content as last computed by MedirConteudo; AjustaRolagem
    ''' compares it with the visible clip area.
    ''' </summary>
    Private contentW As Integer = 0
    Private contentH As Integer = 0

    ''' <summary>
    ''' Column indices; they must match the order of the AddCol calls in MontarTela.
    ''' </summary>
    Private Const C_NUM   As Integer = 0
    Private Const C_PONTO As Integer = 1
    Private Const C_DIST  As Integer = 2
    Private Const C_AZ    As Integer = 3
    Private Const C_CX    As Integer = 4
    Private Const C_CY    As Integer = 5
    Private Const C_CZ    As Integer = 6
    Private Const C_CONF  As Integer = 7

    Public Sub New(vVERT As String(), vPONTO As String(), vDIST As String(),
                   vAZ As String(), vCX As String(), vCY As String(),
                   vCZ As String(), vSIT As String(), vCONFRO As String(),
                   vNPT As Integer)
        aVERT  = vVERT : aPONTO = vPONTO : aDIST  = vDIST
        aAZ    = vAZ   : aCX    = vCX    : aCY    = vCY
        aCZ    = vCZ   : aSIT   = vSIT   : aCONFRO = vCONFRO
        nPT    = vNPT

        ' MontarTela must run first because CarregarGrid adds rows to the grid it creates.
        MontarTela()
        CarregarGrid()
    End Sub

    Private Sub MontarTela()
        SuspendLayout()

        Me.Text            = "EDITAR VÉRTICES"
        Me.StartPosition   = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox     = False
        Me.MaximizeBox     = True
        Me.ShowInTaskbar   = False
        Me.KeyPreview      = True
        Me.ClientSize      = New Size(1300, 620)
        Me.MinimumSize     = New Size(780, 440)

        tip = New ToolTip()

        pnlBase = New Panel()
        pnlBase.Dock   = DockStyle.Bottom
        pnlBase.Height = 62

        btnVoltar = New Button()
        btnVoltar.Text      = "SAIR SEM SALVAR"
        btnVoltar.Size      = New Size(210, 44)
        btnVoltar.Font      = New Font("Segoe UI", 11, FontStyle.Bold)
        btnVoltar.Anchor    = AnchorStyles.Bottom
        tip.SetToolTip(btnVoltar, "Sair sem aplicar as alterações")

        btnOK = New Button()
        btnOK.Text          = "SALVAR E VOLTAR"
        btnOK.Size          = New Size(210, 44)
        btnOK.Font          = New Font("Segoe UI", 11, FontStyle.Bold)
        btnOK.Anchor        = AnchorStyles.Bottom
        tip.SetToolTip(btnOK, "Salvar as alterações e voltar")

        pnlBase.Controls.Add(btnOK)
        pnlBase.Controls.Add(btnVoltar)

        pnlGrid = New Panel()
        pnlGrid.Dock = DockStyle.Fill

        hbar = New HScrollBar()
        hbar.Dock     = DockStyle.Bottom
        hbar.Minimum  = 0
        hbar.SmallChange = 40

        vbar = New VScrollBar()
        vbar.Dock     = DockStyle.Right
        vbar.Minimum  = 0
        vbar.SmallChange = 30

        pnlClip = New Panel()
        pnlClip.Dock      = DockStyle.Fill
        pnlClip.BackColor = SystemColors.Window

        grd = New DataGridView()
        grd.Location          = New Point(0, 0)
        grd.AllowUserToAddRows    = False
        grd.AllowUserToDeleteRows = False
        grd.AllowUserToResizeRows = False
        grd.RowHeadersWidth   = 48
        grd.EditMode          = DataGridViewEditMode.EditOnKeystrokeOrF2
        grd.SelectionMode     = DataGridViewSelectionMode.CellSelect
        grd.MultiSelect       = False
        grd.Font              = New Font("Segoe UI", 10)
        grd.BackgroundColor   = SystemColors.Window
        ' The grid's own bars are off; hbar and vbar scroll it instead by moving the whole control
        ' inside pnlClip.
        grd.ScrollBars        = ScrollBars.None
        grd.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        grd.RowTemplate.Height  = 30
        grd.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grd.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        grd.ColumnHeadersHeight = 40
        grd.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
        grd.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grd.EnableHeadersVisualStyles = True

        ' Column 0 shows aVERT; only VÉRTICE, ALT and CONFRONTANTE are editable, and these are the
        ' three columns btnOK_Click reads back.
        AddCol("",              72,  False)
        AddCol("VÉRTICE",      120,  True)
        AddCol("DIST",          92,  False)
        AddCol("AZMT",         110,  False)
        AddCol("UTM X",        112,  False)
        AddCol("UTM Y",        122,  False)
        AddCol("ALT",          100,  True)
        AddCol("CONFRONTANTE", 260,  True).MinimumWidth = 120

        pnlClip.Controls.Add(grd)

        pnlGrid.Controls.Add(pnlClip)
        pnlGrid.Controls.Add(hbar)
        pnlGrid.Controls.Add(vbar)

        Me.Controls.Add(pnlGrid)
        Me.Controls.Add(pnlBase)

        AcceptButton = btnOK
        CancelButton = btnVoltar

        PosBotoes()
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Read-only columns are greyed so editable cells stand out. No column can be sorted, so row i
    ''' always matches array index i on save.
    ''' </summary>
    Private Function AddCol(hdr As String, w As Integer, editavel As Boolean) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn()
        col.HeaderText    = hdr
        col.Width         = w
        col.SortMode      = DataGridViewColumnSortMode.NotSortable
        If Not editavel Then
            col.ReadOnly = True
            col.DefaultCellStyle.BackColor = Color.Gainsboro
            col.DefaultCellStyle.ForeColor = Color.DimGray
        End If
        grd.Columns.Add(col)
        Return col
    End Function

    ''' <summary>
    ''' Width is the row-header width plus every column width, and height is the header height plus
    ''' every row height, each with 2 pixels added. With the initial widths and 10 rows of 30, the
    ''' grid becomes 48+988+2 = 1038 by 40+300+2 = 342.
    ''' </summary>
    Private Sub MedirConteudo()
        If grd Is Nothing Then Return
        Dim w As Integer = grd.RowHeadersWidth
        For Each col As DataGridViewColumn In grd.Columns
            w += col.Width
        Next
        Dim h As Integer = grd.ColumnHeadersHeight
        For Each row As DataGridViewRow In grd.Rows
            h += row.Height
        Next
        contentW = w + 2
        contentH = h + 2
        grd.Size = New Size(contentW, contentH)
    End Sub

    Private Sub AjustaRolagem()
        ' Returns early while any of these controls does not exist yet.
        If pnlClip Is Nothing OrElse grd Is Nothing OrElse hbar Is Nothing OrElse vbar Is Nothing Then Return
        Dim clipW As Integer = pnlClip.ClientSize.Width
        Dim clipH As Integer = pnlClip.ClientSize.Height
        If clipW < 20 Then clipW = 20
        If clipH < 20 Then clipH = 20

        If Not bAjustando Then
            bAjustando = True
            Try
                Dim usado As Integer = grd.RowHeadersWidth
                For Each col As DataGridViewColumn In grd.Columns
                    usado += col.Width
                Next
                ' Leftover clip width, less a 4-pixel margin, goes to CONFRONTANTE: a 1200-pixel
                ' clip with 1036 used adds 160, making that column 420 wide. Columns are never
                ' narrowed here, so a shrinking window brings up the horizontal bar instead.
                Dim sobra As Integer = clipW - usado - 4
                If sobra > 0 Then
                    grd.Columns(C_CONF).Width = grd.Columns(C_CONF).Width + sobra
                    MedirConteudo()
                End If
            Catch
            End Try
            bAjustando = False
        End If

        ' LargeChange is the visible width and Maximum the content width, so the thumb is
        ' proportional. Value is clamped to content minus visible, so the grid's right edge cannot
        ' pass the clip edge. When the content fits, the bar is disabled and the grid returns to
        ' the left.
        If contentW > clipW Then
            hbar.Enabled     = True
            hbar.LargeChange = clipW
            hbar.Maximum     = contentW
            Dim maxV As Integer = contentW - clipW
            If hbar.Value > maxV Then hbar.Value = maxV
        Else
            hbar.Enabled = False
            hbar.Value   = 0
        End If

        If contentH > clipH Then
            vbar.Enabled     = True
            vbar.LargeChange = clipH
            vbar.Maximum     = contentH
            Dim maxV As Integer = contentH - clipH
            If vbar.Value > maxV Then vbar.Value = maxV
        Else
            vbar.Enabled = False
            vbar.Value   = 0
        End If

        ' A negative offset slides the grid under the clip panel: scrolling 100 pixels right puts
        ' grd.Left at -100.
        grd.Left = -hbar.Value
        grd.Top  = -vbar.Value
    End Sub

    Private Sub hbar_Scroll(sender As Object, e As ScrollEventArgs) Handles hbar.Scroll
        grd.Left = -hbar.Value
    End Sub

    Private Sub vbar_Scroll(sender As Object, e As ScrollEventArgs) Handles vbar.Scroll
        grd.Top = -vbar.Value
    End Sub

    Private Sub pnlClip_Resize(sender As Object, e As EventArgs) Handles pnlClip.Resize
        AjustaRolagem()
    End Sub

    ''' <summary>
    ''' Ignored while AjustaRolagem is changing widths; a user drag of a column border re-measures
    ''' the grid and refits the bars.
    ''' </summary>
    Private Sub grd_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grd.ColumnWidthChanged
        If bAjustando Then Return
        MedirConteudo()
        AjustaRolagem()
    End Sub

    ''' <summary>
    ''' Each wheel notch (Delta 120) moves three template rows, 90 pixels. teto is Maximum -
    ''' LargeChange + 1, so content 800 with a 500 clip caps Value at 301.
    ''' </summary>
    Private Sub grd_MouseWheel(sender As Object, e As MouseEventArgs) Handles grd.MouseWheel
        If Not vbar.Enabled Then Return
        Dim degrau As Integer = 3 * grd.RowTemplate.Height
        Dim novo As Integer = vbar.Value - (e.Delta \ 120) * degrau
        Dim teto As Integer = vbar.Maximum - vbar.LargeChange + 1
        If teto < 0 Then teto = 0
        If novo < 0 Then novo = 0
        If novo > teto Then novo = teto
        vbar.Value = novo
        grd.Top    = -vbar.Value
    End Sub

    ''' <summary>
    ''' Centers two 210-pixel buttons with a 14-pixel gap, 434 pixels in all. On a 1300-wide panel
    ''' OK starts at x 433, and on narrow panels it stays at x 8.
    ''' </summary>
    Private Sub PosBotoes()
        If pnlBase Is Nothing OrElse btnVoltar Is Nothing OrElse btnOK Is Nothing Then Return
        Dim gap As Integer = 14
        Dim gw  As Integer = btnOK.Width + gap + btnVoltar.Width
        Dim xi  As Integer = (pnlBase.ClientSize.Width - gw) \ 2
        If xi < 8 Then xi = 8
        btnOK.Location     = New Point(xi, 9)
        btnVoltar.Location = New Point(btnOK.Right + gap, 9)
    End Sub

    Private Sub pnlBase_Resize(sender As Object, e As EventArgs) Handles pnlBase.Resize
        PosBotoes()
    End Sub

    ''' <summary>
    ''' Sizes are final only once the form is shown, so layout is redone here. Focus then goes to
    ''' the first row's VÉRTICE cell in edit mode with its text selected.
    ''' </summary>
    Private Sub FormEDITARVERTICES_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        PosBotoes()
        MedirConteudo()
        AjustaRolagem()
        If grd.Rows.Count > 0 Then
            Try
                grd.CurrentCell = grd.Rows(0).Cells(C_PONTO)
                grd.BeginEdit(True)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads nPT-1 rows because the last array entry repeats the first; with nPT of 1 or less the
    ''' grid stays empty. Row headers are numbered from 1.
    ''' </summary>
    Private Sub CarregarGrid()
        grd.Rows.Clear()
        Dim i As Integer
        For i = 0 To nPT - 2
            grd.Rows.Add(aVERT(i), aPONTO(i), aDIST(i), aAZ(i), aCX(i), aCY(i), aCZ(i), aCONFRO(i))
        Next
        For i = 0 To grd.Rows.Count - 1
            grd.Rows(i).HeaderCell.Value = CStr(i + 1)
        Next
        MedirConteudo()
    End Sub

    ''' <summary>
    ''' Maps a cell whose Value is Nothing to "", so the arrays never receive Nothing.
    ''' </summary>
    Private Function CV(r As DataGridViewRow, c As Integer) As String
        Dim v As Object = r.Cells(c).Value
        If v Is Nothing Then Return ""
        Return CStr(v)
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Commits the cell still being edited, so the value read below is the typed one and not
        ' the previous value.
        Try : grd.EndEdit() : Catch : End Try
        Dim i As Integer
        ' Covers the same row range CarregarGrid loaded, copying row i into index i.
        For i = 0 To nPT - 2
            Dim fr As DataGridViewRow = grd.Rows(i)
            aPONTO(i)  = CV(fr, C_PONTO)
            aCZ(i)     = CV(fr, C_CZ)
            aCONFRO(i) = CV(fr, C_CONF)
        Next
        ' Keeps the last entry equal to the first: with nPT 5, index 4 takes index 0's values.
        If nPT >= 2 Then
            Dim fe As Integer = nPT - 1
            aPONTO(fe)  = aPONTO(0)
            aCZ(fe)     = aCZ(0)
            aCONFRO(fe) = aCONFRO(0)
        End If
        Me.Confirmado  = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves the arrays untouched, so any grid edits are dropped.
    ''' </summary>
    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Me.Confirmado  = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
