' Converts UTM coordinates to geographic ones for one typed point or for each point of a
' comma-separated text file. It also adds a third mode that builds, at run time, a panel for a
' local topographic plane (PTL) or an NBR 14166 system (STL). The Load handler first reads the
' saved indices from the registry under MICREG, then fills the combos, and then calls
' MONTA_PAINEL_STL once to create the panel, append the third ComboBox1 entry and attach its
' handlers. Every conversion goes through CALCULA_UTMGEO, which leaves its results in the shared
' VV* fields and appends a report to RTCONV. STL_UTM_PARA_GEO wraps it so the STL/PTL code
' receives signed degrees without that report, and passes them to ClassSTL or ClassPTL.
Imports System.IO
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application
Partial Public Class FormCONVUTMGEO

#Region "SISTEMA TOPOGRAFICO LOCAL STL - NBR 14166 (2 passo, 5.7.2)"

    ''' <summary>
    ''' Group box that holds the two mode radios and both parameter panels; it is created hidden at
    ''' GroupBox1's Top in the left column, and STL_TIPO_MUDOU shows it while ComboBox1 is on index
    ''' ICONV_STL.
    ''' </summary>
    Private GBSTL As GroupBox
    Private RBPTL, RBSTL As RadioButton
    ''' <summary>
    ''' Both panels start at the same point inside GBSTL; STL_MODO_MUDOU keeps PNSTL visible when
    ''' RBSTL is checked and PNPTL when RBPTL is checked, so they overlap rather than stack.
    ''' </summary>
    Private PNSTL, PNPTL As Panel
    Private CBMUNIC As ComboBox
    Private BTRECMUN, BTGRAVMUN As Button
    Private TXTLAT0, TXTLON0, TXTHT, TXTCX0, TXTCY0 As TextBox
    Private CKCONV As CheckBox
    Private TXTEAM, TXTNAM, TXTXLOC, TXTYLOC, TXTHTA As TextBox
    Private BTUSAPT As Button
    ''' <summary>
    ''' Entries parsed from MUNICIPIOS_STL.TXT; CBMUNIC item i for i &gt;= 1 maps to LSTMUNIC(i -
    ''' 1), because item 0 is the placeholder for typing the parameters by hand.
    ''' </summary>
    Private LSTMUNIC As List(Of MUNICIPIO_STL)
    ''' <summary>
    ''' Set on the first call of MONTA_PAINEL_STL; without it a second call would create a second
    ''' set of controls and attach every handler again, so each click would run twice.
    ''' </summary>
    Private FLAGMONTOU As Boolean = False
    ''' <summary>
    ''' True only after the last table read succeeded; after a failed read LSTMUNIC is rebuilt
    ''' empty, so saving it would drop every entry the file held, which STL_GRAVA_MUNICIPIO checks
    ''' for.
    ''' </summary>
    Private FLAGLEUMUN As Boolean = False
    ''' <summary>
    ''' Index of the "UTM -&gt; STL / PTL" entry, which MONTA_PAINEL_STL appends after the two
    ''' entries the Load handler adds at indices 0 and 1.
    ''' </summary>
    Private Const ICONV_STL As Integer = 2
    ' layout original (guardado antes de acomodar)
    Private RTTOP0, RTALT0, RTLEF0, RTLAR0 As Integer
    Private GB2TOP0, GB2LEF0 As Integer
    Private VIDTOP0, VIDLEF0 As Integer
    Private SAITOP0, SAILEF0 As Integer
    Private CLIW0, CLIH0 As Integer
    Private SCROLL0 As ScrollBars
    ''' <summary>
    ''' GroupBox2's left edge and width at build time; GBSTL is placed in that column with that
    ''' width, and in STL mode GroupBox2 is moved to COLX below it.
    ''' </summary>
    Private COLX, COLW As Integer
    ''' <summary>
    ''' Caption of CMDSELECIONA before STL mode renames it, so ACOMODA_ESQUERDA can put it back.
    ''' </summary>
    Private TXTSEL0 As String = ""

    ''' <summary>
    ''' UALT is the pixel height of "Xg" in FONTESTL, and UESP is the spacing unit, a quarter of
    ''' that height but never less than 3. Every offset in the panels is a multiple of these two,
    ''' e.g. a height of 17 gives UESP = 17 \ 4 = 4, and a height of 10 gives 2, which is raised to
    ''' 3.
    ''' </summary>
    Private UALT, UESP As Integer
    Private FONTESTL As System.Drawing.Font

    ''' <summary>
    ''' Must run before anything is moved: ARRUMA_TELA restores these exact values whenever GBSTL is
    ''' hidden, so recording them after a relayout would make that relayout permanent.
    ''' </summary>
    Private Sub GUARDA_ORIGINAIS()
        RTTOP0 = RTCONV.Top : RTALT0 = RTCONV.Height
        RTLEF0 = RTCONV.Left : RTLAR0 = RTCONV.Width
        GB2TOP0 = GroupBox2.Top : GB2LEF0 = GroupBox2.Left
        VIDTOP0 = CMDVIDEO2.Top : VIDLEF0 = CMDVIDEO2.Left
        SAITOP0 = CMDSAIR.Top : SAILEF0 = CMDSAIR.Left
        CLIW0 = Me.ClientSize.Width : CLIH0 = Me.ClientSize.Height
        SCROLL0 = RTCONV.ScrollBars
    End Sub

    Private Sub METRICAS()
        ' One point larger and bold than the form font; the labels inherit it from GBSTL through
        ' the panels, so text measured here matches what is drawn.
        FONTESTL = New System.Drawing.Font(Me.Font.FontFamily, Me.Font.SizeInPoints + 1, FontStyle.Bold)
        Dim XTAM As Size = TextRenderer.MeasureText("Xg", FONTESTL)
        UALT = XTAM.Height : UESP = Math.Max(3, UALT \ 4)
    End Sub

    ''' <summary>
    ''' Needs FONTESTL, so METRICAS must run before the first measurement.
    ''' </summary>
    Private Function LARGURA_TEXTO(ByVal XT As String) As Integer
        Return TextRenderer.MeasureText(XT, FONTESTL).Width
    End Function

    ''' <summary>
    ''' Returns the long caption when it fits XLARG pixels, otherwise the short one; ROTULO turns
    ''' AutoSize off, so a caption that is too long would be clipped at the column edge.
    ''' </summary>
    Private Function CABE(ByVal XLONGO As String, ByVal XCURTO As String, ByVal XLARG As Integer) As String
        If LARGURA_TEXTO(XLONGO) <= XLARG Then Return XLONGO
        Return XCURTO
    End Function

    'monta os paineis do STL / PTL
    Public Sub MONTA_PAINEL_STL()
        ' The panel is laid out top to bottom: XY and YY act as running cursors that PONHA
        ' advances after each row. Handlers are attached only after every control exists, and the
        ' table is loaded last because it fills CBMUNIC.
        If FLAGMONTOU Then Exit Sub
        FLAGMONTOU = True
        METRICAS()

        GUARDA_ORIGINAIS()
        TXTSEL0 = CMDSELECIONA.Text

        COLX = GroupBox2.Left : COLW = GroupBox2.Width
        ' XMG is the left margin inside the group box and XLR the usable width, leaving two units
        ' on each side, e.g. COLW = 300 and UESP = 4 give XMG = 8 and XLR = 284.
        Dim XMG As Integer = 2 * UESP
        Dim XLR As Integer = COLW - 4 * UESP

        GBSTL = New GroupBox
        GBSTL.Text = "SISTEMA TOPOGRAFICO LOCAL"
        GBSTL.Font = FONTESTL
        GBSTL.Location = New System.Drawing.Point(COLX, GroupBox1.Top)
        GBSTL.Width = COLW
        GBSTL.Visible = False
        Me.Controls.Add(GBSTL)

        ' The first radio starts one text height plus two units down, below the group box caption.
        Dim XY As Integer = UALT + 2 * UESP
        RBPTL = NOVO_RADIO("PTL - Plano Topografico Local", XMG, XY, XLR)
        RBPTL.Checked = True
        GBSTL.Controls.Add(RBPTL)
        XY += RBPTL.Height + UESP
        RBSTL = NOVO_RADIO("STL - NBR 14166 (normativo)", XMG, XY, XLR)
        GBSTL.Controls.Add(RBSTL)
        XY += RBSTL.Height + 2 * UESP
        ' Both panels start at this Y, so switching between PTL and STL does not shift the fields.
        Dim YPAIN As Integer = XY

        ' Width of one of two columns separated by a two-unit gap, e.g. XLR = 284 and UESP = 4
        ' give (284 - 8) \ 2 = 138, so the second column starts at 146 and ends at 284.
        Dim XCOL As Integer = (XLR - 2 * UESP) \ 2

        PNSTL = New Panel
        PNSTL.Location = New System.Drawing.Point(XMG, YPAIN)
        PNSTL.Width = XLR : PNSTL.Visible = False
        GBSTL.Controls.Add(PNSTL)
        Dim YY As Integer = 0

        YY = PONHA(PNSTL, ROTULO("MUNICIPIO / SISTEMA", 0, YY, XLR), YY)
        ' The button is created first so its measured width can size the combo; it is positioned
        ' later, flush with the right edge.
        BTRECMUN = NOVO_BOTAO("Recarregar", 0, 0, LARGURA_TEXTO("Recarregar") + 4 * UESP)
        CBMUNIC = New ComboBox
        CBMUNIC.DropDownStyle = ComboBoxStyle.DropDownList
        CBMUNIC.Location = New System.Drawing.Point(0, YY)
        CBMUNIC.Width = XLR - BTRECMUN.Width - UESP
        PNSTL.Controls.Add(CBMUNIC)
        ' Raised by half a unit so the taller button lines up with the combo on the same row.
        BTRECMUN.Location = New System.Drawing.Point(XLR - BTRECMUN.Width, YY - UESP \ 2)
        PNSTL.Controls.Add(BTRECMUN)
        ' The combo and the button share a row, so the cursor moves by the taller of the two;
        ' PONHA measures only one control.
        YY += Math.Max(CBMUNIC.Height, BTRECMUN.Height) + 2 * UESP

        ' On two-column rows the left control is added directly and the right one through PONHA,
        ' so the cursor advances once per row; the same pattern repeats below.
        PNSTL.Controls.Add(ROTULO(CABE("LATITUDE DA ORIGEM (sul negativo)", "LATITUDE DA ORIGEM", XCOL), 0, YY, XCOL))
        YY = PONHA(PNSTL, ROTULO(CABE("LONGITUDE DA ORIGEM (oeste negativo)", "LONGITUDE DA ORIGEM", XCOL), XCOL + 2 * UESP, YY, XCOL), YY)
        ' Starting values only; choosing a municipality in CBMUNIC overwrites them through
        ' STL_MUNICIPIO_MUDOU.
        TXTLAT0 = CAIXA("-27.100000", 0, YY, XCOL)
        TXTLON0 = CAIXA("-52.615000", XCOL + 2 * UESP, YY, XCOL)
        PNSTL.Controls.Add(TXTLAT0)
        YY = PONHA(PNSTL, TXTLON0, YY) + UESP

        ' Width of one of three columns with two two-unit gaps; XTER2 is the step between column
        ' starts, e.g. XLR = 284 and UESP = 4 give XTER = 268 \ 3 = 89 and columns at 0, 97 and
        ' 194.
        Dim XTER As Integer = (XLR - 4 * UESP) \ 3
        Dim XTER2 As Integer = XTER + 2 * UESP

        PNSTL.Controls.Add(ROTULO(CABE("Ht DO PLANO TOPOGRAFICO (m)", "Ht DO PLANO (m)", XTER), 0, YY, XTER))
        PNSTL.Controls.Add(ROTULO("CONSTANTE X0", XTER2, YY, XTER))
        YY = PONHA(PNSTL, ROTULO("CONSTANTE Y0", 2 * XTER2, YY, XTER), YY)

        TXTHT = CAIXA("0.000", 0, YY, XTER)
        TXTCX0 = CAIXA("150000.000", XTER2, YY, XTER)
        TXTCY0 = CAIXA("250000.000", 2 * XTER2, YY, XTER)
        PNSTL.Controls.Add(TXTHT) : PNSTL.Controls.Add(TXTCX0)
        YY = PONHA(PNSTL, TXTCY0, YY) + 2 * UESP

        ' In point mode this decides whether the convergence line is printed; in file mode it sets
        ' FLAGCONV, which decides whether the -STL-CONV file is written.
        CKCONV = New CheckBox
        CKCONV.Text = "Calcular convergencia meridiana" : CKCONV.AutoSize = True : CKCONV.Checked = True
        CKCONV.Location = New System.Drawing.Point(0, YY)
        YY = PONHA(PNSTL, CKCONV, YY) + UESP

        BTGRAVMUN = NOVO_BOTAO("Gravar sistema na tabela", 0, YY, XLR)
        YY = PONHA(PNSTL, BTGRAVMUN, YY)

        ' Final cursor position becomes the panel height; ARRUMA_TELA sizes GBSTL from the height
        ' of whichever panel is visible.
        PNSTL.Height = YY
        PNPTL = New Panel
        PNPTL.Location = New System.Drawing.Point(XMG, YPAIN) : PNPTL.Width = XLR
        PNPTL.Visible = True
        GBSTL.Controls.Add(PNPTL)
        YY = 0

        PNPTL.Controls.Add(ROTULO(CABE("PONTO DE AMARRACAO - UTM ESTE", "AMARRACAO - UTM ESTE", XCOL), 0, YY, XCOL))
        YY = PONHA(PNPTL, ROTULO(CABE("PONTO DE AMARRACAO - UTM NORTE", "AMARRACAO - UTM NORTE", XCOL), XCOL + 2 * UESP, YY, XCOL), YY)
        TXTEAM = CAIXA("0.000", 0, YY, XCOL)
        TXTNAM = CAIXA("0.000", XCOL + 2 * UESP, YY, XCOL)
        PNPTL.Controls.Add(TXTEAM)
        YY = PONHA(PNPTL, TXTNAM, YY) + UESP

        ' Hidden until ACOMODA_ESQUERDA shows it in STL mode; its click copies the main UTM fields
        ' into the anchor-point fields.
        BTUSAPT = NOVO_BOTAO("Usar o ponto", 0, 0, LARGURA_TEXTO("Usar o ponto") + 4 * UESP)
        BTUSAPT.Visible = False
        PNPTL.Controls.Add(BTUSAPT)

        PNPTL.Controls.Add(ROTULO("X LOCAL ATRIBUIDO", 0, YY, XCOL))
        YY = PONHA(PNPTL, ROTULO("Y LOCAL ATRIBUIDO", XCOL + 2 * UESP, YY, XCOL), YY)
        TXTXLOC = CAIXA("1000.000", 0, YY, XCOL)
        TXTYLOC = CAIXA("1000.000", XCOL + 2 * UESP, YY, XCOL)
        PNPTL.Controls.Add(TXTXLOC)
        YY = PONHA(PNPTL, TXTYLOC, YY) + UESP

        YY = PONHA(PNPTL, ROTULO(CABE("ALTITUDE DE REFERENCIA Ht (m)", "ALTITUDE Ht (m)", XCOL), 0, YY, XCOL), YY)
        TXTHTA = CAIXA("0.000", 0, YY, XCOL)
        YY = PONHA(PNPTL, TXTHTA, YY)

        PNPTL.Height = YY

        ' GBSTL is still hidden here, so this pass only applies the recorded original layout.
        AJUSTA_ALTURA()
        AddHandler RBPTL.CheckedChanged, AddressOf STL_MODO_MUDOU
        AddHandler RBSTL.CheckedChanged, AddressOf STL_MODO_MUDOU
        AddHandler BTRECMUN.Click, AddressOf STL_RECARREGA_MUNICIPIOS
        AddHandler CBMUNIC.SelectedIndexChanged, AddressOf STL_MUNICIPIO_MUDOU
        AddHandler BTGRAVMUN.Click, AddressOf STL_GRAVA_MUNICIPIO
        AddHandler BTUSAPT.Click, AddressOf PTL_USA_PONTO
        ' The entry is appended only while the combo holds at most two items, which keeps it at
        ' index ICONV_STL and prevents duplicates.
        If ComboBox1.Items.Count <= ICONV_STL Then
            ComboBox1.Items.Add("UTM -> STL / PTL")
        End If
        ' These handlers run alongside the Handles-bound ComboBox1_SelectedIndexChanged and
        ' CMDCALCULA_Click; only one calculation acts per click, because CMDCALCULA_Click needs
        ' ICONV = 1 and STL_CALCULAR needs index ICONV_STL.
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf STL_TIPO_MUDOU
        AddHandler CMDCALCULA.Click, AddressOf STL_CALCULAR

        ' Called directly with no sender so CBMUNIC is filled before the panel is first shown.
        STL_RECARREGA_MUNICIPIOS(Nothing, EventArgs.Empty)
    End Sub

    Private Sub STL_TIPO_MUDOU(ByVal sender As Object, ByVal e As EventArgs)
        ' ACOMODA_ESQUERDA and ARRUMA_TELA both read this visibility or the index, so it has to be
        ' set first.
        GBSTL.Visible = ComboBox1.SelectedIndex = ICONV_STL
        ACOMODA_ESQUERDA()
        ARRUMA_TELA()
    End Sub

    'Ao entrar no modo STL / PTL, o botao de selecionar arquivo pelo 
    'explorador de arquivos assume a rotina de converter STL / PTL; as opcoes 
    'de coordenada / dado nao valem nesse modo e tambem ficam inativas.
    Private Sub ACOMODA_ESQUERDA()
        ' GroupBox1 is hidden because GBSTL takes its place at the same Top; the coordinate and
        ' data options (ComboBox8, Label7) are disabled in the same pass.
        Dim MODOSTL As Boolean = ComboBox1.SelectedIndex = ICONV_STL
        GroupBox1.Visible = Not MODOSTL
        GroupBox1.Enabled = Not MODOSTL
        If BTUSAPT IsNot Nothing Then BTUSAPT.Visible = MODOSTL
        ComboBox8.Enabled = Not MODOSTL
        Label7.Enabled = Not MODOSTL
        If MODOSTL Then
            ' CMDSELECIONA_Click checks the same index and sends the click to
            ' STL_CONVERTE_ARQUIVO.
            CMDSELECIONA.Text = "SELECIONAR ARQUIVO E CONVERTER >>>"
        Else
            CMDSELECIONA.Text = TXTSEL0
        End If
    End Sub

    'no modo STL abre espaco para o painel STL na coluna esquerda
    Private Sub ARRUMA_TELA()
        ' No-op until the panel has been built.
        If GBSTL Is Nothing Then Exit Sub
        If Not GBSTL.Visible Then
            ' Leaving STL mode puts every moved control, RTCONV's scroll bars and the client size
            ' back to the values GUARDA_ORIGINAIS recorded.
            GroupBox2.Left = GB2LEF0 : GroupBox2.Top = GB2TOP0
            RTCONV.Left = RTLEF0 : RTCONV.Top = RTTOP0
            RTCONV.Width = RTLAR0 : RTCONV.Height = RTALT0 : RTCONV.ScrollBars = SCROLL0
            CMDVIDEO2.Left = VIDLEF0 : CMDVIDEO2.Top = VIDTOP0
            CMDSAIR.Left = SAILEF0 : CMDSAIR.Top = SAITOP0
            Me.ClientSize = New System.Drawing.Size(CLIW0, CLIH0)
        Else
            ' In STL mode RTCONV and the two buttons keep their recorded places, and only the left
            ' column is restacked: GBSTL first, then GroupBox2 below it.
            RTCONV.Left = RTLEF0 : RTCONV.Top = RTTOP0 : RTCONV.Width = RTLAR0 : RTCONV.Height = RTALT0
            RTCONV.ScrollBars = ScrollBars.Both
            CMDVIDEO2.Left = VIDLEF0 : CMDVIDEO2.Top = VIDTOP0
            CMDSAIR.Left = SAILEF0 : CMDSAIR.Top = SAITOP0
            Dim YG As Integer = GroupBox1.Top
            GBSTL.Left = COLX : GBSTL.Top = YG : GBSTL.Width = COLW
            Dim YPAIN As Integer = PNPTL.Height
            If PNSTL.Visible Then YPAIN = PNSTL.Height
            ' Group box height is the panels' top plus the visible panel's height plus three
            ' units, e.g. a top of 60, a panel of 300 and UESP = 4 give 372; with GBSTL.Top = 10,
            ' GroupBox2 then starts at 382 + 8 = 390.
            GBSTL.Height = PNSTL.Top + YPAIN + 3 * UESP
            YG = GBSTL.Bottom + 2 * UESP
            GroupBox2.Left = COLX : GroupBox2.Top = YG
            ' The client height grows when GroupBox2 now ends lower, but never drops below the
            ' original height.
            Me.ClientSize = New System.Drawing.Size(CLIW0, Math.Max(CLIH0, GroupBox2.Bottom + 3 * UESP))
        End If
    End Sub

    Private Sub STL_CALCULAR(ByVal sender As Object, ByVal e As EventArgs)
        ' CMDCALCULA also triggers CMDCALCULA_Click, so this exits outside STL mode.
        If ComboBox1.SelectedIndex <> ICONV_STL Then Exit Sub
        STL_CONVERTE_PONTO(sender, e)
    End Sub

    ''' <summary>
    ''' Adds XC to XPN and returns the Y of the next row, one unit below XC, e.g. XY = 40 with a
    ''' 20-pixel control and UESP = 4 gives 64.
    ''' </summary>
    Private Function PONHA(ByVal XPN As Control, ByVal XC As Control, ByVal XY As Integer) As Integer
        XPN.Controls.Add(XC)
        Return XY + XC.Height + UESP
    End Function

    ''' <summary>
    ''' Fixed height of one text height plus one unit and fixed width XW; with AutoSize off, long
    ''' text is clipped to the column instead of widening it.
    ''' </summary>
    Private Function ROTULO(ByVal XT As String, ByVal XX As Integer, ByVal XY As Integer, ByVal XW As Integer) As Label
        Dim LB As New Label
        LB.AutoSize = False : LB.Text = XT
        LB.Location = New System.Drawing.Point(XX, XY) : LB.Width = XW : LB.Height = UALT + UESP
        Return LB
    End Function

    ''' <summary>
    ''' Returns a text box that has no parent; the caller adds it to a panel, directly or through
    ''' PONHA.
    ''' </summary>
    Private Function CAIXA(ByVal XT As String, ByVal XX As Integer, ByVal XY As Integer, ByVal XW As Integer) As TextBox
        Dim TX As New TextBox
        TX.Text = XT : TX.Location = New System.Drawing.Point(XX, XY) : TX.Width = XW
        Return TX
    End Function

    ''' <summary>
    ''' AutoSize sizes the radio to its text.
    ''' </summary>
    Private Function NOVO_RADIO(ByVal XT As String, ByVal XX As Integer, ByVal XY As Integer, ByVal XW As Integer) As RadioButton
        Dim RD As New RadioButton
        RD.AutoSize = True : RD.Text = XT : RD.Location = New System.Drawing.Point(XX, XY)
        Return RD
    End Function

    ''' <summary>
    ''' Fixed height of one text height plus three units, so every button in the panel has the same
    ''' height.
    ''' </summary>
    Private Function NOVO_BOTAO(ByVal XT As String, ByVal XX As Integer, ByVal XY As Integer, ByVal XW As Integer) As Button
        Dim BT As New Button
        BT.Text = XT : BT.Location = New System.Drawing.Point(XX, XY) : BT.Width = XW : BT.Height = UALT + 3 * UESP
        Return BT
    End Function

    Private Sub STL_MODO_MUDOU(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler fires for both radios on each switch; visibility is always re-derived from
        ' both Checked states, so the order of the two events does not matter.
        PNSTL.Visible = RBSTL.Checked : PNPTL.Visible = RBPTL.Checked
        ' BTUSAPT visibility and the caption are refreshed, then the group box is resized to the
        ' panel now visible.
        ACOMODA_ESQUERDA()
        AJUSTA_ALTURA()
    End Sub

    Private Sub AJUSTA_ALTURA()
        ARRUMA_TELA()
    End Sub

    Private Function STL_ARQ_MUNICIPIOS() As String
        ' The table is looked up in the folder of the running assembly.
        Dim XDIR As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Return System.IO.Path.Combine(XDIR, "MUNICIPIOS_STL.TXT")
    End Function

    Private Sub STL_RECARREGA_MUNICIPIOS(ByVal sender As Object, ByVal e As EventArgs)
        ' Any read failure leaves an empty list and FLAGLEUMUN False, so the combo then offers
        ' only the manual placeholder.
        Try
            LSTMUNIC = STL_LE_MUNICIPIOS(STL_ARQ_MUNICIPIOS())
            FLAGLEUMUN = True
        Catch
            LSTMUNIC = New List(Of MUNICIPIO_STL)
            FLAGLEUMUN = False
        End Try
        ' Each reload resets the selection to the placeholder at index 0; STL_MUNICIPIO_MUDOU
        ' ignores that index, so the text fields keep their current values.
        CBMUNIC.Items.Clear() : CBMUNIC.Items.Add("<informar os parametros abaixo>")
        For Each MU As MUNICIPIO_STL In LSTMUNIC
            CBMUNIC.Items.Add(MU.NOME & " - " & MU.UF)
        Next
        CBMUNIC.SelectedIndex = 0
    End Sub

    Private Sub STL_MUNICIPIO_MUDOU(ByVal sender As Object, ByVal e As EventArgs)
        ' Index 0 is the placeholder and -1 means no selection; both leave the fields untouched.
        If CBMUNIC.SelectedIndex <= 0 Then Exit Sub
        Dim MU As MUNICIPIO_STL = LSTMUNIC(CBMUNIC.SelectedIndex - 1)
        ' Angles are written with 9 decimals and the height and constants with 3.
        TXTLAT0.Text = STL_FMT(MU.LAT, 9)
        TXTLON0.Text = STL_FMT(MU.LON, 9)
        TXTHT.Text = STL_FMT(MU.HT, 3)          'em metros
        TXTCX0.Text = STL_FMT(MU.X0, 3)
        TXTCY0.Text = STL_FMT(MU.Y0, 3)
    End Sub

    Private Sub STL_GRAVA_MUNICIPIO(ByVal sender As Object, ByVal e As EventArgs)
        ' An existing table that could not be read is not rewritten.
        If Not FLAGLEUMUN AndAlso System.IO.File.Exists(STL_ARQ_MUNICIPIOS()) Then
            MsgBox("Nao foi possivel ler a tabela MUNICIPIOS_STL.TXT; o sistema nao foi gravado.")
            Exit Sub
        End If
        ' A cancelled InputBox returns an empty string, which the length test treats like a blank
        ' name and stops without saving.
        Dim XNOME As String = InputBox("Nome do municipio / sistema:", "STL")
        If XNOME Is Nothing OrElse XNOME.Trim().Length = 0 Then Exit Sub
        Dim XUF As String = InputBox("UF:", "STL")
        If XUF Is Nothing Then XUF = ""
        Dim MU As New MUNICIPIO_STL
        ' Semicolons in the name and UF are replaced by spaces, so neither field can contain one
        ' when written.
        MU.NOME = XNOME.Trim().Replace(";", " ") : MU.UF = XUF.Trim().Replace(";", " ")
        ' The new entry takes the values currently in the STL text fields, parsed with STL_VAL.
        MU.LAT = STL_VAL(TXTLAT0.Text) : MU.LON = STL_VAL(TXTLON0.Text)
        MU.HT = STL_VAL(TXTHT.Text) : MU.X0 = STL_VAL(TXTCX0.Text) : MU.Y0 = STL_VAL(TXTCY0.Text)
        MU.FONTE = "cadastro manual" : MU.DATA = Date.Now.ToString("dd/MM/yyyy")
        If LSTMUNIC Is Nothing Then LSTMUNIC = New List(Of MUNICIPIO_STL)
        ' The entry is added to the list in memory before writing, so it stays there after a
        ' failed write until the next reload.
        LSTMUNIC.Add(MU)
        Try
            STL_GRAVA_MUNICIPIOS(STL_ARQ_MUNICIPIOS(), LSTMUNIC)
            ' Reloading after the write refills CBMUNIC from the file, which adds the new entry
            ' and returns the selection to the placeholder.
            STL_RECARREGA_MUNICIPIOS(Nothing, EventArgs.Empty)
            MsgBox("Sistema gravado em MUNICIPIOS_STL.TXT")
        Catch XEX As Exception
            MsgBox("Nao foi possivel gravar a tabela: " & XEX.Message)
        End Try
    End Sub

    Private Sub PTL_USA_PONTO(ByVal sender As Object, ByVal e As EventArgs)
        ' Copies the main UTM input fields into the anchor-point fields.
        TXTEAM.Text = TXTUTMX.Text : TXTNAM.Text = TXTUTMY.Text
    End Sub

    ''' <summary>
    ''' Reuses CALCULA_UTMGEO, which appends a report to RTCONV and sets the VV* fields. The report
    ''' is discarded by restoring RTCONV's text afterwards. Hemisphere comes from ComboBox4, the
    ''' central meridian from ComboBox3 through XLMC, and longitude is always taken as west. The
    ''' call also overwrites IMC, VVUTMX and VVUTMY as side effects.
    ''' </summary>
    Private Sub STL_UTM_PARA_GEO(ByVal XE As Double, ByVal XN As Double, ByRef XLAT As Double, ByRef XLON As Double)
        Dim XRAMO As String = RTCONV.Text
        VVNS = ComboBox4.Text : VVEW = "W"
        IMC = ComboBox3.SelectedIndex : VVMC = XLMC(IMC)
        VVUTMX = STL_FMT(XE, 3) : VVUTMY = STL_FMT(XN, 3)
        CALCULA_UTMGEO(IDATUM, XN, XE, CInt(STL_VAL(VVMC)), VVNS, VVEW)
        RTCONV.Text = XRAMO
        ' Absolute values are re-signed from VVNS and VVEW, so the result is negative in the south
        ' and west whatever sign CALCULA_UTMGEO left in VVLATDEC and VVLONDEC.
        XLAT = Math.Abs(VVLATDEC) : XLON = Math.Abs(VVLONDEC)
        If VVNS = "S" Then XLAT = -XLAT
        If VVEW = "W" Then XLON = -XLON    'convencao: Oeste negativo
    End Sub

    ''' <summary>
    ''' Builds the NBR 14166 system from the origin fields, the plane height, the current datum and
    ''' the X0/Y0 constants, each parsed with STL_VAL.
    ''' </summary>
    Private Function STL_MONTA_SISTEMA() As ClassSTL
        Return New ClassSTL(STL_VAL(TXTLAT0.Text), STL_VAL(TXTLON0.Text), _
                            STL_VAL(TXTHT.Text), IDATUM, _
                            STL_VAL(TXTCX0.Text), STL_VAL(TXTCY0.Text))
    End Function

    Private Function PTL_MONTA_SISTEMA() As ClassPTL
        ' The anchor's UTM coordinates are converted to geographic ones, and a ClassSTL is built
        ' at that point with height Ht. The X0/Y0 it receives are the same as the STL fields'
        ' defaults, and only its RM is used: ClassPTL gets it together with the anchor, the
        ' assigned local X/Y and Ht.
        Dim EAM As Double = STL_VAL(TXTEAM.Text)
        Dim NAM As Double = STL_VAL(TXTNAM.Text)
        Dim FL As Double, FG As Double
        STL_UTM_PARA_GEO(EAM, NAM, FL, FG)
        Dim STL As New ClassSTL(FL, FG, STL_VAL(TXTHTA.Text), IDATUM, 150000, 250000)
        Return New ClassPTL(EAM, NAM, STL_VAL(TXTXLOC.Text), STL_VAL(TXTYLOC.Text), STL_VAL(TXTHTA.Text), STL.RM)
    End Function

    Private Sub STL_CONVERTE_PONTO(ByVal sender As Object, ByVal e As EventArgs)
        ' Converts the single point typed in TXTUTMX/TXTUTMY in the chosen mode and writes a
        ' report to RTCONV; any exception, including a parse failure in STL_VAL, ends in one error
        ' message.
        Dim XE, XN As Double
        Dim FLAT, FLON, XSTL, YSTL, Q As Double
        Dim VALERR As String, RV As Integer
        Dim PT As ClassPTL, XST, XSY As Double
        Try
            XE = STL_VAL(TXTUTMX.Text) : XN = STL_VAL(TXTUTMY.Text)
            If RBPTL.Checked Then
                ' PTL mode builds the plane from the anchor fields each time, so edits to them
                ' apply on the next calculation.
                PT = PTL_MONTA_SISTEMA()
                PT.DE_UTM(XE, XN, XST, XSY)
                RTCONV.Text = vbCrLf & "PLANO TOPOGRAFICO LOCAL (PTL)" & _
                    vbCrLf & "UTM E ............. = " & STL_FMT(XE, 3) & _
                    vbCrLf & "UTM N ............. = " & STL_FMT(XN, 3) & _
                    vbCrLf & "Fator combinado ... = " & STL_FMT(PT.FATOR, 9) & _
                    vbCrLf & "X local ........... = " & STL_FMT(XST, 3) & _
                    vbCrLf & "Y local ........... = " & STL_FMT(XSY, 3) & vbCrLf
            Else
                ' STL mode first converts UTM to signed geographic, then builds the system from
                ' the current fields, then projects onto the plane.
                STL_UTM_PARA_GEO(XE, XN, FLAT, FLON)
                Dim STL As ClassSTL = STL_MONTA_SISTEMA()
                'o painel nao pede cota: o desnivel do item 5.7.2 nao e verificado
                STL.DE_GEODESICAS(FLAT, FLON, XSTL, YSTL, Q)
                VALERR = ""
                ' With height 0 and the flag False, VALIDA only gets the planar coordinates. RV =
                ' 2 adds a critical message box on top of the text, while a warning only appends
                ' text.
                RV = STL.VALIDA(XSTL, YSTL, 0, False, VALERR)
                RTCONV.Text = vbCrLf & "SISTEMA TOPOGRAFICO LOCAL - NBR 14166" & _
                    vbCrLf & "UTM E ............. = " & STL_FMT(XE, 3) & _
                    vbCrLf & "UTM N ............. = " & STL_FMT(XN, 3) & _
                    vbCrLf & "Latitude .......... = " & STL_FMT(FLAT, 9) & _
                    vbCrLf & "Longitude ......... = " & STL_FMT(FLON, 9) & _
                    vbCrLf & "X ................. = " & STL_FMT(XSTL, 3) & _
                    vbCrLf & "Y ................. = " & STL_FMT(YSTL, 3) & vbCrLf
                If CKCONV.Checked Then
                    RTCONV.Text &= "Convergencia ...... = " & STL.CONVERGENCIA_GMS(FLAT, FLON) & vbCrLf
                End If
                ' The value returned in Q is reported in metres as the fall below the plane.
                RTCONV.Text &= "Queda sob o plano . = " & STL_FMT(Q, 3) & " m" & vbCrLf
                If VALERR.Length > 0 Then
                    RTCONV.Text &= VALERR
                    If RV = 2 Then MsgBox(VALERR, MsgBoxStyle.Critical, "STL - fora dos limites")
                End If
            End If
        Catch XEX As Exception
            MsgBox("Erro na conversao: " & XEX.Message)
        End Try
    End Sub

    Private Sub STL_CONVERTE_ARQUIVO(ByVal sender As Object, ByVal e As EventArgs)
        ' Converts a whole comma-separated file of UTM points to STL or PTL. It writes a copy with
        ' converted coordinates and, in STL mode with CKCONV checked, a second file with
        ' per-vertex convergence.
        Dim XDLG As New OpenFileDialog
        XDLG.Title = "Arquivo de pontos UTM"
        XDLG.Filter = "Texto (*.txt;*.csv)|*.txt;*.csv|Todos (*.*)|*.*"
        If XDLG.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim XENT As String = XDLG.FileName
        ' Output names come from the input name, e.g. pts.txt gives pts-STL.txt or pts-PTL.txt,
        ' and the convergence file is pts-STL-CONV.txt.
        Dim XSAI As String = Path.Combine(Path.GetDirectoryName(XENT), _
            Path.GetFileNameWithoutExtension(XENT) & _
            If(RBSTL.Checked, "-STL", "-PTL") & Path.GetExtension(XENT))
        ' With format B the second column is read as northing and the third as easting, and the
        ' output keeps that order.
        Dim XTROCA As Boolean = ComboBox5.SelectedIndex = 1   'formato B: PT, UTM N, UTM E
        Dim NLIN As Integer = 0, NCONV As Integer = 0, NAV As Integer = 0, NREJ As Integer = 0
        Dim NCOT As Integer = 0
        Dim XENG As New System.Text.StringBuilder
        'arquivo com a convergencia meridiana por vertice (item 5.7.2 da norma)
        Dim XCONV As New System.Text.StringBuilder
        Dim XREL As New System.Text.StringBuilder
        Dim XSAI2 As String = Path.Combine(Path.GetDirectoryName(XENT), _
            Path.GetFileNameWithoutExtension(XENT) & "-STL-CONV" & Path.GetExtension(XENT))
        ' Convergence is written only for STL, since the PTL branch never computes it.
        Dim FLAGCONV As Boolean = RBSTL.Checked AndAlso CKCONV.Checked
        Try
            ' The system is built once from the current fields before the loop, and every point of
            ' the file uses it; the same header begins the output and the convergence file.
            Dim XSIS As ClassSTL = Nothing, XSP As ClassPTL = Nothing
            Dim XCAB As String
            If RBSTL.Checked Then
                XSIS = STL_MONTA_SISTEMA()
                XCAB = XSIS.CABECALHO(IDATUM, XLDATUM(IDATUM))
            Else
                XSP = PTL_MONTA_SISTEMA()
                XCAB = XSP.CABECALHO()
            End If
            XENG.Append(XCAB)
            If FLAGCONV Then
                XCONV.Append(XCAB)
                XCONV.AppendLine("*")
                XCONV.AppendLine("*Convergencia meridiana por vertice.")
                XCONV.AppendLine("*Az_geografico = Az_plano + convergencia")
                XCONV.AppendLine("*Hemisferio sul: leste da origem negativa, oeste positiva.")
                XCONV.AppendLine("*PT,X,Y,CONVERGENCIA(seg),CONVERGENCIA(GMS)")
            End If
            ' The whole file is read at once with STL_ENCODING, and the outputs are written with
            ' the same encoding.
            Dim XLIN() As String = System.IO.File.ReadAllLines(XENT, STL_ENCODING())
            For Each XL As String In XLIN
                Dim XT As String = XL.Trim()
                ' Blank lines, lines starting with ';' and lines with fewer than three fields are
                ' skipped without output and are not counted in NLIN.
                If XT.Length = 0 Then Continue For
                If XT.StartsWith(";") Then Continue For
                Dim XP() As String = XT.Split(","c)
                If XP.Length < 3 Then Continue For
                NLIN += 1
                Dim XPT As String = XP(0).Trim()
                Dim VUM As Double = STL_VAL(XP(1))      'coluna 2
                Dim VDOIS As Double = STL_VAL(XP(2))    'coluna 3
                Dim XE As Double = VUM, XN As Double = VDOIS
                If XTROCA Then XE = VDOIS : XN = VUM
                'coluna 4 (opcional): cota (HTRAN) e restante (comentario)
                Dim NCOB As Double = 0 : Dim XTV As Boolean = False
                ' Column 4 counts as a height only when STL_TENTA_VAL parses it; a non-numeric or
                ' empty value leaves XTV False and NCOB at 0.
                If XP.Length > 3 Then XTV = STL_TENTA_VAL(XP(3), NCOB)
                If XTV Then NCOT += 1
                Dim XRST As String = ""
                ' Columns from the fourth on are carried over verbatim with their commas, e.g.
                ' "P1,100,200,35.2,marco" keeps ",35.2,marco".
                For XJ As Integer = 3 To XP.Length - 1
                    XRST &= "," & XP(XJ)
                Next
                Dim XSTLX As Double, XSTLY As Double
                Dim XCONVL As Double = 0
                If RBSTL.Checked Then
                    Dim XLT As Double, XLO As Double, QGEO As Double
                    ' Each STL point goes UTM to geographic, then to the plane, and is then
                    ' validated with its height when column 4 held a number.
                    STL_UTM_PARA_GEO(XE, XN, XLT, XLO)
                    XSIS.DE_GEODESICAS(XLT, XLO, XSTLX, XSTLY, QGEO)
                    'item 5.7.2 da norma (2o passo): com cota, checa o desnivel
                    'do ponto em relacao a Ht do plano; sem cota (vazia ou nao
                    'numerica) o desnivel nao e verificavel
                    Dim VALERR As String = ""
                    Dim RV As Integer = XSIS.VALIDA(XSTLX, XSTLY, NCOB, XTV, VALERR)
                    ' VALERR can span several lines; it is flattened to one line for the marker
                    ' lines and the summary.
                    Dim XVT As String = VALERR.Replace(vbCrLf, " ").Trim()
                    ' A rejected point is written as a "*REJEITADO" marker instead of coordinates
                    ' and is not counted as converted; only the first 8 rejections are listed in
                    ' the on-screen summary.
                    If RV = 2 Then
                        NREJ += 1
                        XENG.AppendLine("*REJEITADO " & XPT & " - " & XVT)
                        If NREJ <= 8 Then XREL.AppendLine("  REJEITADO " & XPT & " - " & XVT)
                        Continue For
                    End If
                    ' A point with a warning is still converted; the "*AVISO" marker line comes
                    ' just before its coordinate line.
                    If RV = 1 Then
                        NAV += 1
                        XENG.AppendLine("*AVISO " & XPT & " - " & XVT)
                        If NAV <= 8 Then XREL.AppendLine("  AVISO " & XPT & " - " & XVT)
                    End If
                    'convergencia so e calculada quando o arquivo de saida sera gerado
                    If FLAGCONV Then XCONVL = XSIS.CONVERGENCIA(XLT, XLO)
                Else
                    ' PTL points are not validated.
                    XSP.DE_UTM(XE, XN, XSTLX, XSTLY)
                End If
                'grava na mesma ordem de colunas da entrada; o restante
                '(cota e comentario) segue depois das coordenadas
                Dim XSX As String = STL_FMT(XSTLX, 3)
                Dim XSY As String = STL_FMT(XSTLY, 3)
                ' Coordinates go back in the input's column order, so format B files stay N, E.
                If XTROCA Then
                    XENG.AppendLine(XPT & "," & XSY & "," & XSX & XRST)
                Else
                    XENG.AppendLine(XPT & "," & XSX & "," & XSY & XRST)
                End If
                ' The convergence file always lists X before Y, whatever the input format, with
                ' the value in seconds (3 decimals) and in GMS.
                If FLAGCONV Then
                    XCONV.AppendLine(XPT & "," & XSX & "," & XSY & "," & _
                        STL_FMT(XCONVL, 3) & "," & STL_GMS(XCONVL, 3))
                End If
                ' NCONV counts lines written with coordinates; when the loop completes, NLIN =
                ' NCONV + NREJ.
                NCONV += 1
            Next
            ' Nothing is written until the whole file has been processed, so an exception on any
            ' line leaves no output file.
            System.IO.File.WriteAllText(XSAI, XENG.ToString(), STL_ENCODING())
            If FLAGCONV Then System.IO.File.WriteAllText(XSAI2, XCONV.ToString(), STL_ENCODING())
            RTCONV.Text = vbCrLf & XCAB & vbCrLf & _
                "*ENTRADA .......... " & XENT & vbCrLf & "*SAIDA ............ " & XSAI & vbCrLf & _
                If(FLAGCONV, "*CONVERGENCIA ..... " & XSAI2 & vbCrLf, "") & vbCrLf & _
                "  Linhas de dado ... " & NLIN.ToString() & vbCrLf & _
                "  Convertidas ...... " & NCONV.ToString() & vbCrLf & _
                "  Rejeitadas ....... " & NREJ.ToString() & vbCrLf & _
                "  Com aviso ........ " & NAV.ToString() & vbCrLf & _
                "  Com cota (col. 4)  " & NCOT.ToString() & vbCrLf
            ' Reported only when the file had data lines but none had a numeric column 4.
            If RBSTL.Checked AndAlso NCOT = 0 AndAlso NLIN > 0 Then
                RTCONV.Text &= "  (sem cota no arquivo: o desnivel do item 5.7.2 nao foi" & vbCrLf & _
                    "   verificado)" & vbCrLf
            End If
            ' XREL holds at most 8 rejections and 8 warnings, in file order.
            If XREL.Length > 0 Then
                RTCONV.Text &= vbCrLf & XREL.ToString()
                ' The note is shown when either count passes its cap of 8.
                If NREJ > 8 OrElse NAV > 8 Then RTCONV.Text &= "  ... o restante esta no cabecalho do arquivo gerado." & vbCrLf
            End If
            MsgBox("Arquivo gerado:" & vbCrLf & XSAI & vbCrLf & If(FLAGCONV, vbCrLf & "Convergencia:" & vbCrLf & XSAI2 & vbCrLf, "") & vbCrLf & _
                NCONV.ToString() & " convertido(s), " & NREJ.ToString() & " rejeitado(s), " & NAV.ToString() & " com aviso." & vbCrLf & vbCrLf & _
                "O arquivo de pontos esta no formato do PONTOSTXT.")
        Catch XEX As Exception
            MsgBox("Erro ao converter o arquivo: " & XEX.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Set on load and set again by DEGGMS and GMSDEG; CALCULA_UTMGEO uses it to convert radians to
    ''' degrees.
    ''' </summary>
    Dim PI As Double
    Dim XLCONV(1), XFATORESCALA As String
    ''' <summary>
    ''' XLMC holds the central meridian numbers and XLFM the zone labels in the same index order, so
    ''' IMC indexes both; XLDATUM's order gives the IDATUM values that CALCULA_UTMGEO tests.
    ''' </summary>
    Dim XLDATUM(3), XLNS(1), XLEW(1), XLMC(14), XLFM(14), XLFU(14) As String
    Dim XLARU(1), XLARG(3) As String, IARQU, IARQG As Short
    Dim XLSEP(0), XLEXT(0) As String, ISEP, IEXT As Short
    ''' <summary>
    ''' IDATUM, IMC, IHE and the file-format indices mirror the combo selections and are saved to
    ''' the registry by GR_VAR_REGX.
    ''' </summary>
    Dim IDATUM, IMC, IHE, ILX, ILY, IEW As Short
    Dim FLAGCALCULA As Boolean
    ''' <summary>
    ''' Decimal-degree results of CALCULA_UTMGEO; other code reads them after the call.
    ''' </summary>
    Dim VVLATDEC, VVLONDEC As Double
    Dim VVNS, VVEW, VVCM, VVFE, VVMC As String
    Dim VVLATGMS1, VVLATGMS2, VVLONGMS1, VVLONGMS2, VVPT As String
    Dim VVUTMX, VVUTMY, VVUTMZ As String
    ''' <summary>
    ''' FLAGUG2 (file conversion) adds the PT line to CALCULA_UTMGEO's report and FLAGUG1 (single
    ''' point) adds a blank line before the latitude block.
    ''' </summary>
    Dim FLAGUG1, FLAGUG2 As Boolean

    Private Sub FormCONVUTMGEO_Load(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The registry read must come first, because the indices it loads choose the initial combo
        ' selections below.
        LE_VAR_REGX()

        FLAGCALCULA = False

        XLCONV(0) = "Geografica -> UTM"
        XLCONV(1) = "UTM -> Geografica"
        ICONV = 1
        ComboBox1.Items.AddRange(XLCONV)
        ' Assigning the index fires ComboBox1_SelectedIndexChanged, which fills TXTUTMX/TXTUTMY
        ' with sample values; the XTIPO branch below can then replace them with the saved ones.
        ComboBox1.SelectedIndex = ICONV

        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ComboBox2.Items.AddRange(XLDATUM)
        ' Assigning the index fires ComboBox2_TextChanged, which writes the same value back into
        ' IDATUM.
        ComboBox2.SelectedIndex = IDATUM

        XLMC(0) = "09" : XLMC(1) = "15" : XLMC(2) = "21" : XLMC(3) = "27" : XLMC(4) = "33" : _
            XLMC(5) = "39" : XLMC(6) = "45" : XLMC(7) = "51" : XLMC(8) = "57" : XLMC(9) = "63" : _
            XLMC(10) = "69" : XLMC(11) = "75" : XLMC(12) = "81" : XLMC(13) = "87" : XLMC(14) = "93"
        XLFM(0) = "29-09W" : XLFM(1) = "28-15W" : XLFM(2) = "27-21W" : XLFM(3) = "26-27W" : XLFM(4) = "25-33W" : _
            XLFM(5) = "24-39W" : XLFM(6) = "23-45W" : XLFM(7) = "22-51W" : XLFM(8) = "21-57W" : XLFM(9) = "20-63W" : _
            XLFM(10) = "19-69W" : XLFM(11) = "18-75W" : XLFM(12) = "17-81W" : XLFM(13) = "16-87W" : XLFM(14) = "15-93W"
        ComboBox3.Items.AddRange(XLFM)
        ComboBox3.Text = XLFM(IMC)

        XLNS(0) = "N" : XLNS(1) = "S"
        ComboBox4.Items.AddRange(XLNS)
        ComboBox4.SelectedIndex = IHE

        XLARU(0) = "1A> 1-PT  2-X(Este)  3-Y(Norte)  *4-Z(Alt)  *5-Desc"
        XLARU(1) = "1B> 1-PT  2-Y(Norte) 3-X(Este)   *4-Z(Alt)  *5-Desc"
        ComboBox5.Items.AddRange(XLARU)
        ComboBox5.Text = XLARU(IARQU)

        XLSEP(0) = ", (virgula)"
        ComboBox6.Items.AddRange(XLSEP)
        ComboBox6.Text = XLSEP(ISEP)

        XLEXT(0) = "TXT"
        ComboBox7.Items.AddRange(XLEXT)
        ComboBox7.Text = XLEXT(IEXT)

        XLARG(0) = "1A> 1-PT, 2-LON  GMS, 3-LAT  GMS"
        XLARG(1) = "1B> 1-PT, 2-LAT  GMS, 3-lON  GMS"
        XLARG(2) = "2A> 1-PT, 2-LON ±DEC, 3-LAT ±DEC"
        XLARG(3) = "2B> 1-PT, 2-LAT ±DEC, 3-LON ±DEC"
        ComboBox8.Items.AddRange(XLARG)
        ComboBox8.Text = XLARG(IARQG)

        PI = 3.14159265358979
        ILX = 1 : ILY = 1

        ' XTIPO 1 and 2 are saved by BTSELEPT and BTINDIPT just before the form closes; on the
        ' next load the last UTM coordinates are restored. The index is already 1, so setting it
        ' again raises no change event that would reset the fields.
        If XTIPO = 1 Or XTIPO = 2 Then
            ICONV = 1
            ComboBox1.SelectedIndex = ICONV
            TXTUTMX.Text = XUTMX
            TXTUTMY.Text = XUTMY
        End If

        ' Runs last, when ComboBox1 already holds its two entries, so the appended STL entry gets
        ' index ICONV_STL.
        MONTA_PAINEL_STL()
    End Sub

    Private Sub LE_VAR_REGX()
        ' Opens the key read-only and needs it to exist; each missing value falls back to the
        ' given default, and a missing VXTIPO becomes 0 through CType.
        K_MICREG = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(MICREG)
        XTIPO = CType(K_MICREG.GetValue("VXTIPO"), Integer)
        XUTMX = K_MICREG.GetValue("VXUTMX", "123").ToString()
        XUTMY = K_MICREG.GetValue("VXUTMY", "456").ToString()
        IDATUM = CType(K_MICREG.GetValue("VXIDATUM", 3), Short)
        IMC = CType(K_MICREG.GetValue("VXIMC", 6), Short)
        IEW = CType(K_MICREG.GetValue("VXIEW", 1), Short)
        IHE = CType(K_MICREG.GetValue("VXIHE", 1), Short)
        IARQU = CType(K_MICREG.GetValue("VXIARQU", 0), Short)
        ISEP = CType(K_MICREG.GetValue("VXISEP", 0), Short)
        IEXT = CType(K_MICREG.GetValue("VXIEXT", 0), Short)
        IARQG = CType(K_MICREG.GetValue("VXIARQG", 0), Short)
        K_MICREG.Close()
    End Sub

    Private Sub GR_VAR_REGX()
        ' Opens the key with write access and stores every index as a DWord and both coordinates
        ' as strings; the key must already exist.
        K_MICREG = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(MICREG, _
            Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

        K_MICREG.SetValue("VXTIPO", XTIPO, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXUTMX", XUTMX, _
                    Microsoft.Win32.RegistryValueKind.String)

        K_MICREG.SetValue("VXUTMY", XUTMY, _
                    Microsoft.Win32.RegistryValueKind.String)

        K_MICREG.SetValue("VXIDATUM", IDATUM, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIMC", IMC, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIEW", IEW, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIHE", IHE, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIARQU", IARQU, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXISEP", ISEP, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIEXT", IEXT, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.SetValue("VXIARQG", IARQG, _
                    Microsoft.Win32.RegistryValueKind.DWord)

        K_MICREG.Close()
    End Sub

    Private Sub CMDSELECIONA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDSELECIONA.Click

        ' trabalha com arquivo *.txt
        If ComboBox1.SelectedIndex = ICONV_STL Then
            STL_CONVERTE_ARQUIVO(sender, e) : Exit Sub
        End If
        Dim NOMEARQ As String = ""
        Dim ARQ1 As String
        Dim XSEP As String = CType(",", String)
        Dim XEXT As String = CType("TXT", String)
        ' Sets the flags so CALCULA_UTMGEO puts a PT line into RTCONV for each point.
        FLAGUG2 = True : FLAGUG1 = False

        ' pesquisa no Registry o ultimo arquivo convertido
        K_CONREG = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(CONREG)
        ' On first use the key is created holding an empty path; otherwise the last converted file
        ' is offered again, unless it no longer exists.
        If K_CONREG Is Nothing Then
            K_CONREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CONREG)
            K_CONREG.SetValue("VXARQR", NOMEARQ, _
            Microsoft.Win32.RegistryValueKind.String)
        Else
            ' le o arquivo de dados UTM a converter
            NOMEARQ = K_CONREG.GetValue("VXARQR", "").ToString()
            If Not System.IO.File.Exists(NOMEARQ) Then NOMEARQ = ""
        End If
        K_CONREG.Close()

        ' abre o arquivo de dados UTM a ser convertido
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo UTM a Converter"
        OpenFileDialog1.FileName = NOMEARQ
        OpenFileDialog1.DefaultExt = XEXT
        OpenFileDialog1.Filter = "Arquivos |*.TXT"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        NOMEARQ = OpenFileDialog1.FileName

        ' guarda o arquivo convertido
        RTCONV.Text = vbCrLf
        ' The last four characters, assumed to be the extension, are replaced, e.g. pts.txt
        ' becomes pts-CONV.TXT.
        ARQ1 = Mid(NOMEARQ, 1, Len(NOMEARQ) - 4) & "-CONV.TXT"
        ' File number 1 stays open for the whole loop and is closed in the Finally block.
        FileOpen(1, ARQ1, OpenMode.Output)

        Dim XCOTA As String
        Dim LINHEAD As String
        Dim SR As StreamReader = Nothing
        Dim CAMPOS() As String
        Try
        SR = My.Computer.FileSystem.OpenTextFileReader(NOMEARQ)

        Do
            LINHEAD = SR.ReadLine
            If LINHEAD Is Nothing Then Exit Do

            '1-toma-se como delimitador ",". O primeiro campo corresponde ao ponto e os dois seguintes ao X e ao Y.
            '2-as linhas cujo ponto comeca com "*" nao representam pontos e nao sao convertidas

            Do
                ' Each pass halves runs of spaces until no double space is left, e.g. "a    b"
                ' becomes "a  b" and then "a b".
                If InStr(1, LINHEAD, "  ", CompareMethod.Binary) <= 0 Then Exit Do
                LINHEAD = Replace(LINHEAD, "  ", " ")
            Loop

            'le os campos
            CAMPOS = (LINHEAD.Split(New String() {","}, StringSplitOptions.None))
            VVPT = CAMPOS(0)

            If CAMPOS.Length > 2 Then
                ' IARQU 0 reads easting then northing; IARQU 1 reads them swapped.
                If IARQU = 0 Then
                    VVUTMX = CAMPOS(1)
                    VVUTMY = CAMPOS(2)
                End If
                If IARQU = 1 Then
                    VVUTMX = CAMPOS(2)
                    VVUTMY = CAMPOS(1)
                End If
                'Elevacao
                If CAMPOS.Length > 3 Then
                    ' Only column 4 is copied to the output, with its leading comma; any later
                    ' columns are dropped.
                    XCOTA = "," & CAMPOS(3)
                Else
                    XCOTA = ""
                End If
                ' Points whose name starts with "*" are skipped, and so is every line unless the
                ' mode is UTM to geographic.
                If ICONV = 1 And Mid(VVPT, 1, 1) <> "*" Then
                    VVNS = ComboBox4.Text : VVEW = "W" : VVMC = XLMC(IMC)
                    ' Val reads numbers with a '.' decimal separator and stops at the first
                    ' character it cannot parse, so a malformed field becomes a partial number or
                    ' 0.
                    CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), CInt(Fix(Val(VVMC))), VVNS, VVEW)
                    CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
                    XLARG(0) = "1A> 1-PT  2-LON ±GMS 3-LAT ±GMS"
                    XLARG(1) = "1B> 1-PT  2-LON ±DEC 3-LAT ±DEC"
                    XLARG(2) = "2A> 1-PT  2-LAT ±GMS 3-lON ±GMS"
                    XLARG(3) = "2B> 1-PT  2-LAT ±DEC 3-LON ±DEC"
                    ' IARQG picks the output layout: 0 longitude then latitude in GMS, 1 latitude
                    ' then longitude in GMS, 2 and 3 the same two orders in decimal degrees with 8
                    ' decimals and a '.' separator.
                    If IARQG = 0 Then PrintLine(1, VVPT & "," & VVLONGMS1 & "," & VVLATGMS1 & XCOTA)
                    If IARQG = 1 Then PrintLine(1, VVPT & "," & VVLATGMS1 & "," & VVLONGMS1 & XCOTA)
                    If IARQG = 2 Then PrintLine(1, VVPT & "," & VVLONDEC.ToString("F8").Replace(",", ".") & "," & VVLATDEC.ToString("F8").Replace(",", ".") & XCOTA)
                    If IARQG = 3 Then PrintLine(1, VVPT & "," & VVLATDEC.ToString("F8").Replace(",", ".") & "," & VVLONDEC.ToString("F8").Replace(",", ".") & XCOTA)
                End If
            End If

        Loop
        Finally
            ' The reader and output file are closed even when a line throws; the exception then
            ' propagates past the success messages and the registry update.
            If SR IsNot Nothing Then SR.Close()
            FileClose(1)
        End Try

        MsgBox("Arquivo com Coordenadas UTM convertida para GEO com sucesso!")
        MsgBox("Arquivo " & ARQ1 & "criado com sucesso!")

        'atualiza o Registry
        K_CONREG = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(CONREG, _
            Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

        ' The chosen file is stored only after the loop finishes, so the next run starts from it.
        K_CONREG.SetValue("VXARQR", NOMEARQ, _
                    Microsoft.Win32.RegistryValueKind.String)

        K_CONREG.Close()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Index 0 hides this form and opens the geographic-to-UTM form modally in AutoCAD; index 1
        ' loads sample UTM values; index 2 is handled by STL_TIPO_MUDOU.
        RTCONV.Text = ""
        ICONV = Me.ComboBox1.SelectedIndex
        If ICONV = 1 Then
            TXTUTMX.Text = "762300.000" : TXTUTMY.Text = "7468000.000" : TXTUTMX.Focus()
        End If
        If ICONV = 0 Then
            Me.Hide()
            Dim XFORM As New FormCONVGEOUTM
            AcadApp.ShowModalDialog(XFORM)
        End If
    End Sub

    Private Sub CMDCALCULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDCALCULA.Click
        ' Converts the single typed point; with FLAGUG1 set, the report has no PT line.
        If ICONV = 1 Then
            FLAGUG1 = True : FLAGUG2 = False
            VVNS = ComboBox4.Text : VVEW = "W" : IMC = ComboBox3.SelectedIndex : VVMC = XLMC(IMC)
            VVUTMX = TXTUTMX.Text : VVUTMY = TXTUTMY.Text
            RTCONV.Text = vbCrLf
            CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), CInt(Fix(Val(VVMC))), VVNS, VVEW)
            CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
            MsgBox("Coordenada UTM convertida para GEO com sucesso!")
        End If
    End Sub

    ''' <summary>
    ''' Inverse transverse Mercator for one point. The ellipsoid comes from the datum, UTM meters
    ''' are scaled by K0 and the radius aa, and a series in n up to the tenth power gives conformal
    ''' latitude and longitude offset. Seven Newton steps refine the tangent of geodetic latitude.
    ''' Results go to VVLONDEC and VVLATDEC (signed) and to the GMS strings, and a report is
    ''' appended to RTCONV.
    ''' </summary>
    Private Sub CALCULA_UTMGEO(ByVal XIDATUM As Integer, ByVal XUTMN As Double, ByVal XUTME As Double, ByVal XMC As Integer, ByVal XNS As String, ByVal XEW As String)
        Dim XX, XY As Double
        XX = XUTME : XY = XUTMN
        Dim XMER As Integer = XMC
        ' The central meridian is taken as negative for west, so longitudes come out signed.
        If XEW = "W" Then XMER = XMER * -1
        If XEW = "E" Then XMER = XMER
        Dim XNORTE As Integer
        If XNS = "N" Then XNORTE = 1
        If XNS = "S" Then XNORTE = -1

        ' A = semi-eixo maior, B = semi-eixo menor do elipsoide
        Dim A, B, LAT0, E, ESL, K0, N0, E0 As Double
        ' Each datum fixes the semi-major axis and derives B from its flattening; an index outside
        ' 0 to 3 leaves A and B at 0, and every result becomes NaN.
        If XIDATUM = 0 Then
            ' Sul-americano-69 "SAD69" (achatamento 1/298.25)
            A = 6378160
            B = 6378160 * (1 - 1 / 298.25)
        End If
        If XIDATUM = 1 Then
            ' Córrego-Alegre (achatamento 1/297)
            A = 6378388
            B = 6378388 * (1 - 1 / 297)
        End If
        If XIDATUM = 2 Then
            ' WGS84 (achatamento 1/298.257223563)
            A = 6378137
            B = 6378137 * (1 - 1 / 298.257223563)
        End If
        If XIDATUM = 3 Then
            ' Sirgas 2000 / IBGE (achatamento 1/298.257222101)
            A = 6378137
            B = 6378137 * (1 - 1 / 298.257222101)
        End If
        ' First eccentricity from the axis ratio; ESQ is the same value and is used in the later
        ' Newton steps.
        E = Math.Sqrt(1 - (B / A) ^ 2)
        Dim ESQ As Double = E
        LAT0 = 0
        ESL = 0.9996 'coeficiente de escala da UTM no Meridiano Central
        K0 = ESL
        N0 = (1 - Math.Sqrt(1 - E * E)) / (1 + Math.Sqrt(1 - E * E))
        E0 = 500000 'falso Este
        ' n = (A - B) / (A + B); aa and D1 to D7 are fixed polynomials in it, so they depend only
        ' on the datum.
        Dim n As Double = (A - B) / (A + B)
        Dim aa As Double = A / (1 + n) * (1 + 0.25 * n ^ 2 + 0.015625 * n ^ 4 + 0.00390625 * n ^ 6 + 0.00152587890625 * n ^ 8 + 0.0007476806640625 * n ^ 10)
        Dim D1 As Double = 0.5 * n - 0.6666666666666666 * n ^ 2 + 0.3854166666666667 * n ^ 3 - 0.002777777777777778 * n ^ 4 - 0.158203125 * n ^ 5 + 0.15905919312169312 * n ^ 6 - 0.13967600343088624 * n ^ 7 + 0.11728137696050643 * n ^ 8 - 0.07564682993845204 * n ^ 9 + 0.031220110524583594 * n ^ 10
        Dim D2 As Double = 0.020833333333333332 * n ^ 2 + 0.06666666666666667 * n ^ 3 - 0.3034722222222222 * n ^ 4 + 0.4380952380952381 * n ^ 5 - 0.2890188388723545 * n ^ 6 + 0.04285796957671958 * n ^ 7 + 0.07104472954787625 * n ^ 8 - 0.0825257127682723 * n ^ 9 + 0.10655334542825998 * n ^ 10
        Dim D3 As Double = 0.035416666666666666 * n ^ 3 - 0.04404761904761905 * n ^ 4 - 0.046651785714285715 * n ^ 5 + 0.06138668430335097 * n ^ 6 + 0.15952069210207231 * n ^ 7 - 0.3639893916847042 * n ^ 8 + 0.26628241074442655 * n ^ 9 - 0.04074740799829801 * n ^ 10
        Dim D4 As Double = 0.02726314484126984 * n ^ 4 - 0.021825396825396824 * n ^ 5 - 0.11439745921516754 * n ^ 6 + 0.1869933461600128 * n ^ 7 + 0.042295589017865495 * n ^ 8 - 0.24099671496199274 * n ^ 9 - 0.017036401873367607 * n ^ 10
        Dim D5 As Double = 0.02841641865079365 * n ^ 5 - 0.027268468414301746 * n ^ 6 - 0.1253518412047058 * n ^ 7 + 0.1838313515830877 * n ^ 8 + 0.20204924280973116 * n ^ 9 - 0.5153270518502853 * n ^ 10
        Dim D6 As Double = 0.03233083094085698 * n ^ 6 - 0.031533210231126894 * n ^ 7 - 0.17070029912733595 * n ^ 8 + 0.2501531511367821 * n ^ 9 + 0.3279611048084538 * n ^ 10
        Dim D7 As Double = 0.03973552796306703 * n ^ 7 - 0.03993272440972094 * n ^ 8 - 0.23917275861375797 * n ^ 9 + 0.34215442318796035 * n ^ 10
        Dim XN As Double
        If XNORTE = 1 Then
            XN = XY / (K0 * aa) 'norte
        Else
            ' In the south the false northing is subtracted first, so XN is the distance from the
            ' equator, e.g. 7468000 gives 2532000 m before scaling; the sign is applied to the
            ' latitude later.
            XN = (10000000 - XY) / (K0 * aa) 'hemisferio sul
        End If
        ' Easting is measured from the 500000 m false easting, e.g. 762300 gives 262300 m before
        ' scaling.
        Dim XE As Double = (XX - E0) / (K0 * aa) 'este
        Dim LATA As Double = XN - (D1 * Math.Sin(2 * XN) * Math.Cosh(2 * XE) + D2 * Math.Sin(4 * XN) * Math.Cosh(4 * XE) + D3 * Math.Sin(6 * XN) * Math.Cosh(6 * XE) + D4 * Math.Sin(8 * XN) * Math.Cosh(8 * XE) + D5 * Math.Sin(10 * XN) * Math.Cosh(10 * XE) + D6 * Math.Sin(12 * XN) * Math.Cosh(12 * XE) + D7 * Math.Sin(14 * XN) * Math.Cosh(14 * XE))
        Dim LONA As Double = XE - (D1 * Math.Cos(2 * XN) * Math.Sinh(2 * XE) + D2 * Math.Cos(4 * XN) * Math.Sinh(4 * XE) + D3 * Math.Cos(6 * XN) * Math.Sinh(6 * XE) + D4 * Math.Cos(8 * XN) * Math.Sinh(8 * XE) + D5 * Math.Cos(10 * XN) * Math.Sinh(10 * XE) + D6 * Math.Cos(12 * XN) * Math.Sinh(12 * XE) + D7 * Math.Cos(14 * XN) * Math.Sinh(14 * XE))
        ' QLONG is the tangent of the conformal latitude and the target of the Newton steps; LON
        ' is the longitude offset from the central meridian, in radians.
        Dim QLONG As Double = Math.Sin(LATA) / Math.Sqrt(Math.Sinh(LONA) ^ 2 + Math.Cos(LATA) ^ 2)
        Dim LON As Double = Math.Atan(Math.Sinh(LONA) / Math.Cos(LATA))
        ' Latitude: refinamento iterativo (Newton) da tangente da latitude
        Dim QLATN As Double = QLONG
        ' Each step evaluates the residual and its derivative at the current tangent and subtracts
        ' their ratio; the steps are unrolled, each using only the one before, and the latitude is
        ' taken from QLATN7.
        Dim LONDIFN As Double = Math.Sinh(E * ATanH(E * QLATN / Math.Sqrt(1 + QLATN ^ 2)))
        Dim LATN As Double = QLATN * Math.Sqrt(1 + LONDIFN ^ 2) - LONDIFN * Math.Sqrt(1 + QLATN ^ 2) - QLONG
        Dim DLONN As Double = (Math.Sqrt((1 + LONDIFN ^ 2) * (1 + QLATN ^ 2)) - LONDIFN * QLATN) * (1 - E ^ 2) * Math.Sqrt(1 + QLATN ^ 2) / (1 + (1 - E ^ 2) * QLATN ^ 2)
        Dim QLATN1 As Double = QLATN - LATN / DLONN
        Dim LONDIFN1 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN1 / Math.Sqrt(1 + QLATN1 ^ 2)))
        Dim LATN1 As Double = QLATN1 * Math.Sqrt(1 + LONDIFN1 ^ 2) - LONDIFN1 * Math.Sqrt(1 + QLATN1 ^ 2) - QLONG
        Dim DLONN1 As Double = (Math.Sqrt((1 + LONDIFN1 ^ 2) * (1 + QLATN1 ^ 2)) - LONDIFN1 * QLATN1) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN1 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN1 ^ 2)
        Dim QLATN2 As Double = QLATN1 - LATN1 / DLONN1
        Dim LONDIFN2 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN2 / Math.Sqrt(1 + QLATN2 ^ 2)))
        Dim LATN2 As Double = QLATN2 * Math.Sqrt(1 + LONDIFN2 ^ 2) - LONDIFN2 * Math.Sqrt(1 + QLATN2 ^ 2) - QLONG
        Dim DLONN2 As Double = (Math.Sqrt((1 + LONDIFN2 ^ 2) * (1 + QLATN2 ^ 2)) - LONDIFN2 * QLATN2) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN2 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN2 ^ 2)
        Dim QLATN3 As Double = QLATN2 - LATN2 / DLONN2
        Dim LONDIFN3 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN3 / Math.Sqrt(1 + QLATN3 ^ 2)))
        Dim LATN3 As Double = QLATN3 * Math.Sqrt(1 + LONDIFN3 ^ 2) - LONDIFN3 * Math.Sqrt(1 + QLATN3 ^ 2) - QLONG
        Dim DLONN3 As Double = (Math.Sqrt((1 + LONDIFN3 ^ 2) * (1 + QLATN3 ^ 2)) - LONDIFN3 * QLATN3) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN3 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN3 ^ 2)
        Dim QLATN4 As Double = QLATN3 - LATN3 / DLONN3
        Dim LONDIFN4 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN4 / Math.Sqrt(1 + QLATN4 ^ 2)))
        Dim LATN4 As Double = QLATN4 * Math.Sqrt(1 + LONDIFN4 ^ 2) - LONDIFN4 * Math.Sqrt(1 + QLATN4 ^ 2) - QLONG
        Dim DLONN4 As Double = (Math.Sqrt((1 + LONDIFN4 ^ 2) * (1 + QLATN4 ^ 2)) - LONDIFN4 * QLATN4) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN4 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN4 ^ 2)
        Dim QLATN5 As Double = QLATN4 - LATN4 / DLONN4
        Dim LONDIFN5 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN5 / Math.Sqrt(1 + QLATN5 ^ 2)))
        Dim LATN5 As Double = QLATN5 * Math.Sqrt(1 + LONDIFN5 ^ 2) - LONDIFN5 * Math.Sqrt(1 + QLATN5 ^ 2) - QLONG
        Dim DLONN5 As Double = (Math.Sqrt((1 + LONDIFN5 ^ 2) * (1 + QLATN5 ^ 2)) - LONDIFN5 * QLATN5) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN5 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN5 ^ 2)
        Dim QLATN6 As Double = QLATN5 - LATN5 / DLONN5
        Dim LONDIFN6 As Double = Math.Sinh(ESQ * ATanH(ESQ * QLATN6 / Math.Sqrt(1 + QLATN6 ^ 2)))
        Dim LATN6 As Double = QLATN6 * Math.Sqrt(1 + LONDIFN6 ^ 2) - LONDIFN6 * Math.Sqrt(1 + QLATN6 ^ 2) - QLONG
        Dim DLONN6 As Double = (Math.Sqrt((1 + LONDIFN6 ^ 2) * (1 + QLATN6 ^ 2)) - LONDIFN6 * QLATN6) * (1 - ESQ ^ 2) * Math.Sqrt(1 + QLATN6 ^ 2) / (1 + (1 - ESQ ^ 2) * QLATN6 ^ 2)
        Dim QLATN7 As Double = QLATN6 - LATN6 / DLONN6

        Dim LONGD As Double = LON * 180 / PI
        Dim LATGD1 As Double = Math.Atan(QLATN1) * 180 / PI
        Dim LATGD2 As Double = Math.Atan(QLATN2) * 180 / PI
        Dim LATGD3 As Double = Math.Atan(QLATN3) * 180 / PI
        Dim LATGD4 As Double = Math.Atan(QLATN4) * 180 / PI
        Dim LATGD5 As Double = Math.Atan(QLATN5) * 180 / PI
        Dim LATGD6 As Double = Math.Atan(QLATN6) * 180 / PI
        Dim LATGD7 As Double = Math.Atan(QLATN7) * 180 / PI

        ' XN was made positive in both hemispheres, so the sign is taken from the hemisphere
        ' choice.
        Dim LATGS01 As Double = Math.Abs(LATGD7)
        Dim LATGS As Double
        If XNORTE = 1 Then
            LATGS = LATGS01  'NORTE
        Else
            LATGS = LATGS01 * -1 'SUL
        End If

        Dim LONGD01 As Double = LONGD
        ' Signed central meridian plus the offset, e.g. MC 51 W with an offset of +2.4 gives
        ' -48.6.
        Dim LONGS As Double = XMER + LONGD01       'LONGITUDE
        Dim LONGD02 As Double = Math.Abs(LONGD01)

        Dim LATGG As Integer = CInt(Fix(Math.Abs(LATGS))) * Math.Sign(LATGS)
        Dim LATGM As Integer = CInt(Fix(Math.Abs(60 * (LATGS - LATGG))))
        Dim LATGS0 As Double = 3600 * (Math.Abs(LATGS - LATGG) - (LATGM / 60))
        Dim LATGMSD11 As String = CType(LATGG, String) & "°" & CType(LATGM, String) & "'" & LATGS0.ToString("F5") & Chr(34)

        Dim LONGG As Integer = CInt(Fix(LONGS)) * Math.Sign(LATGD7)
        Dim LONGM As Integer = CInt(Fix(Math.Abs(60 * (LONGS - LONGG))))
        Dim LONGS0 As Double = 3600 * (Math.Abs(LONGS - LONGG) - (LONGM / 60))
        Dim LONGMSD11 As String = CType(LONGG, String) & "°" & CType(LONGM, String) & "'" & LONGS0.ToString("F5") & Chr(34)

        FLAGCALCULA = True
        Dim ABSX1 As Double
        ABSX1 = LONGS
        ' Degrees, minutes and seconds from the absolute value, e.g. -48.6 gives 48°36'00.000"
        ' followed by the W from VVEW.
        Dim LONGG2 As String = CType(Math.Abs(Fix(ABSX1)), String)
        Dim LONGM2 As String = CType(Math.Abs(Fix((ABSX1 - Fix(ABSX1)) * 60)), String)
        Dim LONGS2 As String = Format(Math.Abs((((ABSX1 - Fix(ABSX1)) * 60 - Fix((ABSX1 - Fix(ABSX1)) * 60)) * 60)), "00.000")
        VVLONDEC = ABSX1
        VVLONGMS1 = LONGG2 & "°" & LONGM2 & "'" & LONGS2 & Chr(34) & VVEW
        If VVEW = "W" Then VVLONGMS2 = "-" & LONGG2 & "°" & LONGM2 & "'" & LONGS2 & Chr(34) & " "
        If VVEW = "E" Then VVLONGMS2 = LONGG2 & "°" & LONGM2 & "'" & LONGS2 & Chr(34) & " "
        ' The report is appended to whatever RTCONV already holds; callers clear it or save and
        ' restore it first.
        If FLAGUG2 Then RTCONV.Text = RTCONV.Text & "PT............  = " & VVPT & vbCrLf
        RTCONV.Text = RTCONV.Text & "UTM X ......  = " & VVUTMX & vbCrLf
        RTCONV.Text = RTCONV.Text & "LONGITUDE = " & VVLONGMS1 & vbCrLf
        RTCONV.Text = RTCONV.Text & "................  = " & VVLONDEC.ToString("F8").Replace(",", ".") & vbCrLf

        ABSX1 = LATGS
        Dim LATGG2 As String = CType(Math.Abs(Fix(ABSX1)), String)
        Dim LATGM2 As String = CType(Math.Abs(Fix((ABSX1 - Fix(ABSX1)) * 60)), String)
        Dim LATGS2 As String = Format(Math.Abs((((ABSX1 - Fix(ABSX1)) * 60 - Fix((ABSX1 - Fix(ABSX1)) * 60)) * 60)), "00.000")
        ' VVLATDEC keeps the hemisphere sign, negative in the south.
        VVLATDEC = ABSX1
        VVLATGMS1 = LATGG2 & "°" & LATGM2 & "'" & LATGS2 & Chr(34) & VVNS
        If VVNS = "S" Then VVLATGMS2 = "-" & LATGG2 & "°" & LATGM2 & "'" & LATGS2 & Chr(34) & " "
        If VVNS = "N" Then VVLATGMS2 = LATGG2 & "°" & LATGM2 & "'" & LATGS2 & Chr(34) & " "
        If FLAGUG1 Then RTCONV.Text = RTCONV.Text & vbCrLf
        RTCONV.Text = RTCONV.Text & "UTM Y ...... = " & VVUTMY & vbCrLf
        RTCONV.Text = RTCONV.Text & "LATITUDE.. = " & VVLATGMS1 & vbCrLf
        RTCONV.Text = RTCONV.Text & "................ = " & VVLATDEC.ToString("F8").Replace(",", ".") & vbCrLf

        FLAGCALCULA = False

    End Sub

    ''' <summary>
    ''' Prints the scale factor and meridian convergence for one point. The input is first rebuilt
    ''' in GG.MMSS form with five-digit fractional seconds, then converted back to decimal degrees.
    ''' The zone meridian is taken from the longitude itself, not from ComboBox3. The results go to
    ''' VVCM and VVFE and are appended to RTCONV.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA(ByVal XXLATDEC As Double, ByVal XXLONDEC As Double, ByVal XXNS As String, ByVal XXEW As String)
        ' FATOR DE ESCALA E CONVERGENCIA MERIDIANA DO PONTO
        ' K = k0 / Sqrt(1 - (cos(LAT) * sen(LON - MC))²)
        ' convergencia = (LON - MC) * sen(LAT)
        Dim AY1, AY2, AY3, AY4, AX1, AX2, AX3, AX4 As String
        Dim Y1, X1, LATDEC, LONDEC As Double
        Dim FUSO0, FUSO1, YY, NORI As Integer
        Dim FATORK, SINALY, ABSY, GRY, MINY0, MINY, SEGY, SINALX, ABSX, GRX, MINX0, MINX, SEGX, CONV As Double
        Dim XSINAL As String

        ' LAT em graus, minutos e segundos
        Dim ABS1 As Double = XXLATDEC
        ' Magnitudes only; the sign is put back from XXNS and XXEW after the packed value is
        ' built.
        Dim XGRAU As String = CType(Math.Abs(Fix(ABS1)), String)
        Dim XMINU As String = CType(Math.Abs(Fix((ABS1 - Fix(ABS1)) * 60)), String)
        ' The '.' is forced because Val only reads '.' as the decimal separator.
        Dim XSEGU As String = Format(Math.Abs((((ABS1 - Fix(ABS1)) * 60 - Fix((ABS1 - Fix(ABS1)) * 60)) * 60)), "00.00000").Replace(",", ".")
        AY1 = XGRAU
        AY2 = XMINU.PadLeft(2, "0"c)
        Dim XAUX As Double = Fix(Val(XSEGU))
        AY3 = XAUX.ToString().PadLeft(2, "0"c)
        XAUX = Val(XSEGU)
        AY4 = XAUX.ToString().Replace(",", ".")
        ' AY4 holds the fractional seconds as five digits, e.g. 12.34567 s gives AY3 "12" and AY4
        ' "34567", so 27°06'12.34567" packs as 27.061234567.
        XAUX = Fix((Val(AY4) - Fix(Val(AY3))) * 100000)
        AY4 = XAUX.ToString().PadLeft(5, "0"c)

        ' LON em graus, minutos e segundos
        ABS1 = XXLONDEC
        XGRAU = CType(Math.Abs(Fix(ABS1)), String)
        XMINU = CType(Math.Abs(Fix((ABS1 - Fix(ABS1)) * 60)), String)
        XSEGU = Format(Math.Abs((((ABS1 - Fix(ABS1)) * 60 - Fix((ABS1 - Fix(ABS1)) * 60)) * 60)), "00.00000").Replace(",", ".")
        AX1 = XGRAU
        AX2 = XMINU.PadLeft(2, "0"c)
        XAUX = Fix(Val(XSEGU))
        AX3 = XAUX.ToString().PadLeft(2, "0"c)
        XAUX = Val(XSEGU)
        AX4 = XAUX.ToString().Replace(",", ".")
        XAUX = Fix((Val(AX4) - Fix(Val(AX3))) * 100000)
        AX4 = XAUX.ToString().PadLeft(5, "0"c)

        Y1 = Val(AY1 & "." & AY2 & AY3 & AY4)   'LAT EM GG.MMSS
        X1 = Val(AX1 & "." & AX2 & AX3 & AX4)   'LON EM GG.MMSS
        If XXEW = "W" Then X1 = X1 * -1
        If XXEW = "E" Then X1 = X1
        If XXNS = "N" Then Y1 = Y1
        If XXNS = "S" Then Y1 = Y1 * -1

        ' GG.MMSS -> graus decimais
        SINALY = Math.Sign(Y1)
        ABSY = Y1 * SINALY
        GRY = Int(ABSY)
        MINY0 = (ABSY - GRY) * 100
        ' Minutes are rounded to six places before Int, so a value like 5.9999999 from binary
        ' noise becomes 6 rather than 5.
        MINY = Int(Math.Round(MINY0, 6))
        SEGY = (MINY0 - MINY) * 100
        SINALX = Math.Sign(X1)
        ABSX = X1 * SINALX
        GRX = Int(ABSX)
        MINX0 = (ABSX - GRX) * 100
        MINX = Int(Math.Round(MINX0, 6))
        SEGX = (MINX0 - MINX) * 100
        LATDEC = (GRY + MINY / 60 + SEGY / 3600) * SINALY
        LONDEC = (GRX + MINX / 60 + SEGX / 3600) * SINALX

        'determina o meridiano central do FUSO
        FUSO0 = CInt(Int(LONDEC / 6) * 6 + 3)
        FUSO1 = CInt(Int(FUSO0 / 6) + 31)
        YY = FUSO0
        NORI = CInt(Int(YY / 6) + 31) 'codigo do FUSO UTM

        Dim K0 As Double = 0.9996
        Dim XUM As Double = 1
        Dim COSLAT As Double = Math.Cos(RADIANOS(LATDEC))
        XAUX = LONDEC - YY
        ' Uses the formulas in the header comment, with the longitude offset from that meridian;
        ' CONV is in degrees.
        FATORK = K0 / Math.Sqrt(XUM - (COSLAT * Math.Sin(RADIANOS(XAUX))) ^ 2)
        CONV = (LONDEC - YY) * Math.Sin(RADIANOS(LATDEC))
        ' The sign is kept apart because the GMS text below is built from absolute values.
        If CONV < 0 Then
            XSINAL = "-"
        Else
            XSINAL = "+"
        End If
        ABS1 = CONV
        XGRAU = CType(Math.Abs(Fix(ABS1)), String)
        XMINU = CType(Math.Abs(Fix((ABS1 - Fix(ABS1)) * 60)), String)
        XSEGU = Format(Math.Abs((((ABS1 - Fix(ABS1)) * 60 - Fix((ABS1 - Fix(ABS1)) * 60)) * 60)), "00.000")
        VVCM = XSINAL & XGRAU & "°" & XMINU & "'" & XSEGU & Chr(34) & " "
        RTCONV.Text = RTCONV.Text & "Convergência Meridiana = " & VVCM & vbCrLf
        VVFE = Format(FATORK, "#0.00000000")
        RTCONV.Text = RTCONV.Text & "Fator de Escala K = " & VVFE & vbCrLf
        RTCONV.Text = RTCONV.Text & vbCrLf

    End Sub

    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles CMDSAIR.Click
        ' Each exit button saves an XTIPO code (0, 1, 2 or 4) together with the current indices
        ' before closing; the Load handler reads XTIPO back.
        XTIPO = 0 : GR_VAR_REGX() : Me.Close()
    End Sub

    Private Sub TXTUTMX_BeforeUpdate(ByVal Cancel As Boolean)
        TXTUTMX.Text = Format((Val(TXTUTMX.Text)), "0.000")
    End Sub

    Private Sub TXTUTMY_BeforeUpdate(ByVal Cancel As Boolean)
        TXTUTMY.Text = Format((Val(TXTUTMY.Text)), "0.000")
    End Sub

    Private Sub BTSELEPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTSELEPT.Click
        XTIPO = 1 : GR_VAR_REGX() : Me.Close()
    End Sub

    Private Sub BTINDIPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTINDIPT.Click
        XTIPO = 2 : GR_VAR_REGX() : Me.Close()
    End Sub

    'converte radianos em graus
    Private Function GRAUS(ByRef ANGR As Double) As Double
        ' Pi is computed as 4 * Atan(1).
        GRAUS = ANGR * (180 / (4 * System.Math.Atan(1)))
    End Function

    Private Sub CMDVIDEO2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDVIDEO2.Click
        XTIPO = 4 : GR_VAR_REGX() : Me.Close()
    End Sub

    'converte graus em radianos
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * System.Math.Atan(1) / 180)
    End Function

    ''' <summary>
    ''' Decimal degrees to packed GG.MMSS, e.g. 27.5 gives 27.30. Rounding can push minutes or
    ''' seconds to 60; these are carried into the next unit, so the minutes and seconds stay below
    ''' 60.
    ''' </summary>
    Function DEGGMS(ByVal AngDeg As Double) As Double
        Dim D, M, S, Wsig As Double ' graus decimais para graus, minutos e segundos (GG.MMSS)
        Dim Sinal As Integer
        Sinal = Math.Sign(AngDeg)
        AngDeg = AngDeg * Sinal 'sempre valor absoluto
        PI = 4 * System.Math.Atan(1)
        Wsig = Math.Round(AngDeg, 9)
        D = Fix(Wsig)
        Wsig = Math.Round((Wsig - D) * 60, 7)
        If Wsig >= 60 Then Wsig = Wsig - 60 : D = D + 1
        M = Fix(Wsig)
        If M >= 60 Then
            M = M - 60
            D = D + 1
        End If
        S = (Wsig - M) * 60
        If Math.Round(S, 5) >= 60 Then
            S = 60 - (Math.Round(S, 5))
            M = M + 1
            If M >= 60 Then
                M = M - 60
                D = D + 1
            End If
        End If
        DEGGMS = (D + (M / 100) + (S / 10000)) * Sinal
    End Function

    ''' <summary>
    ''' Packed GG.MMSS to decimal degrees, e.g. 27.3015 gives 27 + 30/60 + 15/3600. Rounding the
    ''' minutes to 14 places makes 0.3015 * 100 read as 30.15, so the minutes and seconds split
    ''' correctly.
    ''' </summary>
    Function GMSDEG(ByVal AngGMS As Double) As Double
        PI = 4 * System.Math.Atan(1)
        'GG.MMSS (sexagesimal) para graus decimais
        Dim D, M, S, Wsig As Double
        Dim Sinal As Integer
        Sinal = Math.Sign(AngGMS)
        AngGMS = AngGMS * Sinal 'sempre valor absoluto
        Wsig = AngGMS
        D = Fix(Wsig)
        Wsig = (Math.Round((Wsig - D) * 100, 14)) 'Minutes
        M = Fix(Wsig)
        S = (Wsig - M) * 100
        GMSDEG = (D + (M / 60) + (S / 3600)) * Sinal
    End Function

    Public Function ATanH(ByVal value As Double) As Double
        ' Finite only for arguments strictly between -1 and 1; CALCULA_UTMGEO always passes E
        ' times a value of magnitude below 1.
        ATanH = Math.Log((1 + value) / (1 - value)) / 2
    End Function

    Public Function ASinH(ByVal value As Double) As Double
        ' ASinH uses the identity ln(x + sqrt(x² + 1)).
        ASinH = Math.Log(value + Math.Sqrt(value * value + 1))
    End Function

    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        ' IDATUM follows the datum combo, so both the next calculation and GR_VAR_REGX use the
        ' current choice.
        IDATUM = CType(ComboBox2.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' The combo handlers below keep each index field equal to its combo's selection;
        ' GR_VAR_REGX saves those fields.
        IMC = CType(ComboBox3.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        IHE = CType(ComboBox4.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' IARQU decides the column order read by CMDSELECIONA_Click.
        IARQU = CType(ComboBox5.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ISEP = CType(ComboBox6.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        IEXT = CType(ComboBox7.SelectedIndex, Short)
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ' IARQG decides the output layout written by CMDSELECIONA_Click.
        IARQG = CType(ComboBox8.SelectedIndex, Short)
    End Sub

End Class
