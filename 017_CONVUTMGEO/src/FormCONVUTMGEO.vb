' Converts UTM coordinates to geographic latitude and longitude, for one typed point or for a
' comma-separated file, and reports meridian convergence and scale factor. It also adds a third
' conversion mode that maps UTM to a local topographic system (STL, through ClassSTL) or to a
' local topographic plane (PTL, through ClassPTL). Loading the form reads saved choices from the
' registry, fills the combo boxes and then builds the STL/PTL controls in code. The radio buttons,
' municipality table and layout routines switch the screen between the two arrangements.
' CALCULA_UTMGEO is the shared inverse projection: it writes its results into the VV fields and
' appends a report to RTCONV, which the STL path saves and restores around each call.
Option Compare Text
Imports System.IO
Imports System.Text
Imports System.Math
Imports Microsoft.Win32
Public Class FormCONVUTMGEO
    ' Variaveis que o modulo de conversao de Sistemas STL
    Dim GBSTL As GroupBox
    Dim RBPTL As RadioButton
    Dim RBSTL As RadioButton
    Dim PNSTL As Panel
    Dim PNPTL As Panel
    Dim CBMUNIC As ComboBox
    Dim BTRECMUN As Button
    Dim BTGRAVMUN As Button
    Dim TXTLAT0 As TextBox
    Dim TXTLON0 As TextBox
    Dim TXTHT As TextBox
    Dim TXTCX0 As TextBox
    Dim TXTCY0 As TextBox
    Dim CKCONV As CheckBox
    Dim TXTEAM As TextBox
    Dim TXTNAM As TextBox
    Dim TXTXLOC As TextBox
    Dim TXTYLOC As TextBox
    Dim TXTHTA As TextBox
    Dim BTUSAPT As Button
    ''' <summary>
    ''' Parallel to CBMUNIC but shifted by one: combo index 0 is the placeholder entry, so combo
    ''' index i maps to LSTMUNIC(i - 1).
    ''' </summary>
    Dim LSTMUNIC As List(Of ModSTL.MUNICIPIO_STL)
    ''' <summary>
    ''' Set on the first call of MONTA_PAINEL_STL so the controls and event handlers are built and
    ''' attached only once.
    ''' </summary>
    Dim FLAGMONTOU As Boolean = False
    ''' <summary>
    ''' True only when the last read of the municipality table succeeded; when it is False,
    ''' STL_GRAVA_MUNICIPIO refuses to write over an existing file, so the in-memory list never
    ''' replaces a table that could not be read.
    ''' </summary>
    Dim FLAGLEUMUN As Boolean = False
    ''' <summary>
    ''' Index of the "UTM -&gt; STL / PTL" entry in ComboBox1, placed after the two entries added on
    ''' load (0 geographic to UTM, 1 UTM to geographic).
    ''' </summary>
    Private Const ICONV_STL As Integer = 2
    ''' <summary>
    ''' Layout of RTCONV, GroupBox2, CMDVIDEO2, CMDSAIR and the client area, captured by
    ''' GUARDA_ORIGINAIS before the STL panel exists; ARRUMA_TELA restores these values.
    ''' </summary>
    Dim RTTOP0 As Integer
    Dim RTALT0 As Integer
    Dim RTLEF0 As Integer
    Dim RTLAR0 As Integer
    Dim GB2TOP0 As Integer
    Dim GB2LEF0 As Integer
    Dim VIDTOP0 As Integer
    Dim VIDLEF0 As Integer
    Dim SAITOP0 As Integer
    Dim SAILEF0 As Integer
    Dim CLIW0 As Integer
    Dim CLIH0 As Integer
    Dim SCROLL0 As ScrollBars
    ''' <summary>
    ''' Left edge and width of GroupBox2, reused as the column for GBSTL so both boxes line up.
    ''' </summary>
    Dim COLX As Integer
    Dim COLW As Integer
    ''' <summary>
    ''' Original caption of CMDSELECIONA, restored when leaving STL mode.
    ''' </summary>
    Dim TXTSEL0 As String = ""
    ''' <summary>
    ''' Line height of the bold panel font and a spacing unit derived from it by METRICAS; every
    ''' offset in the panel is built from these two values.
    ''' </summary>
    Dim UALT As Integer
    Dim UESP As Integer
    Dim FONTESTL As Font

    Dim PI As Double
    Dim XFATORESCALA As String
    ''' <summary>
    ''' Combo item texts; XLMC holds central meridian degrees and lines up index by index with the
    ''' zone labels in XLFM, so XLMC(IMC) is the meridian for the selected label.
    ''' </summary>
    Dim XLCONV(1) As String
    Dim XLDATUM(3) As String
    Dim XLNS(1) As String
    Dim XLEW(1) As String
    Dim XLMC(14) As String
    Dim XLFM(14) As String
    Dim XLFU(14) As String
    Dim XLARU(1) As String
    Dim XLARG(3) As String
    ''' <summary>
    ''' Selected combo indices, read by LE_VAR_REGX and written back by GR_VAR_REGX.
    ''' </summary>
    Dim IARQU As Short
    Dim IARQG As Short
    Dim XLSEP(0) As String
    Dim XLEXT(0) As String
    Dim ISEP As Short
    Dim IEXT As Short
    Dim IDATUM As Short
    Dim IMC As Short
    Dim IHE As Short
    Dim ILX As Short
    Dim ILY As Short
    Dim IEW As Short
    Dim FLAGCALCULA As Boolean
    ''' <summary>
    ''' Results of CALCULA_UTMGEO (decimal and formatted latitude/longitude) and of
    ''' CALCULA_CONVERGENCIA_FATORDEESCALA (VVCM, VVFE), plus the current point name and UTM texts
    ''' that are echoed into the report.
    ''' </summary>
    Dim VVLATDEC As Double
    Dim VVLONDEC As Double
    Dim VVNS As String
    Dim VVEW As String
    Dim VVCM As String
    Dim VVFE As String
    Dim VVMC As String
    Dim VVLATGMS1 As String
    Dim VVLATGMS2 As String
    Dim VVLONGMS1 As String
    Dim VVLONGMS2 As String
    Dim VVPT As String
    Dim VVUTMX As String
    Dim VVUTMY As String
    Dim VVUTMZ As String
    ''' <summary>
    ''' Report layout switches read by CALCULA_UTMGEO: FLAGUG2 adds a point-name line (file mode),
    ''' FLAGUG1 adds a blank line between the longitude and latitude blocks (single-point mode).
    ''' </summary>
    Dim FLAGUG1 As Boolean
    Dim FLAGUG2 As Boolean

    ''' <summary>
    ''' Must run before any repositioning, because ARRUMA_TELA treats these snapshots as the layout
    ''' to return to when the STL panel is hidden.
    ''' </summary>
    Private Sub GUARDA_ORIGINAIS()
        RTTOP0 = RTCONV.Top
        RTALT0 = RTCONV.Height
        RTLEF0 = RTCONV.Left
        RTLAR0 = RTCONV.Width
        GB2TOP0 = GroupBox2.Top
        GB2LEF0 = GroupBox2.Left
        VIDTOP0 = CMDVIDEO2.Top
        VIDLEF0 = CMDVIDEO2.Left
        SAITOP0 = CMDSAIR.Top
        SAILEF0 = CMDSAIR.Left
        CLIW0 = Me.ClientSize.Width
        CLIH0 = Me.ClientSize.Height
        SCROLL0 = RTCONV.ScrollBars
    End Sub

    ''' <summary>
    ''' Measuring "Xg" gives a height that covers both ascender and descender. UESP is a quarter of
    ''' that height but never less than 3 pixels: a height of 17 gives 4, and a height of 10 gives
    ''' 3.
    ''' </summary>
    Private Sub METRICAS()
        FONTESTL = New Font(Me.Font.FontFamily, Me.Font.SizeInPoints + 1.0F, FontStyle.Bold)
        Dim XTAM As Size = TextRenderer.MeasureText("Xg", FONTESTL)
        UALT = XTAM.Height
        UESP = Math.Max(3, UALT \ 4)
    End Sub

    Private Function LARGURA_TEXTO(XT As String) As Integer
        Return TextRenderer.MeasureText(XT, FONTESTL).Width
    End Function

    ''' <summary>
    ''' Chooses the long caption only when it fits the column width in the panel font, so labels do
    ''' not clip; otherwise it returns the short caption without measuring it.
    ''' </summary>
    Private Function CABE(XLONGO As String, XCURTO As String, XLARG As Integer) As String
        If LARGURA_TEXTO(XLONGO) <= XLARG Then Return XLONGO Else Return XCURTO
    End Function

    ''' <summary>
    ''' Builds the STL/PTL group box, stacking controls from the top with a running Y offset that
    ''' PONHA advances. Both panels sit at the same spot under the radio buttons, and only one is
    ''' visible at a time. Handlers are attached near the end and the municipality table is loaded
    ''' last, so its SelectedIndex change finds every control in place. ComboBox1 must already hold
    ''' its load-time entries.
    ''' </summary>
    Public Sub MONTA_PAINEL_STL()
        If FLAGMONTOU Then Exit Sub
        FLAGMONTOU = True
        METRICAS()
        GUARDA_ORIGINAIS()
        TXTSEL0 = CMDSELECIONA.Text
        COLX = GroupBox2.Left
        COLW = GroupBox2.Width
        ' Inner width leaves a margin of 2·UESP on each side. With COLW 300 and UESP 4 it is 284,
        ' so two columns (XMEIA) get (284 - 8) \ 2 = 138 each, and three columns (XTER) get (284 -
        ' 16) \ 3 = 89 with a step of 97.
        Dim XMARG As Integer = 2 * UESP
        Dim XLARGI As Integer = COLW - 4 * UESP
        GBSTL = New GroupBox()
        GBSTL.Text = "SISTEMA TOPOGRAFICO LOCAL"
        GBSTL.Font = FONTESTL
        GBSTL.Location = New Point(COLX, GroupBox1.Top)
        GBSTL.Width = COLW
        GBSTL.Visible = False
        Me.Controls.Add(GBSTL)
        Dim XY As Integer = UALT + 2 * UESP
        RBPTL = NOVO_RADIO("PTL - Plano Topografico Local", XMARG, XY, XLARGI)
        RBPTL.Checked = True
        GBSTL.Controls.Add(RBPTL)
        XY += RBPTL.Height + UESP
        RBSTL = NOVO_RADIO("STL - NBR 14166 (normativo)", XMARG, XY, XLARGI)
        GBSTL.Controls.Add(RBSTL)
        XY += RBSTL.Height + 2 * UESP
        ' Both panels start at this Y, directly under the second radio button.
        Dim XYPN As Integer = XY
        Dim XMEIA As Integer = (XLARGI - 2 * UESP) \ 2
        PNSTL = New Panel()
        PNSTL.Location = New Point(XMARG, XYPN)
        PNSTL.Width = XLARGI
        PNSTL.Visible = False
        GBSTL.Controls.Add(PNSTL)
        Dim XYP As Integer = 0
        XYP = PONHA(PNSTL, ROTULO("MUNICIPIO / SISTEMA", 0, XYP, XLARGI), XYP)
        ' Created first at a dummy location so its width is known; the combo then takes the rest
        ' of the row, and the button is placed at the right edge, raised by half a spacing unit.
        BTRECMUN = NOVO_BOTAO("Recarregar", 0, 0, LARGURA_TEXTO("Recarregar") + 4 * UESP)
        CBMUNIC = New ComboBox()
        CBMUNIC.DropDownStyle = ComboBoxStyle.DropDownList
        CBMUNIC.Location = New Point(0, XYP)
        CBMUNIC.Width = XLARGI - BTRECMUN.Width - UESP
        PNSTL.Controls.Add(CBMUNIC)
        BTRECMUN.Location = New Point(XLARGI - BTRECMUN.Width, XYP - UESP \ 2)
        PNSTL.Controls.Add(BTRECMUN)
        XYP += Math.Max(CBMUNIC.Height, BTRECMUN.Height) + 2 * UESP
        ' Latitude and longitude labels share one row; only the second goes through PONHA, so the
        ' Y offset advances once per row. Every multi-column row below follows the same pattern.
        PNSTL.Controls.Add(ROTULO(CABE("LATITUDE DA ORIGEM (sul negativo)", "LATITUDE DA ORIGEM", XMEIA), 0, XYP, XMEIA))
        XYP = PONHA(PNSTL, ROTULO(CABE("LONGITUDE DA ORIGEM (oeste negativo)", "LONGITUDE DA ORIGEM", XMEIA), XMEIA + 2 * UESP, XYP, XMEIA), XYP)
        ' Default origin values, shown until a municipality is picked from the table.
        TXTLAT0 = CAIXA("-27.100000", 0, XYP, XMEIA)
        TXTLON0 = CAIXA("-52.615000", XMEIA + 2 * UESP, XYP, XMEIA)
        PNSTL.Controls.Add(TXTLAT0)
        XYP = PONHA(PNSTL, TXTLON0, XYP) + UESP
        Dim XTER As Integer = (XLARGI - 4 * UESP) \ 3
        Dim XPASSO As Integer = XTER + 2 * UESP
        PNSTL.Controls.Add(ROTULO(CABE("Ht DO PLANO TOPOGRAFICO (m)", "Ht DO PLANO (m)", XTER), 0, XYP, XTER))
        PNSTL.Controls.Add(ROTULO("CONSTANTE X0", XPASSO, XYP, XTER))
        XYP = PONHA(PNSTL, ROTULO("CONSTANTE Y0", 2 * XPASSO, XYP, XTER), XYP)
        TXTHT = CAIXA("0.000", 0, XYP, XTER)
        TXTCX0 = CAIXA("150000.000", XPASSO, XYP, XTER)
        TXTCY0 = CAIXA("250000.000", 2 * XPASSO, XYP, XTER)
        PNSTL.Controls.Add(TXTHT)
        PNSTL.Controls.Add(TXTCX0)
        XYP = PONHA(PNSTL, TXTCY0, XYP) + 2 * UESP
        CKCONV = New CheckBox()
        CKCONV.Text = "Calcular convergencia meridiana"
        CKCONV.AutoSize = True
        CKCONV.Checked = True
        CKCONV.Location = New Point(0, XYP)
        XYP = PONHA(PNSTL, CKCONV, XYP) + UESP
        BTGRAVMUN = NOVO_BOTAO("Gravar sistema na tabela", 0, XYP, XLARGI)
        XYP = PONHA(PNSTL, BTGRAVMUN, XYP)
        ' Panel height equals the final running offset, which ARRUMA_TELA uses to size the group
        ' box.
        PNSTL.Height = XYP
        PNPTL = New Panel()
        PNPTL.Location = New Point(XMARG, XYPN)
        PNPTL.Width = XLARGI
        PNPTL.Visible = True
        GBSTL.Controls.Add(PNPTL)
        XYP = 0
        PNPTL.Controls.Add(ROTULO(CABE("PONTO DE AMARRACAO - UTM ESTE", "AMARRACAO - UTM ESTE", XMEIA), 0, XYP, XMEIA))
        XYP = PONHA(PNPTL, ROTULO(CABE("PONTO DE AMARRACAO - UTM NORTE", "AMARRACAO - UTM NORTE", XMEIA), XMEIA + 2 * UESP, XYP, XMEIA), XYP)
        TXTEAM = CAIXA("0.000", 0, XYP, XMEIA)
        TXTNAM = CAIXA("0.000", XMEIA + 2 * UESP, XYP, XMEIA)
        PNPTL.Controls.Add(TXTEAM)
        XYP = PONHA(PNPTL, TXTNAM, XYP) + UESP
        ' Copies the typed UTM point into the anchor fields; hidden here and shown by
        ' ACOMODA_ESQUERDA only in STL mode.
        BTUSAPT = NOVO_BOTAO("Usar o ponto", 0, 0, LARGURA_TEXTO("Usar o ponto") + 4 * UESP)
        BTUSAPT.Visible = False
        PNPTL.Controls.Add(BTUSAPT)
        PNPTL.Controls.Add(ROTULO("X LOCAL ATRIBUIDO", 0, XYP, XMEIA))
        XYP = PONHA(PNPTL, ROTULO("Y LOCAL ATRIBUIDO", XMEIA + 2 * UESP, XYP, XMEIA), XYP)
        TXTXLOC = CAIXA("1000.000", 0, XYP, XMEIA)
        TXTYLOC = CAIXA("1000.000", XMEIA + 2 * UESP, XYP, XMEIA)
        PNPTL.Controls.Add(TXTXLOC)
        XYP = PONHA(PNPTL, TXTYLOC, XYP) + UESP
        XYP = PONHA(PNPTL, ROTULO(CABE("ALTITUDE DE REFERENCIA Ht (m)", "ALTITUDE Ht (m)", XMEIA), 0, XYP, XMEIA), XYP)
        TXTHTA = CAIXA("0.000", 0, XYP, XMEIA)
        XYP = PONHA(PNPTL, TXTHTA, XYP)
        PNPTL.Height = XYP
        ' Sizes the group box to the visible PTL panel before any handler is attached.
        AJUSTA_ALTURA()
        AddHandler RBPTL.CheckedChanged, AddressOf STL_MODO_MUDOU
        AddHandler RBSTL.CheckedChanged, AddressOf STL_MODO_MUDOU
        AddHandler BTRECMUN.Click, AddressOf STL_RECARREGA_MUNICIPIOS
        AddHandler CBMUNIC.SelectedIndexChanged, AddressOf STL_MUNICIPIO_MUDOU
        AddHandler BTGRAVMUN.Click, AddressOf STL_GRAVA_MUNICIPIO
        AddHandler BTUSAPT.Click, AddressOf PTL_USA_PONTO
        ' Adds the STL entry only when ComboBox1 has at most two items; with the two load-time
        ' entries present, it lands at index ICONV_STL.
        If ComboBox1.Items.Count <= ICONV_STL Then ComboBox1.Items.Add("UTM -> STL / PTL")
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf STL_TIPO_MUDOU
        ' CMDCALCULA also keeps its designer handler. CMDCALCULA_Click returns unless ICONV is 1,
        ' and STL_CALCULAR returns unless index 2 is selected, so only one of them acts on a
        ' click.
        AddHandler CMDCALCULA.Click, AddressOf STL_CALCULAR
        ' Called directly with no sender to fill the municipality combo for the first time.
        STL_RECARREGA_MUNICIPIOS(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs together with ComboBox1_SelectedIndexChanged on every change of conversion type; it
    ''' toggles the STL box and lays out the form again.
    ''' </summary>
    Private Sub STL_TIPO_MUDOU(sender As Object, e As EventArgs)
        GBSTL.Visible = (ComboBox1.SelectedIndex = ICONV_STL)
        ACOMODA_ESQUERDA()
        ARRUMA_TELA()
    End Sub

    ''' <summary>
    ''' In STL mode, GroupBox1 is hidden and disabled, ComboBox8 (geographic output layout) and
    ''' Label7 are disabled, and the select button's caption says the file is converted directly.
    ''' </summary>
    Private Sub ACOMODA_ESQUERDA()
        Dim XSTL As Boolean = (ComboBox1.SelectedIndex = ICONV_STL)
        GroupBox1.Visible = Not XSTL
        GroupBox1.Enabled = Not XSTL
        If BTUSAPT IsNot Nothing Then BTUSAPT.Visible = XSTL
        ComboBox8.Enabled = Not XSTL
        Label7.Enabled = Not XSTL
        If XSTL Then
            CMDSELECIONA.Text = "SELECIONAR ARQUIVO E CONVERTER >>>"
        Else
            CMDSELECIONA.Text = TXTSEL0
        End If
    End Sub

    ''' <summary>
    ''' When the STL box is hidden, every moved control returns to its GUARDA_ORIGINAIS position and
    ''' size. When it is visible, GBSTL takes GroupBox1's place and its height follows whichever
    ''' panel is shown. GroupBox2 is then pushed below it, and the client area grows only if
    ''' GroupBox2 would fall outside the original height.
    ''' </summary>
    Private Sub ARRUMA_TELA()
        ' Can be reached before MONTA_PAINEL_STL has built the box.
        If GBSTL Is Nothing Then Exit Sub
        If Not GBSTL.Visible Then
            GroupBox2.Left = GB2LEF0
            GroupBox2.Top = GB2TOP0
            RTCONV.Left = RTLEF0
            RTCONV.Top = RTTOP0
            RTCONV.Width = RTLAR0
            RTCONV.Height = RTALT0
            RTCONV.ScrollBars = SCROLL0
            CMDVIDEO2.Left = VIDLEF0
            CMDVIDEO2.Top = VIDTOP0
            CMDSAIR.Left = SAILEF0
            CMDSAIR.Top = SAITOP0
            Me.ClientSize = New Size(CLIW0, CLIH0)
        Else
            RTCONV.Left = RTLEF0
            RTCONV.Top = RTTOP0
            RTCONV.Width = RTLAR0
            RTCONV.Height = RTALT0
            RTCONV.ScrollBars = ScrollBars.Both
            CMDVIDEO2.Left = VIDLEF0
            CMDVIDEO2.Top = VIDTOP0
            CMDSAIR.Left = SAILEF0
            CMDSAIR.Top = SAITOP0
            Dim XTOPO As Integer = GroupBox1.Top
            GBSTL.Left = COLX
            GBSTL.Top = XTOPO
            GBSTL.Width = COLW
            Dim XALT As Integer = PNPTL.Height
            If PNSTL.Visible Then XALT = PNSTL.Height
            ' PNSTL and PNPTL share the same top, so PNSTL.Top serves for either; 3·UESP leaves a
            ' bottom margin inside the frame.
            GBSTL.Height = PNSTL.Top + XALT + 3 * UESP
            XTOPO = GBSTL.Bottom + 2 * UESP
            GroupBox2.Left = COLX
            GroupBox2.Top = XTOPO
            ' Width stays at the original; height is at least the original, so the form never
            ' shrinks below its designed size.
            Me.ClientSize = New Size(CLIW0, Math.Max(CLIH0, GroupBox2.Bottom + 3 * UESP))
        End If
    End Sub

    Private Sub STL_CALCULAR(sender As Object, e As EventArgs)
        If ComboBox1.SelectedIndex <> ICONV_STL Then Exit Sub
        STL_CONVERTE_PONTO(sender, e)
    End Sub

    ''' <summary>
    ''' Adds the control to the container and returns the Y for the next row: the control's bottom
    ''' plus one spacing unit.
    ''' </summary>
    Private Function PONHA(XPN As Control, XC As Control, XY As Integer) As Integer
        XPN.Controls.Add(XC)
        Return XY + XC.Height + UESP
    End Function

    ''' <summary>
    ''' Fixed-size label, one spacing unit taller than a text line so descenders are not cut.
    ''' </summary>
    Private Function ROTULO(XT As String, XX As Integer, XY As Integer, XW As Integer) As Label
        Dim XR As New Label()
        XR.AutoSize = False
        XR.Text = XT
        XR.Location = New Point(XX, XY)
        XR.Width = XW
        XR.Height = UALT + UESP
        Return XR
    End Function

    Private Function CAIXA(XT As String, XX As Integer, XY As Integer, XW As Integer) As TextBox
        Dim XR As New TextBox()
        XR.Text = XT
        XR.Location = New Point(XX, XY)
        XR.Width = XW
        Return XR
    End Function

    Private Function NOVO_RADIO(XT As String, XX As Integer, XY As Integer, XW As Integer) As RadioButton
        Dim XR As New RadioButton()
        XR.AutoSize = True
        XR.Text = XT
        XR.Location = New Point(XX, XY)
        Return XR
    End Function

    ''' <summary>
    ''' Button height is one text line plus three spacing units.
    ''' </summary>
    Private Function NOVO_BOTAO(XT As String, XX As Integer, XY As Integer, XW As Integer) As Button
        Dim XR As New Button()
        XR.Text = XT
        XR.Location = New Point(XX, XY)
        XR.Width = XW
        XR.Height = UALT + 3 * UESP
        Return XR
    End Function

    ''' <summary>
    ''' Shows the panel of the checked mode, then updates the left column and heights. Both radio
    ''' buttons raise this event, so it runs twice per switch and ends in the same state.
    ''' </summary>
    Private Sub STL_MODO_MUDOU(sender As Object, e As EventArgs)
        PNSTL.Visible = RBSTL.Checked
        PNPTL.Visible = RBPTL.Checked
        ACOMODA_ESQUERDA()
        AJUSTA_ALTURA()
    End Sub

    Private Sub AJUSTA_ALTURA()
        ARRUMA_TELA()
    End Sub

    ''' <summary>
    ''' The municipality table sits in the folder of the running assembly, under the file name held
    ''' in ModSTL.STL_ARQ_MUNICIPIOS.
    ''' </summary>
    Private Function STL_ARQ_MUNICIPIOS() As String
        Dim XPASTA As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Return Path.Combine(XPASTA, ModSTL.STL_ARQ_MUNICIPIOS)
    End Function

    ''' <summary>
    ''' A failed read leaves an empty list and FLAGLEUMUN False instead of raising, so the combo
    ''' still shows the placeholder. Setting SelectedIndex to 0 fires STL_MUNICIPIO_MUDOU, which
    ''' ignores index 0 and leaves the typed parameters alone.
    ''' </summary>
    Private Sub STL_RECARREGA_MUNICIPIOS(sender As Object, e As EventArgs)
        Try
            LSTMUNIC = ModSTL.STL_LE_MUNICIPIOS(STL_ARQ_MUNICIPIOS())
            FLAGLEUMUN = True
        Catch ex As Exception
            LSTMUNIC = New List(Of ModSTL.MUNICIPIO_STL)
            FLAGLEUMUN = False
        End Try
        CBMUNIC.Items.Clear()
        CBMUNIC.Items.Add("<informar os parametros abaixo>")
        For Each XM As ModSTL.MUNICIPIO_STL In LSTMUNIC
            CBMUNIC.Items.Add(XM.NOME & " - " & XM.UF)
        Next
        CBMUNIC.SelectedIndex = 0
    End Sub

    Private Sub STL_MUNICIPIO_MUDOU(sender As Object, e As EventArgs)
        ' Index 0 is the placeholder and -1 means nothing is selected; neither changes the fields.
        If CBMUNIC.SelectedIndex <= 0 Then Exit Sub
        Dim XM As ModSTL.MUNICIPIO_STL = LSTMUNIC(CBMUNIC.SelectedIndex - 1)
        ' Nine decimals for the origin angles, three for height and constants.
        TXTLAT0.Text = ModSTL.STL_FMT(XM.LAT, 9)
        TXTLON0.Text = ModSTL.STL_FMT(XM.LON, 9)
        TXTHT.Text = ModSTL.STL_FMT(XM.HT, 3)
        TXTCX0.Text = ModSTL.STL_FMT(XM.X0, 3)
        TXTCY0.Text = ModSTL.STL_FMT(XM.Y0, 3)
    End Sub

    Private Sub STL_GRAVA_MUNICIPIO(sender As Object, e As EventArgs)
        ' An existing table that could not be read is not rewritten.
        If Not FLAGLEUMUN AndAlso File.Exists(STL_ARQ_MUNICIPIOS()) Then
            MsgBox("Nao foi possivel ler a tabela MUNICIPIOS_STL.TXT; o sistema nao foi gravado.")
            Exit Sub
        End If
        ' An empty or cancelled name stops here; a cancelled UF becomes an empty string.
        Dim XNOME As String = InputBox("Nome do municipio / sistema:", "STL", "")
        If XNOME Is Nothing OrElse XNOME.Trim().Length = 0 Then Exit Sub
        Dim XUF As String = InputBox("UF:", "STL", "")
        If XUF Is Nothing Then XUF = ""
        Dim XM As New ModSTL.MUNICIPIO_STL()
        ' Semicolons in the typed name and UF become spaces before the record is stored.
        XM.NOME = XNOME.Trim().Replace(";", " ")
        XM.UF = XUF.Trim().Replace(";", " ")
        ' The record takes whatever parameters are currently in the text boxes, whether typed or
        ' loaded from another entry.
        XM.LAT = ModSTL.STL_VAL(TXTLAT0.Text)
        XM.LON = ModSTL.STL_VAL(TXTLON0.Text)
        XM.HT = ModSTL.STL_VAL(TXTHT.Text)
        XM.X0 = ModSTL.STL_VAL(TXTCX0.Text)
        XM.Y0 = ModSTL.STL_VAL(TXTCY0.Text)
        XM.FONTE = "cadastro manual"
        XM.DATA = DateTime.Now.ToString("dd/MM/yyyy")
        If LSTMUNIC Is Nothing Then LSTMUNIC = New List(Of ModSTL.MUNICIPIO_STL)
        ' The new record is appended to the in-memory list before writing, so it stays in the list
        ' even when the write fails. After a successful write, the reload rebuilds the combo from
        ' the file.
        LSTMUNIC.Add(XM)
        Try
            ModSTL.STL_GRAVA_MUNICIPIOS(STL_ARQ_MUNICIPIOS(), LSTMUNIC)
            STL_RECARREGA_MUNICIPIOS(Nothing, EventArgs.Empty)
            MsgBox("Sistema gravado em MUNICIPIOS_STL.TXT")
        Catch ex As Exception
            MsgBox("Nao foi possivel gravar a tabela: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' TXTUTMX/TXTUTMY hold the point typed in the main UTM fields.
    ''' </summary>
    Private Sub PTL_USA_PONTO(sender As Object, e As EventArgs)
        TXTEAM.Text = TXTUTMX.Text
        TXTNAM.Text = TXTUTMY.Text
    End Sub

    ''' <summary>
    ''' Wraps CALCULA_UTMGEO for the STL/PTL paths. It takes the zone meridian and hemisphere from
    ''' the combos, forces west longitudes, and restores RTCONV afterwards, because CALCULA_UTMGEO
    ''' appends its report there. Signs come from the hemisphere letters: with S, a latitude of
    ''' magnitude 27.1 becomes -27.1, and W makes the longitude negative.
    ''' </summary>
    Private Sub STL_UTM_PARA_GEO(XE As Double, XN As Double, ByRef XLAT As Double, ByRef XLON As Double)
        Dim XTEXTO As String = RTCONV.Text
        VVNS = ComboBox4.Text
        VVEW = "W"
        IMC = ComboBox3.SelectedIndex
        VVMC = XLMC(IMC)
        VVUTMX = ModSTL.STL_FMT(XE, 3)
        VVUTMY = ModSTL.STL_FMT(XN, 3)
        ' VVMC is the two-digit meridian text from XLMC, converted to a whole number;
        ' CALCULA_UTMGEO negates it for west.
        CALCULA_UTMGEO(IDATUM, XN, XE, CInt(ModSTL.STL_VAL(VVMC)), VVNS, VVEW)
        RTCONV.Text = XTEXTO
        XLAT = Abs(VVLATDEC)
        XLON = Abs(VVLONDEC)
        If VVNS = "S" Then XLAT = -XLAT
        If VVEW = "W" Then XLON = -XLON
    End Sub

    ''' <summary>
    ''' Origin, height and X0/Y0 constants come from the STL panel; the datum is the one selected in
    ''' ComboBox2.
    ''' </summary>
    Private Function STL_MONTA_SISTEMA() As ClassSTL
        Return New ClassSTL(ModSTL.STL_VAL(TXTLAT0.Text), ModSTL.STL_VAL(TXTLON0.Text), ModSTL.STL_VAL(TXTHT.Text), IDATUM, ModSTL.STL_VAL(TXTCX0.Text), ModSTL.STL_VAL(TXTCY0.Text))
    End Function

    ''' <summary>
    ''' The anchor point is converted to geographic coordinates only to build a ClassSTL at it,
    ''' using the constants ModSTL.STL_X0/STL_Y0. That object's RM, together with the anchor's UTM
    ''' and assigned local coordinates, defines the ClassPTL.
    ''' </summary>
    Private Function PTL_MONTA_SISTEMA() As ClassPTL
        Dim XEAM As Double = ModSTL.STL_VAL(TXTEAM.Text)
        Dim XNAM As Double = ModSTL.STL_VAL(TXTNAM.Text)
        Dim XLAT As Double
        Dim XLON As Double
        STL_UTM_PARA_GEO(XEAM, XNAM, XLAT, XLON)
        Dim XSTL As New ClassSTL(XLAT, XLON, ModSTL.STL_VAL(TXTHTA.Text), IDATUM, ModSTL.STL_X0, ModSTL.STL_Y0)
        Return New ClassPTL(XEAM, XNAM, ModSTL.STL_VAL(TXTXLOC.Text), ModSTL.STL_VAL(TXTYLOC.Text), ModSTL.STL_VAL(TXTHTA.Text), XSTL.RM)
    End Function

    ''' <summary>
    ''' Converts the single typed UTM point. In PTL mode the report shows the combined factor and
    ''' local X/Y, then returns. In STL mode the point goes from UTM to geographic to STL and is
    ''' checked by VALIDA with no height (0 and False). The optional convergence, the plane drop and
    ''' any validation message are then appended, and status 2 also raises a critical message box.
    ''' </summary>
    Private Sub STL_CONVERTE_PONTO(sender As Object, e As EventArgs)
        Dim XE As Double
        Dim XN As Double
        Dim XLAT As Double
        Dim XLON As Double
        Dim XSTL As ClassSTL
        Dim XX As Double
        Dim XY As Double
        Dim XQUEDA As Double
        Dim XMSG As String
        Dim XSTATUS As Integer
        Dim XPTL As ClassPTL
        Dim XXL As Double
        Dim XYL As Double
        Try
            XE = ModSTL.STL_VAL(TXTUTMX.Text)
            XN = ModSTL.STL_VAL(TXTUTMY.Text)
            If RBPTL.Checked Then
                XPTL = PTL_MONTA_SISTEMA()
                XPTL.DE_UTM(XE, XN, XXL, XYL)
                RTCONV.Text = vbCrLf & "PLANO TOPOGRAFICO LOCAL (PTL)" & vbCrLf & "UTM E ............. = " & ModSTL.STL_FMT(XE, 3) & vbCrLf & "UTM N ............. = " & ModSTL.STL_FMT(XN, 3) & vbCrLf & "Fator combinado ... = " & ModSTL.STL_FMT(XPTL.FATOR, 9) & vbCrLf & "X local ........... = " & ModSTL.STL_FMT(XXL, 3) & vbCrLf & "Y local ........... = " & ModSTL.STL_FMT(XYL, 3) & vbCrLf
                Exit Sub
            End If
            STL_UTM_PARA_GEO(XE, XN, XLAT, XLON)
            XSTL = STL_MONTA_SISTEMA()
            XSTL.DE_GEODESICAS(XLAT, XLON, XX, XY, XQUEDA)
            XMSG = ""
            XSTATUS = XSTL.VALIDA(XX, XY, 0.0, False, XMSG)
            RTCONV.Text = vbCrLf & "SISTEMA TOPOGRAFICO LOCAL - NBR 14166" & vbCrLf & "UTM E ............. = " & ModSTL.STL_FMT(XE, 3) & vbCrLf & "UTM N ............. = " & ModSTL.STL_FMT(XN, 3) & vbCrLf & "Latitude .......... = " & ModSTL.STL_FMT(XLAT, 9) & vbCrLf & "Longitude ......... = " & ModSTL.STL_FMT(XLON, 9) & vbCrLf & "X ................. = " & ModSTL.STL_FMT(XX, 3) & vbCrLf & "Y ................. = " & ModSTL.STL_FMT(XY, 3) & vbCrLf
            If CKCONV.Checked Then RTCONV.Text = RTCONV.Text & "Convergencia ...... = " & XSTL.CONVERGENCIA_GMS(XLAT, XLON) & vbCrLf
            RTCONV.Text = RTCONV.Text & "Queda sob o plano . = " & ModSTL.STL_FMT(XQUEDA, 3) & " m" & vbCrLf
            If XMSG.Length > 0 Then
                RTCONV.Text = RTCONV.Text & XMSG
                If XSTATUS = 2 Then MsgBox(XMSG, MsgBoxStyle.Critical, "STL - fora dos limites")
            End If
        Catch ex As Exception
            MsgBox("Erro na conversao: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a whole point file in one pass. For "pts.txt" the output is "pts-STL.txt" or
    ''' "pts-PTL.txt", plus "pts-STL-CONV.txt" in STL mode with convergence checked. Each file opens
    ''' with the header from ClassSTL/ClassPTL, and rejected or warned points are written as "*"
    ''' comment lines. A summary with counts and up to eight messages of each kind goes to RTCONV.
    ''' </summary>
    Private Sub STL_CONVERTE_ARQUIVO(sender As Object, e As EventArgs)
        Dim XDLG As New OpenFileDialog()
        XDLG.Title = "Arquivo de pontos UTM"
        XDLG.Filter = "Texto (*.txt;*.csv)|*.txt;*.csv|Todos (*.*)|*.*"
        If XDLG.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim XARQE As String = XDLG.FileName
        Dim XARQS As String = Path.Combine(Path.GetDirectoryName(XARQE), Path.GetFileNameWithoutExtension(XARQE) & If(RBSTL.Checked, "-STL", "-PTL") & Path.GetExtension(XARQE))
        ' Index 1 of the UTM layout combo means the file has Y (north) before X (east).
        Dim XINV As Boolean = (ComboBox5.SelectedIndex = 1)
        Dim XLIDAS As Integer = 0
        Dim XCONV As Integer = 0
        Dim XREJ As Integer = 0
        Dim XAVI As Integer = 0
        Dim XCOTA As Integer = 0
        Dim XSB As New StringBuilder()
        Dim XSBC As New StringBuilder()
        Dim XSBM As New StringBuilder()
        Dim XARQC As String = Path.Combine(Path.GetDirectoryName(XARQE), Path.GetFileNameWithoutExtension(XARQE) & "-STL-CONV" & Path.GetExtension(XARQE))
        Dim XCOMCONV As Boolean = RBSTL.Checked AndAlso CKCONV.Checked
        Dim XSTL As ClassSTL
        Dim XPTL As ClassPTL
        Dim XCAB As String
        Dim XX As Double
        Dim XY As Double
        Dim XLAT As Double
        Dim XLON As Double
        Dim XQUEDA As Double
        Try
            XSTL = Nothing
            XPTL = Nothing
            If RBSTL.Checked Then
                XSTL = STL_MONTA_SISTEMA()
                XCAB = XSTL.CABECALHO(IDATUM, XLDATUM(IDATUM))
            Else
                XPTL = PTL_MONTA_SISTEMA()
                XCAB = XPTL.CABECALHO()
            End If
            XSB.Append(XCAB)
            If XCOMCONV Then
                XSBC.Append(XCAB)
                XSBC.AppendLine("*")
                XSBC.AppendLine("*Convergencia meridiana por vertice.")
                XSBC.AppendLine("*Az_geografico = Az_plano + convergencia")
                XSBC.AppendLine("*Hemisferio sul: leste da origem negativa, oeste positiva.")
                XSBC.AppendLine("*PT,X,Y,CONVERGENCIA(seg),CONVERGENCIA(GMS)")
            End If
            ' All lines are read at once with the encoding from ModSTL.STL_ENCODING; the outputs
            ' are written with the same encoding.
            Dim XLINHAS As String() = File.ReadAllLines(XARQE, ModSTL.STL_ENCODING())
            For Each XLIN As String In XLINHAS
                Dim XL As String = XLIN.Trim()
                ' Blank lines, lines starting with ";" and lines with fewer than three comma
                ' fields are skipped and not counted as data lines.
                If XL.Length = 0 Then Continue For
                If XL.StartsWith(";") Then Continue For
                Dim XC As String() = XL.Split({","c}, StringSplitOptions.None)
                If XC.Length < 3 Then Continue For
                XLIDAS += 1
                Dim XPT As String = XC(0).Trim()
                Dim XV1 As Double = ModSTL.STL_VAL(XC(1))
                Dim XV2 As Double = ModSTL.STL_VAL(XC(2))
                Dim XEE As Double = XV1
                Dim XNN As Double = XV2
                ' For a Y,X file the two values swap, so XEE is always east and XNN always north.
                If XINV Then
                    XEE = XV2
                    XNN = XV1
                End If
                Dim XZ As Double = 0
                Dim XTEMZ As Boolean = False
                ' A fourth field counts as a height only if ModSTL.STL_TENTA_VAL accepts it; that
                ' height is passed to VALIDA.
                If XC.Length > 3 Then XTEMZ = ModSTL.STL_TENTA_VAL(XC(3), XZ)
                If XTEMZ Then XCOTA += 1
                ' Fields from the fourth onward are carried to the output unchanged, each with its
                ' leading comma: for "P1,500000,7000000,12.5,marco", XRESTO is ",12.5,marco".
                Dim XRESTO As String = ""
                For XK As Integer = 3 To XC.Length - 1
                    XRESTO = XRESTO & "," & XC(XK)
                Next
                Dim XCONVV As Double = 0
                If RBSTL.Checked Then
                    STL_UTM_PARA_GEO(XEE, XNN, XLAT, XLON)
                    XSTL.DE_GEODESICAS(XLAT, XLON, XX, XY, XQUEDA)
                    Dim XMSG As String = ""
                    Dim XST As Integer = XSTL.VALIDA(XX, XY, XZ, XTEMZ, XMSG)
                    Dim XMSG1 As String = XMSG.Replace(vbCrLf, " ").Replace(vbLf, " ").Trim()
                    ' Status 2 rejects the point: a comment line goes into the output, and the
                    ' loop moves on without counting it as converted. Status 1 keeps the point but
                    ' records a warning. Only the first eight of each kind are echoed on screen.
                    If XST = 2 Then
                        XREJ += 1
                        XSB.AppendLine("*REJEITADO " & XPT & " - " & XMSG1)
                        If XREJ <= 8 Then XSBM.AppendLine("  REJEITADO " & XPT & " - " & XMSG1)
                        Continue For
                    End If
                    If XST = 1 Then
                        XAVI += 1
                        XSB.AppendLine("*AVISO " & XPT & " - " & XMSG1)
                        If XAVI <= 8 Then XSBM.AppendLine("  AVISO " & XPT & " - " & XMSG1)
                    End If
                    If XCOMCONV Then XCONVV = XSTL.CONVERGENCIA(XLAT, XLON)
                Else
                    XPTL.DE_UTM(XEE, XNN, XX, XY)
                End If
                Dim XSX As String = ModSTL.STL_FMT(XX, 3)
                Dim XSY As String = ModSTL.STL_FMT(XY, 3)
                ' Output columns keep the input order, so a Y,X file gets Y before X; the
                ' convergence file is always X,Y.
                If XINV Then
                    XSB.AppendLine(XPT & "," & XSY & "," & XSX & XRESTO)
                Else
                    XSB.AppendLine(XPT & "," & XSX & "," & XSY & XRESTO)
                End If
                ' Convergence is written twice: as a number through STL_FMT, and as
                ' degree-minute-second text from STL_GMS.
                If XCOMCONV Then XSBC.AppendLine(XPT & "," & XSX & "," & XSY & "," & ModSTL.STL_FMT(XCONVV, 3) & "," & ModSTL.STL_GMS(XCONVV, 3))
                XCONV += 1
            Next
            File.WriteAllText(XARQS, XSB.ToString(), ModSTL.STL_ENCODING())
            If XCOMCONV Then File.WriteAllText(XARQC, XSBC.ToString(), ModSTL.STL_ENCODING())
            RTCONV.Text = vbCrLf & XCAB & vbCrLf & "*ENTRADA .......... " & XARQE & vbCrLf & "*SAIDA ............ " & XARQS & vbCrLf & If(XCOMCONV, "*CONVERGENCIA ..... " & XARQC & vbCrLf, "") & vbCrLf & "  Linhas de dado ... " & XLIDAS.ToString() & vbCrLf & "  Convertidas ...... " & XCONV.ToString() & vbCrLf & "  Rejeitadas ....... " & XREJ.ToString() & vbCrLf & "  Com aviso ........ " & XAVI.ToString() & vbCrLf & "  Com cota (col. 4)  " & XCOTA.ToString() & vbCrLf
            ' When no data line carried a height, the summary states that the level check was not
            ' performed.
            If RBSTL.Checked AndAlso XCOTA = 0 AndAlso XLIDAS > 0 Then RTCONV.Text = RTCONV.Text & "  (sem cota no arquivo: o desnivel do item 5.7.2 nao foi" & vbCrLf & "   verificado)" & vbCrLf
            If XSBM.Length > 0 Then
                RTCONV.Text = RTCONV.Text & vbCrLf & XSBM.ToString()
                ' The note is shown when either count passes its cap of 8.
                If XREJ > 8 OrElse XAVI > 8 Then RTCONV.Text = RTCONV.Text & "  ... o restante esta no cabecalho do arquivo gerado." & vbCrLf
            End If
            MsgBox("Arquivo gerado:" & vbCrLf & XARQS & vbCrLf & If(XCOMCONV, vbCrLf & "Convergencia:" & vbCrLf & XARQC & vbCrLf, "") & vbCrLf & XCONV.ToString() & " convertido(s), " & XREJ.ToString() & " rejeitado(s), " & XAVI.ToString() & " com aviso." & vbCrLf & vbCrLf & "O arquivo de pontos esta no formato do PONTOSTXT.")
        Catch ex As Exception
            MsgBox("Erro ao converter o arquivo: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. LE_VAR_REGX runs first so that IDATUM, IMC, IHE and the file-format
    ''' indices are ready to select combo items. Setting ComboBox1.SelectedIndex fires
    ''' ComboBox1_SelectedIndexChanged, which fills sample UTM values. When the form was last closed
    ''' with XTIPO 1 or 2, the saved UTM X/Y replace those samples. MONTA_PAINEL_STL runs last,
    ''' after ComboBox1 holds its two entries.
    ''' </summary>
    Private Sub FormCONVUTMGEO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LE_VAR_REGX()
        FLAGCALCULA = False
        XLCONV(0) = "Geografica -> UTM"
        XLCONV(1) = "UTM -> Geografica"
        ICONV = 1
        ComboBox1.Items.AddRange(XLCONV)
        ComboBox1.SelectedIndex = ICONV
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ComboBox2.Items.AddRange(XLDATUM)
        ComboBox2.SelectedIndex = IDATUM
        ' Central meridians in degrees west, paired by index with the zone labels below; index 6
        ' pairs 45 with "23-45W".
        XLMC(0) = "09"
        XLMC(1) = "15"
        XLMC(2) = "21"
        XLMC(3) = "27"
        XLMC(4) = "33"
        XLMC(5) = "39"
        XLMC(6) = "45"
        XLMC(7) = "51"
        XLMC(8) = "57"
        XLMC(9) = "63"
        XLMC(10) = "69"
        XLMC(11) = "75"
        XLMC(12) = "81"
        XLMC(13) = "87"
        XLMC(14) = "93"
        XLFM(0) = "29-09W"
        XLFM(1) = "28-15W"
        XLFM(2) = "27-21W"
        XLFM(3) = "26-27W"
        XLFM(4) = "25-33W"
        XLFM(5) = "24-39W"
        XLFM(6) = "23-45W"
        XLFM(7) = "22-51W"
        XLFM(8) = "21-57W"
        XLFM(9) = "20-63W"
        XLFM(10) = "19-69W"
        XLFM(11) = "18-75W"
        XLFM(12) = "17-81W"
        XLFM(13) = "16-87W"
        XLFM(14) = "15-93W"
        ComboBox3.Items.AddRange(XLFM)
        ComboBox3.Text = XLFM(IMC)
        XLNS(0) = "N"
        XLNS(1) = "S"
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
        ' PI feeds the radian-to-degree conversions in CALCULA_UTMGEO; DEGGMS and GMSDEG reassign
        ' it to 4·Atan(1).
        PI = 3.14159265358979
        ILX = 1
        ILY = 1
        If XTIPO = 1 Or XTIPO = 2 Then
            ICONV = 1
            ComboBox1.SelectedIndex = ICONV
            TXTUTMX.Text = XUTMX
            TXTUTMY.Text = XUTMY
        End If
        Me.Text = Me.Text + INFORMAFW()
        ' monta o painel STL atras do GroupBox1 (mesma posicao)
        MONTA_PAINEL_STL()
    End Sub

    ''' <summary>
    ''' CreateSubKey opens MICREG, or creates it on a new machine. The defaults are datum 3 (SIRGAS2000),
    ''' MC index 6 (45 W) and hemisphere 1 (S).
    ''' </summary>
    Private Sub LE_VAR_REGX()
        ' Each default applies only when that value is missing from the key.
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)
        XTIPO = K_MICREG.GetValue("VXTIPO")
        XUTMX = K_MICREG.GetValue("VXUTMX", "123").ToString
        XUTMY = K_MICREG.GetValue("VXUTMY", "456").ToString
        IDATUM = K_MICREG.GetValue("VXIDATUM", 3)
        IMC = K_MICREG.GetValue("VXIMC", 6)
        IEW = K_MICREG.GetValue("VXIEW", 1)
        IHE = K_MICREG.GetValue("VXIHE", 1)
        IARQU = K_MICREG.GetValue("VXIARQU", 0)
        ISEP = K_MICREG.GetValue("VXISEP", 0)
        IEXT = K_MICREG.GetValue("VXIEXT", 0)
        IARQG = K_MICREG.GetValue("VXIARQG", 0)
        K_MICREG.Close()
    End Sub

    ''' <summary>
    ''' Uses OpenSubKey with write access, which relies on LE_VAR_REGX having created the key at
    ''' load. Every index is stored as a DWORD, and the UTM texts as strings.
    ''' </summary>
    Private Sub GR_VAR_REGX()
        K_MICREG = Registry.CurrentUser.OpenSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MICREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXUTMX", XUTMX, RegistryValueKind.String)
        K_MICREG.SetValue("VXUTMY", XUTMY, RegistryValueKind.String)
        K_MICREG.SetValue("VXIDATUM", IDATUM, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIMC", IMC, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIEW", IEW, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIHE", IHE, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIARQU", IARQU, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXISEP", ISEP, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIEXT", IEXT, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXIARQG", IARQG, RegistryValueKind.DWord)
        K_MICREG.Close()
    End Sub

    ''' <summary>
    ''' In STL mode the whole file is handed to STL_CONVERTE_ARQUIVO. Otherwise, each line of the
    ''' chosen file is converted from UTM to geographic while ICONV is 1 and written to a
    ''' "-CONV.TXT" file in the layout picked in ComboBox8. Meanwhile the per-point report builds up
    ''' in RTCONV. The last file used is remembered under the CONREG key and offered again next
    ''' time.
    ''' </summary>
    Private Sub CMDSELECIONA_Click(sender As Object, e As EventArgs) Handles CMDSELECIONA.Click
        ' se modo STL, converte o arquivo inteiro STL/PTL direto (sem GEO intermediario)
        If ComboBox1.SelectedIndex = ICONV_STL Then
            STL_CONVERTE_ARQUIVO(sender, e)
            Exit Sub
        End If
        Dim XARQR As String = ""
        Dim XARQW As String
        Dim XSEPA As String = ","
        Dim XEXTEN As String = "TXT"
        ' FLAGUG2 True makes CALCULA_UTMGEO start each point's report with its name.
        FLAGUG2 = True
        FLAGUG1 = False
        ' On the first run the key is created and an empty path stored; otherwise a remembered
        ' path whose file no longer exists is dropped.
        K_CONREG = Registry.CurrentUser.OpenSubKey(CONREG)
        If K_CONREG Is Nothing Then
            K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG)
            K_CONREG.SetValue("VXARQR", XARQR, RegistryValueKind.String)
        Else
            XARQR = K_CONREG.GetValue("VXARQR", "").ToString
            ' Descarta o caminho memorizado de um arquivo que ja nao exista
            If Not File.Exists(XARQR) Then XARQR = ""
        End If
        K_CONREG.Close()
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo UTM a Converter"
        OpenFileDialog1.FileName = XARQR
        OpenFileDialog1.DefaultExt = XEXTEN
        OpenFileDialog1.Filter = "Arquivos |*.TXT"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        XARQR = OpenFileDialog1.FileName
        RTCONV.Text = vbCrLf
        ' Drops the last four characters (the dot and extension): "pts.txt" becomes
        ' "pts-CONV.TXT".
        Dim XARQW1 As String = Mid(XARQR, 1, Len(XARQR) - 4) + "-CONV.TXT"
        XARQW = XARQW1
        ' File number 1 is closed in the Finally block together with the reader, even when a line
        ' throws.
        FileOpen(1, XARQW, OpenMode.Output)
        Dim XLINHA As String
        Dim XSR As StreamReader = Nothing
        Dim XGMS As String
        Try
        XSR = New StreamReader(XARQR)
        Do
            XLINHA = XSR.ReadLine
            If XLINHA IsNot Nothing Then
                Do
                    ' Collapses runs of spaces to single spaces, repeating until no double space
                    ' remains: four spaces become two, then one.
                    If InStr(1, XLINHA, "  ") > 0 Then
                        XLINHA = Replace(XLINHA, "  ", " ")
                    Else
                        Exit Do
                    End If
                Loop
                Dim XLS As String() = XLINHA.Split(New String() {","}, StringSplitOptions.None)
                VVPT = XLS(0)
                ' Lines with fewer than three fields produce nothing; IARQU 0 reads X,Y and 1
                ' reads Y,X.
                If XLS.Length > 2 Then
                    If IARQU = 0 Then
                        VVUTMX = XLS(1)
                        VVUTMY = XLS(2)
                    End If
                    If IARQU = 1 Then
                        VVUTMX = XLS(2)
                        VVUTMY = XLS(1)
                    End If
                    ' Only the fourth field is carried to the output, prefixed with a comma.
                    If XLS.Length > 3 Then
                        XGMS = "," + XLS(3)
                    Else
                        XGMS = ""
                    End If
                    ' Point names beginning with "*" produce no output line.
                    If ICONV = 1 And Mid(VVPT, 1, 1) <> "*" Then
                        VVNS = ComboBox4.Text
                        VVEW = "W"
                        VVMC = XLMC(IMC)
                        ' Val parses with a dot decimal separator regardless of culture.
                        ' CALCULA_UTMGEO fills VVLATDEC, VVLONDEC and the GMS texts used below.
                        CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), CInt(Fix(Val(VVMC))), VVNS, VVEW)
                        CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
                        XLARG(0) = "1A> 1-PT  2-LON ±GMS 3-LAT ±GMS"
                        XLARG(1) = "1B> 1-PT  2-LON ±DEC 3-LAT ±DEC"
                        XLARG(2) = "2A> 1-PT  2-LAT ±GMS 3-lON ±GMS"
                        XLARG(3) = "2B> 1-PT  2-LAT ±DEC 3-LON ±DEC"
                        ' IARQG picks the output layout: 0 is longitude then latitude in GMS, and
                        ' 1 is latitude then longitude in GMS. 2 and 3 use the same orders in
                        ' signed decimal degrees, with eight decimals and a dot separator.
                        If IARQG = 0 Then PrintLine(1, VVPT + "," + VVLONGMS1 + "," + VVLATGMS1 + XGMS)
                        If IARQG = 1 Then PrintLine(1, VVPT + "," + VVLATGMS1 + "," + VVLONGMS1 + XGMS)
                        If IARQG = 2 Then PrintLine(1, VVPT + "," + VVLONDEC.ToString("F8").Replace(",", ".") + "," + VVLATDEC.ToString("F8").Replace(",", ".") + XGMS)
                        If IARQG = 3 Then PrintLine(1, VVPT + "," + VVLATDEC.ToString("F8").Replace(",", ".") + "," + VVLONDEC.ToString("F8").Replace(",", ".") + XGMS)
                    End If
                End If
            End If
        Loop Until XLINHA Is Nothing
        Finally
            If XSR IsNot Nothing Then XSR.Close()
            FileClose(1)
        End Try
        MsgBox("Arquivo com Coordenadas UTM convertida para GEO com sucesso!")
        MsgBox("Arquivo " & XARQW1 + "criado com sucesso!")
        ' Reopened with write access to remember the converted file; the key exists because it was
        ' opened or created above.
        K_CONREG = Registry.CurrentUser.OpenSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXARQR", XARQR, RegistryValueKind.String)
        K_CONREG.Close()
    End Sub

    ''' <summary>
    ''' Clears the report and follows the selection. Index 1 puts sample UTM values in the input
    ''' fields. Index 0 hides this form and opens FormCONVGEOUTM as a modal dialog of the host
    ''' application. For index 2 only ICONV changes here, and STL_TIPO_MUDOU handles the layout.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim FRMCONVGEOUTM As FormCONVGEOUTM
        RTCONV.Text = ""
        ICONV = ComboBox1.SelectedIndex
        If ICONV = 1 Then
            TXTUTMX.Text = "762300.000"
            TXTUTMY.Text = "7468000.000"
            TXTUTMX.Focus()
        End If
        If ICONV = 0 Then
            Me.Hide()
            FRMCONVGEOUTM = New FormCONVGEOUTM
            Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(FRMCONVGEOUTM)
        End If
    End Sub

    ''' <summary>
    ''' Single-point conversion. FLAGUG1 True and FLAGUG2 False give the report a blank line between
    ''' the longitude and latitude blocks and no point-name line.
    ''' </summary>
    Private Sub CMDCALCULA_Click(sender As Object, e As EventArgs) Handles CMDCALCULA.Click
        If ICONV <> 1 Then Exit Sub
        FLAGUG1 = True
        FLAGUG2 = False
        VVNS = ComboBox4.Text
        VVEW = "W"
        IMC = ComboBox3.SelectedIndex
        VVMC = XLMC(IMC)
        VVUTMX = TXTUTMX.Text
        VVUTMY = TXTUTMY.Text
        RTCONV.Text = vbCrLf
        CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), CInt(Fix(Val(VVMC))), VVNS, VVEW)
        CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
        MsgBox("Coordenada UTM convertida para GEO com sucesso!")
    End Sub

    ''' <summary>
    ''' Inverse Transverse Mercator by the Krüger series. UTM easting and northing are first reduced
    ''' to normalized coordinates. Subtracting the XC3..XC10 series terms then gives the
    ''' conformal-sphere values. Finally, seven Newton steps recover the latitude from its conformal
    ''' tangent. Scale 0.9996 and false easting 500000 are fixed, and southern northings are
    ''' measured from 10000000.
    ''' </summary>
    Private Sub CALCULA_UTMGEO(XIDATUM As Integer, XUTMN As Double, XUTME As Double, XMC As Integer, XNS As String, XEW As String)
        Dim XE As Double
        Dim XN As Double
        Dim XMC1 As Integer
        Dim SUL As Integer
        Dim SEMI As Double
        Dim FNORTE As Double
        Dim srv As Double
        Dim XEXC As Double
        Dim CMERIF As Double
        Dim XESCALA As Double
        Dim k0 As Double
        Dim DLO As Double
        Dim FALSO_E As Double
        Dim XC2 As Double
        Dim XC3 As Double
        Dim XC4 As Double
        Dim XC5 As Double
        Dim XC6 As Double
        Dim XC7 As Double
        Dim XC8 As Double
        Dim XC9 As Double
        Dim XC10 As Double
        Dim XRAMERIF As Double
        Dim XXLAT As Double
        Dim XLONGDIF As Double
        Dim XNLAT As Double
        Dim XESTLAT As Double
        Dim XSENOH As Double
        Dim XELPHI0 As Double
        Dim XQ0 As Double
        Dim XFI0 As Double
        Dim XSENOHQ1 As Double
        Dim XELPHI1 As Double
        Dim XQ1 As Double
        Dim XFI1 As Double
        Dim XSENOHQ2 As Double
        Dim XELPHI2 As Double
        Dim XQ2 As Double
        Dim XFI2 As Double
        Dim XSENOHQ3 As Double
        Dim XELPHI3 As Double
        Dim XQ3 As Double
        Dim XFI3 As Double
        Dim XSENOHQ4 As Double
        Dim XELPHI4 As Double
        Dim XQ4 As Double
        Dim XFI4 As Double
        Dim XSENOHQ5 As Double
        Dim XELPHI5 As Double
        Dim XQ5 As Double
        Dim XFI5 As Double
        Dim XSENOHQ6 As Double
        Dim XELPHI6 As Double
        Dim XQ6 As Double
        Dim XFI6 As Double
        Dim XSENOHQ7 As Double
        Dim XELPHI7 As Double
        Dim XDLAT As Double
        Dim XDLONG As Double
        Dim XDLONG2 As Double
        Dim XDLONG3 As Double
        Dim XDLONG4 As Double
        Dim XDLONG5 As Double
        Dim XDLONG6 As Double
        Dim XDLONG7 As Double
        Dim XLATABS As Double
        Dim XLATSUL As Double
        Dim XDIF As Double
        Dim XLONGSUL As Double
        Dim XDIFABS As Double
        Dim XLATGRAUS As Integer
        Dim XLATMINUTOS As Integer
        Dim XLATSEGUNDOS As Double
        Dim XLATMS As String
        Dim XLONGGRAUS As Integer
        Dim XLONGMINUTOS As Integer
        Dim XLONGSEGUNDOS As Double
        Dim XLONGMS As String
        Dim XLONG As Double
        Dim XGRAU As String
        Dim XMINU As String
        Dim XSEGU As String
        Dim XGRAU2 As String
        Dim XMINU2 As String
        Dim XSEGU2 As String
        XE = XUTME
        XN = XUTMN
        XMC1 = XMC
        If XEW = "W" Then XMC1 = XMC1 * -1
        If XEW = "E" Then XMC1 = XMC1
        If XNS = "N" Then SUL = 1
        If XNS = "S" Then SUL = -1
        ' Ellipsoid semi-axes by datum index, in the same order as XLDATUM.
        If XIDATUM = 0 Then
            SEMI = 6378160
            FNORTE = 6356774.71919531
        End If
        If XIDATUM = 1 Then
            SEMI = 6378388
            FNORTE = 6356911.94612795
        End If
        If XIDATUM = 2 Then
            SEMI = 6378137
            FNORTE = 6356752.31424518
        End If
        If XIDATUM = 3 Then
            SEMI = 6378137
            FNORTE = 6356752.31414036
        End If
        ' srv is the first eccentricity, sqrt(1 - b²/a²); XEXC holds the same value and is used in
        ' the later Newton steps.
        srv = Sqrt(1 - (FNORTE / SEMI) ^ 2)
        XEXC = srv
        CMERIF = 0
        XESCALA = 0.9996
        k0 = XESCALA
        DLO = (1 - Sqrt(1 - srv * srv)) / (1 + Sqrt(1 - srv * srv))
        FALSO_E = 500000
        ' XC4 is the third flattening n = (a - b)/(a + b). XC2 is the rectifying radius as a power
        ' series in n, and XC3..XC10 are the inverse series coefficients, each truncated at n^10.
        XC4 = (SEMI - FNORTE) / (SEMI + FNORTE)
        XC2 = SEMI / (1 + XC4) * (1 + 0.25 * XC4 ^ 2 + 0.015625 * XC4 ^ 4 + 0.00390625 * XC4 ^ 6 + 0.00152587890625 * XC4 ^ 8 + 0.0007476806640625 * XC4 ^ 10)
        XC3 = 0.5 * XC4 - 0.6666666666666666 * XC4 ^ 2 + 0.3854166666666667 * XC4 ^ 3 - 0.002777777777777778 * XC4 ^ 4 - 0.158203125 * XC4 ^ 5 + 0.15905919312169312 * XC4 ^ 6 - 0.13967600343088624 * XC4 ^ 7 + 0.11728137696050643 * XC4 ^ 8 - 0.07564682993845204 * XC4 ^ 9 + 0.031220110524583594 * XC4 ^ 10
        XC5 = 0.020833333333333332 * XC4 ^ 2 + 0.06666666666666667 * XC4 ^ 3 - 0.3034722222222222 * XC4 ^ 4 + 0.4380952380952381 * XC4 ^ 5 - 0.2890188388723545 * XC4 ^ 6 + 0.04285796957671958 * XC4 ^ 7 + 0.07104472954787625 * XC4 ^ 8 - 0.0825257127682723 * XC4 ^ 9 + 0.10655334542825998 * XC4 ^ 10
        XC6 = 0.035416666666666666 * XC4 ^ 3 - 0.04404761904761905 * XC4 ^ 4 - 0.046651785714285715 * XC4 ^ 5 + 0.06138668430335097 * XC4 ^ 6 + 0.15952069210207231 * XC4 ^ 7 - 0.3639893916847042 * XC4 ^ 8 + 0.26628241074442655 * XC4 ^ 9 - 0.04074740799829801 * XC4 ^ 10
        XC7 = 0.02726314484126984 * XC4 ^ 4 - 0.021825396825396824 * XC4 ^ 5 - 0.11439745921516754 * XC4 ^ 6 + 0.1869933461600128 * XC4 ^ 7 + 0.042295589017865495 * XC4 ^ 8 - 0.24099671496199274 * XC4 ^ 9 - 0.017036401873367607 * XC4 ^ 10
        XC8 = 0.02841641865079365 * XC4 ^ 5 - 0.027268468414301746 * XC4 ^ 6 - 0.1253518412047058 * XC4 ^ 7 + 0.1838313515830877 * XC4 ^ 8 + 0.20204924280973116 * XC4 ^ 9 - 0.5153270518502853 * XC4 ^ 10
        XC9 = 0.03233083094085698 * XC4 ^ 6 - 0.031533210231126894 * XC4 ^ 7 - 0.17070029912733595 * XC4 ^ 8 + 0.2501531511367821 * XC4 ^ 9 + 0.3279611048084538 * XC4 ^ 10
        XC10 = 0.03973552796306703 * XC4 ^ 7 - 0.03993272440972094 * XC4 ^ 8 - 0.23917275861375797 * XC4 ^ 9 + 0.34215442318796035 * XC4 ^ 10
        ' A northern point uses N directly and a southern one uses 10000000 - N, so a southern
        ' latitude comes out positive and gets its sign later. XXLAT is the normalized distance
        ' from the 500000 false easting, so E = 500000 gives 0.
        If SUL = 1 Then
            XRAMERIF = XN / (k0 * XC2)
        Else
            XRAMERIF = (10000000 - XN) / (k0 * XC2)
        End If
        XXLAT = (XE - FALSO_E) / (k0 * XC2)
        XLONGDIF = XRAMERIF - (XC3 * Sin(2 * XRAMERIF) * Cosh(2 * XXLAT) + XC5 * Sin(4 * XRAMERIF) * Cosh(4 * XXLAT) + XC6 * Sin(6 * XRAMERIF) * Cosh(6 * XXLAT) + XC7 * Sin(8 * XRAMERIF) * Cosh(8 * XXLAT) + XC8 * Sin(10 * XRAMERIF) * Cosh(10 * XXLAT) + XC9 * Sin(12 * XRAMERIF) * Cosh(12 * XXLAT) + XC10 * Sin(14 * XRAMERIF) * Cosh(14 * XXLAT))
        XNLAT = XXLAT - (XC3 * Cos(2 * XRAMERIF) * Sinh(2 * XXLAT) + XC5 * Cos(4 * XRAMERIF) * Sinh(4 * XXLAT) + XC6 * Cos(6 * XRAMERIF) * Sinh(6 * XXLAT) + XC7 * Cos(8 * XRAMERIF) * Sinh(8 * XXLAT) + XC8 * Cos(10 * XRAMERIF) * Sinh(10 * XXLAT) + XC9 * Cos(12 * XRAMERIF) * Sinh(12 * XXLAT) + XC10 * Cos(14 * XRAMERIF) * Sinh(14 * XXLAT))
        ' XESTLAT is the tangent of the conformal latitude, and XSENOH the longitude offset from
        ' the central meridian in radians.
        XESTLAT = Sin(XLONGDIF) / Sqrt(Sinh(XNLAT) ^ 2 + Cos(XLONGDIF) ^ 2)
        XSENOH = Atan(Sinh(XNLAT) / Cos(XLONGDIF))
        ' Newton iterations on tau = tan(latitude), starting from the conformal tangent. Each step
        ' evaluates the residual XFI and its derivative XSENOHQ, then updates XELPHI. The result
        ' is taken from XELPHI7.
        XELPHI0 = XESTLAT
        XQ0 = Sinh(srv * ATanH(srv * XELPHI0 / Sqrt(1 + XELPHI0 ^ 2)))
        XFI0 = XELPHI0 * Sqrt(1 + XQ0 ^ 2) - XQ0 * Sqrt(1 + XELPHI0 ^ 2) - XESTLAT
        XSENOHQ1 = (Sqrt((1 + XQ0 ^ 2) * (1 + XELPHI0 ^ 2)) - XQ0 * XELPHI0) * (1 - srv ^ 2) * Sqrt(1 + XELPHI0 ^ 2) / (1 + (1 - srv ^ 2) * XELPHI0 ^ 2)
        XELPHI1 = XELPHI0 - XFI0 / XSENOHQ1
        XQ1 = Sinh(XEXC * ATanH(XEXC * XELPHI1 / Sqrt(1 + XELPHI1 ^ 2)))
        XFI1 = XELPHI1 * Sqrt(1 + XQ1 ^ 2) - XQ1 * Sqrt(1 + XELPHI1 ^ 2) - XESTLAT
        XSENOHQ2 = (Sqrt((1 + XQ1 ^ 2) * (1 + XELPHI1 ^ 2)) - XQ1 * XELPHI1) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI1 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI1 ^ 2)
        XELPHI2 = XELPHI1 - XFI1 / XSENOHQ2
        XQ2 = Sinh(XEXC * ATanH(XEXC * XELPHI2 / Sqrt(1 + XELPHI2 ^ 2)))
        XFI2 = XELPHI2 * Sqrt(1 + XQ2 ^ 2) - XQ2 * Sqrt(1 + XELPHI2 ^ 2) - XESTLAT
        XSENOHQ3 = (Sqrt((1 + XQ2 ^ 2) * (1 + XELPHI2 ^ 2)) - XQ2 * XELPHI2) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI2 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI2 ^ 2)
        XELPHI3 = XELPHI2 - XFI2 / XSENOHQ3
        XQ3 = Sinh(XEXC * ATanH(XEXC * XELPHI3 / Sqrt(1 + XELPHI3 ^ 2)))
        XFI3 = XELPHI3 * Sqrt(1 + XQ3 ^ 2) - XQ3 * Sqrt(1 + XELPHI3 ^ 2) - XESTLAT
        XSENOHQ4 = (Sqrt((1 + XQ3 ^ 2) * (1 + XELPHI3 ^ 2)) - XQ3 * XELPHI3) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI3 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI3 ^ 2)
        XELPHI4 = XELPHI3 - XFI3 / XSENOHQ4
        XQ4 = Sinh(XEXC * ATanH(XEXC * XELPHI4 / Sqrt(1 + XELPHI4 ^ 2)))
        XFI4 = XELPHI4 * Sqrt(1 + XQ4 ^ 2) - XQ4 * Sqrt(1 + XELPHI4 ^ 2) - XESTLAT
        XSENOHQ5 = (Sqrt((1 + XQ4 ^ 2) * (1 + XELPHI4 ^ 2)) - XQ4 * XELPHI4) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI4 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI4 ^ 2)
        XELPHI5 = XELPHI4 - XFI4 / XSENOHQ5
        XQ5 = Sinh(XEXC * ATanH(XEXC * XELPHI5 / Sqrt(1 + XELPHI5 ^ 2)))
        XFI5 = XELPHI5 * Sqrt(1 + XQ5 ^ 2) - XQ5 * Sqrt(1 + XELPHI5 ^ 2) - XESTLAT
        XSENOHQ6 = (Sqrt((1 + XQ5 ^ 2) * (1 + XELPHI5 ^ 2)) - XQ5 * XELPHI5) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI5 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI5 ^ 2)
        XELPHI6 = XELPHI5 - XFI5 / XSENOHQ6
        XQ6 = Sinh(XEXC * ATanH(XEXC * XELPHI6 / Sqrt(1 + XELPHI6 ^ 2)))
        XFI6 = XELPHI6 * Sqrt(1 + XQ6 ^ 2) - XQ6 * Sqrt(1 + XELPHI6 ^ 2) - XESTLAT
        XSENOHQ7 = (Sqrt((1 + XQ6 ^ 2) * (1 + XELPHI6 ^ 2)) - XQ6 * XELPHI6) * (1 - XEXC ^ 2) * Sqrt(1 + XELPHI6 ^ 2) / (1 + (1 - XEXC ^ 2) * XELPHI6 ^ 2)
        XELPHI7 = XELPHI6 - XFI6 / XSENOHQ7
        ' XDLAT holds the longitude offset and XDLONG7 the latitude, both converted to degrees.
        XDLAT = XSENOH * 180 / PI
        XDLONG = Atan(XELPHI1) * 180 / PI
        XDLONG2 = Atan(XELPHI2) * 180 / PI
        XDLONG3 = Atan(XELPHI3) * 180 / PI
        XDLONG4 = Atan(XELPHI4) * 180 / PI
        XDLONG5 = Atan(XELPHI5) * 180 / PI
        XDLONG6 = Atan(XELPHI6) * 180 / PI
        XDLONG7 = Atan(XELPHI7) * 180 / PI
        XLATABS = Abs(XDLONG7)
        ' The latitude sign comes from the hemisphere, since southern northings were reflected
        ' above.
        If SUL = 1 Then
            XLATSUL = XLATABS
        Else
            XLATSUL = XLATABS * -1
        End If
        XDIF = XDLAT
        ' Longitude is the signed central meridian plus the offset: for meridian 45 west and E =
        ' 500000 the offset is 0, giving -45.
        XLONGSUL = XMC1 + XDIF
        XDIFABS = Abs(XDIF)
        XLATGRAUS = CInt(Fix(Abs(XLATSUL))) * Sign(XLATSUL)
        XLATMINUTOS = CInt(Fix(Abs(60 * (XLATSUL - XLATGRAUS))))
        XLATSEGUNDOS = 3600 * (Abs(XLATSUL - XLATGRAUS) - XLATMINUTOS / 60)
        XLATMS = XLATGRAUS & "°" & XLATMINUTOS & "'" & XLATSEGUNDOS.ToString("F5") & """"
        XLONGGRAUS = CInt(Fix(XLONGSUL)) * Sign(XDLONG7)
        XLONGMINUTOS = CInt(Fix(Abs(60 * (XLONGSUL - XLONGGRAUS))))
        XLONGSEGUNDOS = 3600 * (Abs(XLONGSUL - XLONGGRAUS) - XLONGMINUTOS / 60)
        XLONGMS = XLONGGRAUS & "°" & XLONGMINUTOS & "'" & XLONGSEGUNDOS.ToString("F5") & """"
        '
        FLAGCALCULA = True
        ' GMS texts use absolute degree, minute and second parts and mark the side with a letter:
        ' -45.5 gives 45°30'00.000"W, while VVLONDEC keeps the sign.
        XLONG = XLONGSUL
        XGRAU = Abs(Fix(XLONG))
        XMINU = Abs(Fix((XLONG - Fix(XLONG)) * 60))
        XSEGU = Format(Abs(((XLONG - Fix(XLONG)) * 60 - Fix((XLONG - Fix(XLONG)) * 60)) * 60), "00.000")
        VVLONDEC = XLONG
        VVLONGMS1 = XGRAU & "°" & XMINU & "'" & XSEGU & """" & VVEW
        If VVEW = "W" Then VVLONGMS2 = "-" & XGRAU & "°" & XMINU & "'" & XSEGU & """ "
        If VVEW = "E" Then VVLONGMS2 = XGRAU & "°" & XMINU & "'" & XSEGU & """ "
        If FLAGUG2 = True Then RTCONV.Text = RTCONV.Text + "PT............  = " + VVPT + vbCrLf
        RTCONV.Text = RTCONV.Text + "UTM X ......  = " + VVUTMX + vbCrLf
        RTCONV.Text = RTCONV.Text + "LONGITUDE = " + VVLONGMS1 + vbCrLf
        ' ToString("F8") follows the current culture, so a comma separator is replaced to print a
        ' dot.
        RTCONV.Text = RTCONV.Text + "................  = " + VVLONDEC.ToString("F8").Replace(",", ".") + vbCrLf
        '
        XLONG = XLATSUL
        ' The same formatting is repeated for latitude, with N or S taken from VVNS.
        XGRAU2 = Abs(Fix(XLONG))
        XMINU2 = Abs(Fix((XLONG - Fix(XLONG)) * 60))
        XSEGU2 = Format(Abs(((XLONG - Fix(XLONG)) * 60 - Fix((XLONG - Fix(XLONG)) * 60)) * 60), "00.000")
        VVLATDEC = XLONG
        VVLATGMS1 = XGRAU2 & "°" & XMINU2 & "'" & XSEGU2 & """" & VVNS
        If VVNS = "S" Then VVLATGMS2 = "-" & XGRAU2 & "°" & XMINU2 & "'" & XSEGU2 & """ "
        If VVNS = "N" Then VVLATGMS2 = XGRAU2 & "°" & XMINU2 & "'" & XSEGU2 & """ "
        If FLAGUG1 = True Then RTCONV.Text = RTCONV.Text + vbCrLf
        RTCONV.Text = RTCONV.Text + "UTM Y ...... = " + VVUTMY + vbCrLf
        RTCONV.Text = RTCONV.Text + "LATITUDE.. = " + VVLATGMS1 + vbCrLf
        RTCONV.Text = RTCONV.Text + "................ = " + VVLATDEC.ToString("F8").Replace(",", ".") + vbCrLf
        FLAGCALCULA = False
    End Sub

    ''' <summary>
    ''' Computes meridian convergence and the UTM point scale factor from decimal latitude and
    ''' longitude, appends both to RTCONV, and stores the texts in VVCM and VVFE. The angles are
    ''' first packed into degree.minute-second text and parsed back to decimal degrees. The zone
    ''' meridian is then derived from the longitude.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA(XXLATDEC As Double, XXLONDEC As Double, XXNS As String, XXEW As String)
        Dim XLATd As String
        Dim XLATm As String
        Dim XLATs As String
        Dim XLATd1 As String
        Dim XLONGd As String
        Dim XLONGm As String
        Dim XLONGs As String
        Dim XLONGd1 As String
        Dim XLAT1 As Double
        Dim XLONG1 As Double
        Dim XLATDEC As Double
        Dim XLONGDEC As Double
        Dim CMERIF As Integer
        Dim ISULIN As Integer
        Dim CMERIN As Integer
        Dim ISULME As Integer
        Dim XESCALA As Double
        Dim XSINLAT As Double
        Dim XLAT As Double
        Dim XLATDECINT As Double
        Dim XLATDECMIN As Double
        Dim XLATDECSEG As Double
        Dim XLATSEG As Double
        Dim XSINLON As Double
        Dim XLONG As Double
        Dim XLONGDECINT As Double
        Dim XLONGDECMIN As Double
        Dim XLONGDECSEG As Double
        Dim XLONGSEG As Double
        Dim VVCON As Double
        Dim VVCONSINAL As String
        Dim k0 As Double
        Dim FN As Double
        Dim XXLAT As Double
        Dim XGRAU As String
        Dim XMIN As String
        Dim XSEG As String
        ' Degrees, minutes, whole seconds and five decimal digits of seconds are split into padded
        ' strings, so they can be joined as D.MMSSsssss.
        XXLAT = XXLATDEC
        XGRAU = Abs(Fix(XXLAT))
        XMIN = Abs(Fix((XXLAT - Fix(XXLAT)) * 60))
        XSEG = Format(Abs(((XXLAT - Fix(XXLAT)) * 60 - Fix((XXLAT - Fix(XXLAT)) * 60)) * 60), "00.00000").Replace(",", ".")
        XLATd = XGRAU
        XLATm = XMIN.PadLeft(2, "0"c)
        XLATs = Fix(Val(XSEG)).ToString.PadLeft(2, "0"c)
        XLATd1 = Val(XSEG).ToString.Replace(",", ".")
        XLATd1 = Fix((Val(XLATd1) - Fix(Val(XLATs))) * 100000).ToString.PadLeft(5, "0"c)
        XXLAT = XXLONDEC
        XGRAU = Abs(Fix(XXLAT))
        XMIN = Abs(Fix((XXLAT - Fix(XXLAT)) * 60))
        XSEG = Format(Abs(((XXLAT - Fix(XXLAT)) * 60 - Fix((XXLAT - Fix(XXLAT)) * 60)) * 60), "00.00000").Replace(",", ".")
        XLONGd = XGRAU
        XLONGm = XMIN.PadLeft(2, "0"c)
        XLONGs = Fix(Val(XSEG)).ToString.PadLeft(2, "0"c)
        XLONGd1 = Val(XSEG).ToString.Replace(",", ".")
        XLONGd1 = Fix((Val(XLONGd1) - Fix(Val(XLONGs))) * 100000).ToString.PadLeft(5, "0"c)
        ' Latitude 23.5 gives "23", "30", "00" and "00000", so XLAT1 = 23.300000000; Val reads it
        ' with a dot in any culture.
        XLAT1 = Val(XLATd & "." & XLATm & XLATs & XLATd1)
        XLONG1 = Val(XLONGd & "." & XLONGm & XLONGs & XLONGd1)
        ' The parts were taken as absolute values, so the hemisphere letters alone decide the
        ' signs.
        If XXEW = "W" Then XLONG1 = XLONG1 * -1
        If XXEW = "E" Then XLONG1 = XLONG1
        If XXNS = "N" Then XLAT1 = XLAT1
        If XXNS = "S" Then XLAT1 = XLAT1 * -1
        ' calcular convergencia meridiana
        XSINLAT = Sign(XLAT1)
        ' Unpacks the D.MMSS value back to decimal degrees: 23.3 gives 23 degrees, 30 minutes and
        ' 0 seconds, returning 23.5. Rounding the minute field to six decimals keeps binary noise
        ' such as 29.9999999 from losing a minute.
        XLAT = XLAT1 * XSINLAT
        XLATDECINT = Int(XLAT)
        XLATDECMIN = (XLAT - XLATDECINT) * 100
        XLATDECSEG = Int(Math.Round(XLATDECMIN, 6))
        XLATSEG = (XLATDECMIN - XLATDECSEG) * 100
        XSINLON = Sign(XLONG1)
        XLONG = XLONG1 * XSINLON
        XLONGDECINT = Int(XLONG)
        XLONGDECMIN = (XLONG - XLONGDECINT) * 100
        XLONGDECSEG = Int(Math.Round(XLONGDECMIN, 6))
        XLONGSEG = (XLONGDECMIN - XLONGDECSEG) * 100
        XLATDEC = (XLATDECINT + XLATDECSEG / 60 + XLATSEG / 3600) * XSINLAT
        XLONGDEC = (XLONGDECINT + XLONGDECSEG / 60 + XLONGSEG / 3600) * XSINLON

        ' Central meridian of the six-degree zone holding the longitude: -46 / 6 = -7.67, Int
        ' floors it to -8, and -48 + 3 = -45.
        CMERIF = Int(XLONGDEC / 6) * 6 + 3
        ISULIN = Fix(CMERIF / 6) + 31
        CMERIN = CMERIF
        ISULME = Fix(CMERIN / 6) + 31
        ' The scale factor is k = k0 / sqrt(1 - (cos φ · sin Δλ)²), and convergence is Δλ · sin φ
        ' in degrees, with Δλ the offset from the zone meridian. For latitude -23.5 and longitude
        ' -46, Δλ = -1, so k ≈ 0.9996 / 0.999872 ≈ 0.99973.
        k0 = 0.9996
        FN = 1
        ' calculo do fator de escala
        XESCALA = k0 / Sqrt(FN - (Cos(RADIANOS(XLATDEC)) * Sin(RADIANOS(XLONGDEC - CMERIN))) ^ 2)
        ' calculo da convergencia meridiana
        VVCON = (XLONGDEC - CMERIN) * Sin(RADIANOS(XLATDEC))
        ' For the same point, convergence = -1 · sin(-23.5°) ≈ +0.39875°, shown as +0°23'55.497".
        ' The sign is kept apart because the GMS parts are absolute values.
        If VVCON < 0 Then
            VVCONSINAL = "-"
        Else
            VVCONSINAL = "+"
        End If
        XXLAT = VVCON
        XGRAU = Abs(Fix(XXLAT))
        XMIN = Abs(Fix((XXLAT - Fix(XXLAT)) * 60))
        XSEG = Format(Abs(((XXLAT - Fix(XXLAT)) * 60 - Fix((XXLAT - Fix(XXLAT)) * 60)) * 60), "00.000")
        VVCM = VVCONSINAL & XGRAU & "°" & XMIN & "'" & XSEG & """ "

        RTCONV.Text = RTCONV.Text + "Convergência Meridiana = " + VVCM + vbCrLf
        VVFE = Format(XESCALA, "#0.00000000")
        RTCONV.Text = RTCONV.Text + "Fator de Escala K = " + VVFE + vbCrLf
        RTCONV.Text = RTCONV.Text + vbCrLf
    End Sub

    ''' <summary>
    ''' XTIPO 0 marks a plain exit; the settings are saved before closing.
    ''' </summary>
    Private Sub CMDSAIR_Click(eventSender As Object, eventArgs As EventArgs) Handles CMDSAIR.Click
        XTIPO = 0
        GR_VAR_REGX()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Val reads the leading number with a dot decimal, so "762300.5" is shown again with three
    ''' decimals; text without a leading number becomes zero.
    ''' </summary>
    Private Sub TXTUTMX_BeforeUpdate(Cancel As Boolean)
        TXTUTMX.Text = Format(Val(TXTUTMX.Text), "0.000")
    End Sub

    Private Sub TXTUTMY_BeforeUpdate(Cancel As Boolean)
        TXTUTMY.Text = Format(Val(TXTUTMY.Text), "0.000")
    End Sub

    ''' <summary>
    ''' Closing codes in XTIPO are 1 here, 2 for BTINDIPT and 4 for CMDVIDEO2. Each is saved to the
    ''' registry before the form closes, and on the next load 1 or 2 restores the saved UTM X/Y.
    ''' </summary>
    Private Sub BTSELEPT_Click(sender As Object, e As EventArgs) Handles BTSELEPT.Click
        XTIPO = 1
        GR_VAR_REGX()
        Me.Close()
    End Sub

    Private Sub BTINDIPT_Click(sender As Object, e As EventArgs) Handles BTINDIPT.Click
        XTIPO = 2
        GR_VAR_REGX()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Radians to degrees; 4·Atan(1) is π.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Math.Atan(1)))
    End Function

    Private Sub CMDVIDEO2_Click(sender As Object, e As EventArgs) Handles CMDVIDEO2.Click
        XTIPO = 4
        GR_VAR_REGX()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Degrees to radians, used by the scale factor and convergence formulas.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * ((4 * Math.Atan(1)) / 180)
    End Function
    ''' <summary>
    ''' Converts decimal degrees to the packed D.MMSS number: 23.5 gives 23.30 and -45.75 gives
    ''' -45.45. The sign is removed first and restored at the end, and vsec holds the whole degrees.
    ''' Rounding to 9 and 7 decimals, plus the carry checks, keep 60 minutes or 60 seconds out of
    ''' the result.
    ''' </summary>
    Function DEGGMS(AngDeg As Double) As Double
        Dim vSI As Integer
        Dim vsec As Double
        Dim vmin As Double
        Dim valor1 As Double
        vSI = Math.Sign(AngDeg)
        AngDeg = AngDeg * vSI
        PI = 4 * Math.Atan(1)
        valor1 = Math.Round(AngDeg, 9)
        vsec = Fix(valor1)
        valor1 = Math.Round((valor1 - vsec) * 60, 7)
        If valor1 >= 60 Then valor1 = valor1 - 60 : vsec = vsec + 1
        vmin = Fix(valor1)
        If vmin >= 60 Then
            vmin = vmin - 60
            vsec = vsec + 1
        End If
        valor1 = (valor1 - vmin) * 60
        If Math.Round(valor1, 5) >= 60 Then
            valor1 = 60 - Math.Round(valor1, 5)
            vmin = vmin + 1
            If vmin >= 60 Then
                vmin = vmin - 60
                vsec = vsec + 1
            End If
        End If
        Return ((vsec + vmin / 100 + valor1 / 10000) * vSI)
    End Function
    ''' <summary>
    ''' Inverse of DEGGMS: 23.30 gives 23 + 30/60 = 23.5. Rounding the minute field to 14 decimals
    ''' turns 29.999999999999716 back into 30, so it is not read as 29 minutes.
    ''' </summary>
    Function GMSDEG(AngGMS As Double) As Double
        Dim vSI As Integer
        Dim vgrau As Double
        Dim vmin As Double
        Dim valor1 As Double
        PI = 4 * Math.Atan(1)
        vSI = Math.Sign(AngGMS)
        AngGMS = AngGMS * vSI
        valor1 = AngGMS
        vgrau = Fix(valor1)
        valor1 = Math.Round((valor1 - vgrau) * 100, 14)
        vmin = Fix(valor1)
        valor1 = (valor1 - vmin) * 100
        Return ((vgrau + vmin / 60 + valor1 / 3600) * vSI)
    End Function
    ''' <summary>
    ''' Equal to 0.5·ln((1+v)/(1-v)) for |v| &lt; 1.
    ''' </summary>
    Public Function ATanH(value As Double) As Double
        Return Math.Log((1 + value) / (1 - value)) / 2
    End Function
    ''' <summary>
    ''' Inverse hyperbolic sine by ln(v + sqrt(v² + 1)), defined for every real v.
    ''' </summary>
    Public Function ASinH(value As Double) As Double
        Return Math.Log(value + Math.Sqrt(value * value + 1))
    End Function

    ''' <summary>
    ''' Keeps IDATUM on the datum list index, which selects the ellipsoid in CALCULA_UTMGEO and is
    ''' saved on close.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles ComboBox2.TextChanged
        IDATUM = ComboBox2.SelectedIndex
    End Sub


    ''' <summary>
    ''' This handler and the ones below mirror a combo's index into the field that GR_VAR_REGX
    ''' saves; IMC also selects the central meridian from XLMC.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        IMC = ComboBox3.SelectedIndex
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        IHE = ComboBox4.SelectedIndex
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        IARQU = ComboBox5.SelectedIndex
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        ISEP = ComboBox6.SelectedIndex
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        IEXT = ComboBox7.SelectedIndex
    End Sub

    ''' <summary>
    ''' IARQG chooses the GMS or decimal output layout used by the UTM file conversion.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        IARQG = ComboBox8.SelectedIndex
    End Sub
End Class
