' Drives the data-entry form for a land description: it fills the picklists, restores and saves
' shared state through SUB_MEMORIAL_LE_VAR and SUB_MEMORIAL_GR_VAR, and shows the per-point arrays
' (XPONTO, XSITUACAO, XCONFRONTA, XDISTANCIA, XAZIMUTE, XCOORDX, XCOORDY) as fixed-width rows in
' LBPONTOS. ILBP is the index of the point being edited, and the edit boxes and combo handlers
' write into the arrays at that index and then rebuild the rows. Most action buttons store a
' numeric code in VIXTIPO, save state with SUB_MEMORIAL_GR_VAR and close the form. Load must run
' RESIZEFORM so that the Resize handler has baseline sizes to scale from.
Imports Microsoft.Win32
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the lookup arrays and combo boxes with defaults, then loads and saves stored state
    ''' inside a Try. Only after that does it record control sizes and add the suffix to the title.
    ''' </summary>
    Private Sub MEMORIALCAD_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim regKey As RegistryKey
        XFLAGVERIFICA = True

        ' The first character of each entry is the point-type letter that ComboBox1_TextChanged
        ' puts at the front of the point name.
        XLPONTO(0) = "M-Marco"
        XLPONTO(1) = "P-Ponto"
        XLPONTO(2) = "V-Vertice"
        XLPONTO(3) = "O-Paralelo"
        XLPONTO(4) = "R-Registro"

        ' Names shown in ComboBox2. _situationLabelsExtra below is looked up with the same index,
        ' so both arrays must keep the same order and length.
        _situationLabels(0) = "Estrada"
        _situationLabels(1) = "Corrego"
        _situationLabels(2) = "Fazenda"
        _situationLabels(3) = "Propriedade"
        _situationLabels(4) = "Propriedade e Propriedade"
        _situationLabels(5) = "Outros"
        'SITUACAO DOS IMOVEIS

        _situationLabelsExtra(0) = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY "
        ' Template phrases for the situation. Picking a name in ComboBox2 copies the phrase at
        ' that index into TXTSITUACAO, where the user replaces the placeholders.
        _situationLabelsExtra(1) = " na margem esquerda do Córrego XXXX "
        _situationLabelsExtra(2) = " na divisa da Fazenda XXXX, código do imovel ZZZ "
        _situationLabelsExtra(3) = " nos limites da propriedade de FULANOXXXX  "
        _situationLabelsExtra(4) = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY "
        _situationLabelsExtra(5) = " na XXXXXXX "
        'SITUACAO DOS IMOVEIS DESENVOLVIDO

        XLCONFRO(0) = "Estrada"
        ' Names shown in ComboBox33, index-aligned with the five XLCONFROX phrases that
        ' ComboBox33_TextChanged copies into TXTCONFRONTANTE.
        XLCONFRO(1) = "Corrego"
        XLCONFRO(2) = "Fazenda"
        XLCONFRO(3) = "Propriedade"
        XLCONFRO(4) = "Outros"
        'CONFROTANDO

        XLCONFROX(0) = " pelo limite da faixa de domínio da Estrada XXXX "
        XLCONFROX(1) = " pelo referido córrego a montante "
        XLCONFROX(2) = " confrontando com a Fazenda XXXX "
        XLCONFROX(3) = " confrontando com a propriedade de FULANOXXX "
        XLCONFROX(4) = " confrontando com XXXXXXX "
        'CONFRONTANDO EXPLICATIVO

        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ' Index 3 makes SIRGAS2000 the default. The combo text and XDATUM below are both taken
        ' from this index, so they start out agreeing.
        IDATUM = 3

        ComboBox7.Items.AddRange(XLDATUM)
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        ' Choices for ComboBox4. The default "51" is set as text rather than by index.
        _mcLabels(0) = "33"
        _mcLabels(1) = "39"
        _mcLabels(2) = "45"
        _mcLabels(3) = "51"
        _mcLabels(4) = "57"
        _mcLabels(5) = "63"
        _mcLabels(6) = "69"
        _mcLabels(7) = "75"

        ComboBox4.Items.AddRange(_mcLabels)
        ComboBox4.Text = "51"
        ComboBox3.Text = "S"

        ' Scale denominators offered in ComboBox5, default 2000.
        XLESC(0) = "100"
        XLESC(1) = "125"
        XLESC(2) = "200"
        XLESC(3) = "250"
        XLESC(4) = "500"
        XLESC(5) = "750"
        XLESC(6) = "1000"
        XLESC(7) = "1250"
        XLESC(8) = "2000"
        XLESC(9) = "2500"
        XLESC(10) = "5000"
        XLESC(11) = "7500"
        XLESC(12) = "10000"
        XLESC(13) = "12500"
        XLESC(14) = "15000"
        XLESC(15) = "20000"
        XLESC(16) = "25000"
        XLESC(17) = "50000"
        XLESC(18) = "75000"
        XLESC(19) = "100000"

        ComboBox5.Items.AddRange(XLESC)
        ComboBox5.Text = "2000"

        ' Sheet sizes for ComboBox6, default A0.
        _formatLabels(0) = "A0"
        _formatLabels(1) = "A1"
        _formatLabels(2) = "A2"
        _formatLabels(3) = "A3"
        _formatLabels(4) = "A4"
        ComboBox6.Items.AddRange(_formatLabels)
        ComboBox6.Text = "A0"

        ' Choices 0 to 4 for ComboBox8. Its selected index becomes _cddIndex, which
        ' LBPONTOS_ATUALIZA passes to CONVSTRMIL when it formats distances.
        _cddList(0) = "0"
        _cddList(1) = "1"
        _cddList(2) = "2"
        _cddList(3) = "3"
        _cddList(4) = "4"
        ComboBox8.Items.AddRange(_cddList)
        ComboBox8.Text = "3"

        ' The same 0 to 4 choices for ComboBox9. Its index becomes _cdcIndex, which is used for
        ' the X and Y coordinate columns.
        _cdcList(0) = "0"
        _cdcList(1) = "1"
        _cdcList(2) = "2"
        _cdcList(3) = "3"
        _cdcList(4) = "4"
        ComboBox9.Items.AddRange(_cdcList)
        ComboBox9.Text = "3"

        ComboBox10.Items.Clear()
        ' ComboBox10_SelectedIndexChanged identifies the model from a fixed-width prefix of each
        ' item. Items containing "MODELO-USU" are matched on their first 15 characters and all
        ' others on their first 12, so the padding after each name must keep the name and the
        ' separating dash within those widths.
        ComboBox10.Items.Add("MODELO-USUARIO " & "-(NOVO) Modelo Definido e Selecionado pelo Usuario>")
        ComboBox10.Items.Add("MODELO-USUARIO " & "-(ANTIGO) Modelo Definido e Selecionado pelo Usuario>")
        ComboBox10.Items.Add("MODELO-1    " & "-Azimute/Distancia/Confrontante/Ponto/UTM:N,E")
        ComboBox10.Items.Add("MODELO-2    " & "-Rumo Sentido/Distancia/Confrontante/Vertice/Angulo Interno")
        ComboBox10.Items.Add("MODELO-3    " & "-Confrontante/Azimute/Distancia/Ponto")
        ComboBox10.Items.Add("MODELO-4    " & "-Angulo Interno/Distancia/Vertice/UTM:N,E/Confrontante")
        ComboBox10.Items.Add("MODELO-5    " & "-Lado/Distancia/Confrontante,.../GEO:LAT,LON,ALT")
        ComboBox10.Items.Add("MODELO-6    " & "-Confrontante/Distancia/Ponto/UTM:N,E")
        ComboBox10.Items.Add("MODELO-7    " & "-Azimute/Distancia/Confrontante/Ponto/UTM:N,E")
        ComboBox10.Items.Add("MODELO-8    " & "-Confrontante/Azimute/Distancia/Ponto/UTM:N,E")
        ComboBox10.Items.Add("MODELO-9    " & "-Azimute/Distancia/Confrontante/Ponto/GEO:LAT,LON")
        ComboBox10.Items.Add("MODELO-10   " & "-Confrontante/Azimute/Distancia/Ponto/UTM:N,E/Tabela")
        ComboBox10.Items.Add("MODELO-11   " & "-Distancia/Vertice/Limites:Frente,Fundo,Laterais")
        ComboBox10.Items.Add("TESTE-MODUSU" & "-Modelo Definido e Selecionado pelo Usuario>")

        ComboBox10.Text = "MODELO-1"

        ' These fallbacks apply only when the assignments above left a box empty. In that case the
        ' format falls back to A4, not the A0 set earlier.
        If (ComboBox5.Text = "") Then ComboBox5.Text = "2000"
        If (ComboBox6.Text = "") Then ComboBox6.Text = "A4"
        If (ComboBox10.Text = "") Then ComboBox10.Text = "MODELO-1"

        'OUTROS
        VIXTIPO = 0
        ' SUB_MEMORIAL_LE_VAR runs first and SUB_MEMORIAL_GR_VAR writes straight back. FLAGOK
        ' records whether both succeeded, and CMDSAIR_Click relies on it to decide how much to
        ' save on exit.
        Try
            'VENDOS DE QUAL REGISTRO DE 32 BITS OU 64 BITS SE ENCONTRA AS VARIAVEIS
            SUB_MEMORIAL_LE_VAR()
            SUB_MEMORIAL_GR_VAR()
            FLAGOK = True
        Catch
            ' On any failure, this opens the parent key with write access and deletes the
            ' program's whole subtree, so the next run starts with no stored values. FLAGOK =
            ' False then limits the exit path to writing only VIXTIPO.
            regKey = Registry.CurrentUser.OpenSubKey("Software\Valnero", True)
            regKey.DeleteSubKeyTree("MEMORIALLOTEURB")
            regKey.Close()
            FLAGOK = False
            MsgBox("*** ERRO NA LEITURA/GRAVAÇÃO DE DADOS DO REGISTRO! *** CLIQUE EM SAIR E EXECUTE O MEMORIAL NOVAMENTE.", MsgBoxStyle.Exclamation)
        End Try
        Me.TopMost = False
        ' Runs after all the combo boxes are filled, so the captured sizes reflect the loaded
        ' layout. The Resize handler scales everything relative to this snapshot.
        RESIZEFORM()
        Me.Text$ = Me.Text$ & INFORMAFW()
    End Sub

    ''' <summary>
    ''' On Error Resume Next also covers Resize events that fire before RESIZEFORM has filled
    ''' CtrlPos, when the UBound lookups would otherwise raise.
    ''' </summary>
    Private Sub FormMEMORIAL_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next

        'declare some variables
        Dim ctl As Integer
        Dim Xratio As Single
        Dim Yratio As Single

        'Determine the resize ratios
        Xratio = Me.Width / CtrlPos(UBound(CtrlPos)).Width
        Yratio = Me.Height / CtrlPos(UBound(CtrlPos)).Height

        'resize all the controls
        For ctl = 0 To UBound(CtrlPos) - 1
            CtrlPos(ctl).Contrl.Left = CtrlPos(ctl).Left * Xratio
            CtrlPos(ctl).Contrl.Top = CtrlPos(ctl).Top * Yratio
            CtrlPos(ctl).Contrl.Width = CtrlPos(ctl).Width * Xratio
            CtrlPos(ctl).Contrl.Height = CtrlPos(ctl).Height * Yratio
        Next ctl
    End Sub

    Private Sub RESIZEFORM()
        'The following SUB routine will set the control place array.  For each control
        'it will place into the array the control, its left, top, width, and height.  Also
        'it places the original form's values into the array.  Call this routine to
        'set the information for the array.

        Dim controlPlacesList As New List(Of ControlPlaces)
        ' The collected entries come first and the form's own entry is appended last, which is the
        ' position the Resize handler reads the baseline from.
        COLETA_CONTROLES(Me.Controls, controlPlacesList)
        Dim _this As New ControlPlaces
        With _this
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.Width
            .Height = Me.Height
        End With
        controlPlacesList.Add(_this)
        CtrlPos = controlPlacesList.ToArray
    End Sub


    Private Sub COLETA_CONTROLES(ByVal col As Control.ControlCollection, ByVal lista As List(Of ControlPlaces))
        'This SUB routine calls itself for nested controls so that the
        'place data can be written to the control place array.  Do Not call this
        'routine directly. It is called from RESIZEFORM.

        For Each ctrl As Control In col
            Dim _this As New ControlPlaces
            With _this
                .Contrl = ctrl
                .Left = ctrl.Left
                .Top = ctrl.Top
                .Width = ctrl.Width
                .Height = ctrl.Height
            End With
            lista.Add(_this)
            If ctrl.Controls.Count > 0 Then COLETA_CONTROLES(ctrl.Controls, lista)
        Next ctrl
    End Sub

    ''' <summary>
    ''' Replaces only the first character of the point name with the chosen type letter and keeps
    ''' the rest. For example, "P12" with "M-Marco" selected becomes "M12".
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        Dim IPONTO As Short
        Dim TXTP As String
        IPONTO = ComboBox1.SelectedIndex
        ' Repopulating the combo in LBPONTOS_SelectedIndexChanged clears its selection and raises
        ' this event with index -1, so this guard stops it from running.
        If IPONTO < 0 Then Exit Sub
        'LEITURA DO PONTO
        TXTP = Mid(XLPONTO(IPONTO), 1, 1)
        TXTPONTO.Text = TXTP & Mid(TXTPONTO.Text, 2)
        XPONTO(ILBP) = TXTPONTO.Text
        ' The first and last points are kept identical (a closed perimeter), so editing either one
        ' copies the name to the other before the rows are rebuilt.
        If ILBP = 0 Then XPONTO(_pointCount - 1) = XPONTO(ILBP)
        If ILBP = _pointCount - 1 Then XPONTO(0) = XPONTO(ILBP)
        LBPONTOS_ATUALIZA()
    End Sub


    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox2.TextChanged
        Dim IPONTO As Short
        IPONTO = ComboBox2.SelectedIndex
        If IPONTO < 0 Then Exit Sub
        ' Assigning the text fires TXTSITUACAO_TextChanged, which stores the phrase in
        ' XSITUACAO(ILBP) and refreshes the list.
        TXTSITUACAO.Text = _situationLabelsExtra(IPONTO)
    End Sub
    Private Sub ComboBox33_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox33.TextChanged
        Dim IPONTO As Short
        IPONTO = ComboBox33.SelectedIndex
        If IPONTO < 0 Then Exit Sub
        ' As above, this assignment reaches XCONFRONTA(ILBP) through TXTCONFRONTANTE_TextChanged.
        TXTCONFRONTANTE.Text = XLCONFROX(IPONTO)
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim IPONTO As Short
        IPONTO = ComboBox7.SelectedIndex
        ' The index can be -1 when nothing is selected. XDATUM is then left at its last valid
        ' value, while IDATUM takes -1.
        IDATUM = IPONTO
        If IDATUM >= 0 Then XDATUM = XLDATUM(IDATUM)
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        _cddIndex = ComboBox8.SelectedIndex()
        LBPONTOS_ATUALIZA()
        ' A change in distance decimals affects both the list rows and whatever SUB_PERIMETRO
        ' produces, so both are refreshed. The coordinate setting below only touches the rows.
        SUB_PERIMETRO()
    End Sub
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        _cdcIndex = ComboBox9.SelectedIndex()
        LBPONTOS_ATUALIZA()
    End Sub
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        Dim VTEXT$

        VTEXT$ = ComboBox10.Text
        ' Items marked "(ANTIGO)" disable the RTF generation button, and any other selection
        ' enables it again.
        CMDGERARMEMORIALRTF.Enabled = Not (ComboBox10.Text.ToUpper.Contains("(ANTIGO)"))

        ' Extracts the model key. "MODELO-1    -Azimute..." yields "MODELO-1", and "MODELO-10
        ' -..." yields "MODELO-10". Both user-model items yield "MODELO-USUARIO", and
        ' "TESTE-MODUSU" yields itself. Anything without its own block goes to MODELOX.
        If VTEXT.Contains("MODELO-USU") Then
            VTEXT$ = Trim(Mid$(ComboBox10.Text, 1, 15))
        Else
            VTEXT$ = Trim(Mid$(ComboBox10.Text, 1, 12))
        End If
        Select Case VTEXT
            Case "*OUTROS*"
                MsgBox("Envie o seu MODELO para ser incluido!")
                GoTo FIMX
            Case "MODELO-1"
                GoTo MODELO1
            Case "MODELO-3"
                GoTo MODELO3
            Case "MODELO-4"
                GoTo MODELO4
            Case "MODELO-5"
                GoTo MODELO5
            Case "MODELO-11"
                GoTo MODELO11
            Case Else
                GoTo MODELOX
        End Select

' Each block below sets only the captions, widths, visibility and enabled states it names.
' Controls it does not mention keep whatever the previously selected model left, for example the
' TXT04 that MODELO5 hides.
MODELO1:
        'IDENTIFICAÇÃO DO MODELO
        Coordinates02Label.Text = "Imovel"
        'MODIFICA O TAMANHO DO TEXTBOX
        TXT02.Width = 400
        Coordinates07Label.Text = "Progr.Inicial."
        Field06Label.Text = "Progr.Final"
        TXT06.Width = 120
        Field10Label.Text = "Gleba"
        Field09Label.Visible = False
        TXT09.Visible = False
        Field15Label.Visible = False
        TXT15.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False
        'VISIBILIDADE DO BOTAO DE SELECIONAR OS LIMITES
        CMDSELECIONARLIMITES.Visible = True
        CMDSELECIONARLIMITES.Enabled = True
        TXT81.Enabled = True 'FRENTE
        TXT82.Enabled = True 'DIREITO
        TXT83.Enabled = True 'FUNDO
        TXT84.Enabled = True  'ESQUERDO
        GoTo FIMX
' Relabels the owner fields for personal documents and disables the limits button and the four
' side boxes. It does not hide the button.
MODELO3:  'IDENTIFICAÇÃO DO MODELO
        Coordinates02Label.Text = "Endereço Imovel"
        TXT02.Width = 400
        Field08Label.Visible = True
        Field08Label.Text = "CPF:"
        Field06Label.Visible = True
        Field06Label.Text = "RG:"
        TXT06.Width = 183
        Coordinates07Label.Visible = False
        TXT07.Visible = False
        Field09Label.Visible = False
        TXT09.Visible = False
        Field10Label.Visible = False
        TXT10.Visible = False
        Field15Label.Visible = False
        TXT15.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False

        'VISIBILIDADE DO BOTAO DE SELECIONAR OS LIMITES
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False 'FRENTE
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False

        GoTo FIMX
' Uses a wider property field and relabels the location fields, and disables the limits button and
' side boxes.
MODELO4:  'IDENTIFICAÇÃO DO MODELO
        Coordinates02Label.Text = "Imovel"
        TXT02.Width = 500
        Field15Label.Visible = False
        TXT15.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False
        Coordinates03Label.Text = "Distrito"
        Field08Label.Text = "Selagem"
        Field06Label.Text = "ART"
        Coordinates07Label.Text = "Bairro"
        Field09Label.Visible = False
        TXT09.Visible = False
        Field10Label.Visible = False
        TXT10.Visible = False
        'VISIBILIDADE DO BOTAO DE SELECIONAR OS LIMITES
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False
        GoTo FIMX
' Lot and block layout: TXT02 holds the lot and TXT15 the block, and CMDSALVARDADOS_Click builds
' its suggested file name from both. The limits button is hidden, but the four side boxes remain
' editable with their captions set here.
MODELO5:
        Coordinates02Label.Text = "LOTE"
        TXT02.Width = 50
        Field15Label.Text = "QUADRA"
        TXT15.Width = 50
        Field15Label.Visible = True
        TXT15.Visible = True
        Coordinates03Label.Text = "LOCALIZAÇÃO"
        TXT03.Width = 470
        Coordinates04Label.Visible = False
        TXT04.Visible = False
        Coordinates05Label.Visible = False
        TXT05.Visible = False
        Field06Label.Visible = False
        TXT06.Visible = False
        Coordinates07Label.Visible = False
        TXT07.Visible = False
        Field08Label.Visible = False
        TXT08.Visible = False
        Field09Label.Visible = False
        TXT09.Visible = False
        Field10Label.Visible = False
        TXT10.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False
        CMDSELECIONARLIMITES.Visible = False
        TXT81.Enabled = True 'FRENTE
        TXT82.Enabled = True 'DIREITO
        TXT83.Enabled = True 'FUNDO
        TXT84.Enabled = True  'ESQUERDO
        Field81Label.Text = "FRENTE"
        Field82Label.Text = "DIREITO"
        Field83Label.Text = "FUNDO"
        Field84Label.Text = "ESQUERDO"
        TXT81.Width = 300 'FRENTE
        TXT82.Width = 300 'DIREITO
        TXT83.Width = 300 'FUNDO
        TXT84.Width = 300 'ESQUERDO
        GoTo FIMX

' Re-shows fields that other models hide, so switching back to this model restores them. It
' enables both the limits button and the side boxes, and gives the lateral sides their own
' captions.
MODELO11:
        Coordinates02Label.Text = "Imovel"
        TXT02.Width = 400
        Coordinates03Label.Text = "Proprietario"
        Coordinates03Label.Visible = True
        TXT03.Visible = True
        Coordinates04Label.Visible = True
        TXT04.Visible = True
        Coordinates05Label.Visible = True
        TXT05.Visible = True
        Coordinates07Label.Visible = True
        TXT07.Visible = True
        Coordinates07Label.Text = "Bairro"
        Field06Label.Visible = True
        TXT06.Visible = True
        Field06Label.Text = "Equipamento"
        TXT06.Width = 183
        Field08Label.Visible = False
        TXT08.Visible = False
        Field09Label.Visible = False
        TXT09.Visible = False
        Field10Label.Visible = False
        TXT10.Visible = False
        Field15Label.Visible = False
        TXT15.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False

        'VISIBILIDADE DO BOTAO DE SELECIONAR OS LIMITES
        CMDSELECIONARLIMITES.Visible = True
        CMDSELECIONARLIMITES.Enabled = True
        TXT81.Enabled = True 'FRENTE
        TXT82.Enabled = True
        TXT83.Enabled = True
        TXT84.Enabled = True
        Field81Label.Text = "FRENTE"
        Field83Label.Text = "FUNDO"
        Field82Label.Text = "LAT.DIREITA"
        Field84Label.Text = "LAT.ESQUERDA"
        TXT81.Width = 300 'FRENTE
        TXT82.Width = 300 'DIREITO
        TXT83.Width = 300 'FUNDO
        TXT84.Width = 300 'ESQUERDO
        GoTo FIMX

' Default layout for every unlisted model. It reaches FIMX by falling through, not through a GoTo.
MODELOX: 'IDENTIFICAÇÃO DO MODELO
        Coordinates02Label.Text = "Imovel"
        TXT02.Width = 400
        Field06Label.Text = "Comarca"
        TXT06.Width = 120
        Field09Label.Visible = False
        TXT09.Visible = False
        Field15Label.Visible = False
        TXT15.Visible = False
        Field16Label.Visible = False
        TXT16.Visible = False
        Field17Label.Visible = False
        TXT17.Visible = False
        Field18Label.Visible = False
        TXT18.Visible = False
        'VISIBILIDADE DO BOTAO DE SELECIONAR OS LIMITES
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False
FIMX:
    End Sub

    Private Sub TXT06_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT06.TextChanged
        ' The value in TXT06 must use "." as its decimal separator. The message fires on every
        ' edit while a comma remains.
        If TXT06.Text.Contains(",") Then
            TXT06.Focus()
            MsgBox("*** Use ""."" e não "",""! ***")
            Exit Sub
        End If
    End Sub

    Private Sub LBPONTOS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBPONTOS.SelectedIndexChanged
        ' Each selection refills the three combos from the lookup arrays. This clears their
        ' selections, so the guards in their handlers stop the resulting index -1 events.
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(XLPONTO)
        ComboBox2.Items.Clear()
        ComboBox2.Items.AddRange(_situationLabels)
        ComboBox33.Items.Clear()
        ComboBox33.Items.AddRange(XLCONFRO)
        If LBPONTOS.SelectedIndex < 0 Then Exit Sub
        ILBP = LBPONTOS.SelectedIndex
        ' These assignments fire the TextChanged handlers. Each one writes the same value back
        ' into its array and rebuilds LBPONTOS, which clears the selection, so the selection is
        ' set again at the end.
        TXTPONTO.Text = XPONTO(ILBP)
        TXTSITUACAO.Text = XSITUACAO(ILBP)
        TXTCONFRONTANTE.Text = XCONFRONTA(ILBP)
        LBPONTOS.SelectedIndex = ILBP
    End Sub

    ''' <summary>
    ''' Rebuilds one row per point from index 0 to _pointCount - 1, using padded fixed-width columns
    ''' so the list reads as a table.
    ''' </summary>
    Private Sub LBPONTOS_ATUALIZA()
        Dim IPT As Short
        Dim IPTV$, IPPT$, IXZD$, IXZR$, IXP$, IXE$, IXF$, IXZC$
        Dim IX1$
        LBPONTOS.Items.Clear()
        For IPT = 0 To _pointCount - 1
            'NUMERO DO VERTICE E PONTO
            IPTV$ = XVERTICE(IPT).PadLeft(4, ".") & " |"
            IPPT$ = XPONTO(IPT).PadLeft(12, " ") & " |"

            'DISTANCIA E AZIMUTE
            If XDISTANCIA(IPT) = "" Then XDISTANCIA(IPT) = "0"
            ' CONVSTRMIL formats with the number of decimals chosen in ComboBox8, and the result
            ' is right-aligned in eight characters.
            IXZD$ = CONVSTRMIL(XDISTANCIA(IPT), _cddIndex).PadLeft(8, " ") & " |"

            IXZR$ = XAZIMUTE(IPT).PadLeft(11, " ") & "| "

            'COORDENADAS
            If XCOORDX(IPT) = "" Then XCOORDX(IPT) = "0"
            IXZC$ = CONVSTRMIL(XCOORDX(IPT), _cdcIndex).PadLeft(10, " ") & " |"
            If XCOORDY(IPT) = "" Then XCOORDY(IPT) = "0"
            IXE$ = CONVSTRMIL(XCOORDY(IPT), _cdcIndex).PadLeft(10, " ") & " |"
            'SITUACAO
            IX1 = Mid(XSITUACAO(IPT), 1, 31).PadRight(31, ".") & " |"
            ' The confrontation text is cut to 31 characters and padded with dots, so longer text
            ' is shown truncated, but the array keeps the full value.
            IXF$ = Mid(XCONFRONTA(IPT), 1, 31).PadRight(31, ".")

            IXP$ = IPTV$ & IPPT$ & IXZD$ & IXZR$ & IXZC$ & IXE$ & IXF$
            LBPONTOS.Items.Add(IXP)
        Next
        If ILBP <> 0 Then LBPONTOS.SelectedIndex = ILBP
    End Sub

    Private Sub TXTPONTO_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTPONTO.TextChanged

        ' Writes to whichever point ILBP currently indexes. If no row has been selected yet, the
        ' edit goes to that index's existing value.
        XPONTO(ILBP) = TXTPONTO.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub TXTSITUACAO_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTSITUACAO.TextChanged
        XSITUACAO(ILBP) = TXTSITUACAO.Text
        LBPONTOS_ATUALIZA()
    End Sub
    Private Sub TXTCONFRONTANTE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCONFRONTANTE.TextChanged
        XCONFRONTA(ILBP) = TXTCONFRONTANTE.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub CMDNOVODADOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDNOVODADOS.Click
        ' Saves the current state, then wipes the MLUREG subtree and recreates it holding only the
        ' empty file name and four environment values. SUB_MEMORIAL_LE_VAR then reads back from
        ' that reduced key.
        SUB_MEMORIAL_GR_VAR()
        VSXMEARQ = ""
        NOMEARQ = VSXMEARQ
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree(MLUREG)
        My.Computer.Registry.CurrentUser.CreateSubKey(MLUREG)
        K_MLUREG = Registry.CurrentUser.OpenSubKey(MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MLUREG.SetValue("VSXMEARQ", VSXMEARQ, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXIDE", IdeName, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXIDEV", IdeVersion, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXDRV", VSXDRV, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXDRVT", VSXDRVT, RegistryValueKind.String)
        K_MLUREG.Close()
        SUB_MEMORIAL_LE_VAR()
        MsgBox("NOVOS DADOS COM SUCESSO!")
    End Sub

    Private Sub CMDABRIRDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo de Memorial.."
        ' The dialog starts at the last used file name. Cancelling returns before any name or data
        ' changes.
        OpenFileDialog1.FileName = NOMEARQ
        OpenFileDialog1.DefaultExt = "MEM"
        OpenFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' NOMEARQ and VSXMEARQ must stay equal. Save dialogs and the registry record both
        ' use them.
        NOMEARQ = OpenFileDialog1.FileName
        Me.Text = NOMEARQ
        VSXMEARQ = NOMEARQ
        ' Called only after NOMEARQ, VSXMEARQ and the title have been set to the chosen path.
        SUB_LERDADOSX()
    End Sub

    ''' <summary>
    ''' Each action button follows the same pattern: it stores a code in VIXTIPO (2 here, and 6, 4,
    ''' 51, 52, 7, 8, 9, 11, 12 below), saves all state, and then closes the form.
    ''' </summary>
    Private Sub CMDSELECIONARPOLILINHA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSELECIONARPOLILINHA.Click
        VIXTIPO = 2
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDSALVARDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
        SaveFileDialog1.Title = "Selecione Arquivo de Memorial..."
        SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
        ' For MODELO-5, the suggested name combines DataFileName, the block and the lot. For
        ' example, "LOTE", "3" and "12" give "LOTE-Q3_L12.MEM". Other models reuse the current
        ' file name.
        If Trim(Mid$(ComboBox10.Text, 1, 12)) = "MODELO-5" Then
            SaveFileDialog1.FileName = DataFileName & "-Q" & TXT15.Text & "_L" & TXT02.Text & ".MEM"
        Else
            SaveFileDialog1.FileName = NOMEARQ
        End If

        If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Like opening a file, this keeps NOMEARQ, VSXMEARQ and the title in step before
        ' SUB_GRAVARDADOSX runs.
        NOMEARQ = SaveFileDialog1.FileName
        Me.Text = NOMEARQ
        VSXMEARQ = NOMEARQ
        SUB_GRAVARDADOSX()
    End Sub

    Private Sub CMDINSERIRFORMATO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDINSERIRFORMATO.Click
        VIXTIPO = 6
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDQUADROANALITICO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDQUADROANALITICO.Click

        VIXTIPO = 4
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDGERARMEMORIALDOCLSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDGERARMEMORIALDOC.Click
        ' Codes 51 and 52 are the two document generators. The 52 button is disabled for
        ' "(ANTIGO)" models.
        VIXTIPO = 51
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDGERARMEMORIALRTFLSP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDGERARMEMORIALRTF.Click
        VIXTIPO = 52
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDVIDEOA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoAButton.Click
        VIXTIPO = 7
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDSELECIONARLIMITES_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDSELECIONARLIMITES.Click
        ' This code belongs to the limits button, which some models hide or disable.
        VIXTIPO = 8
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDEXPORTAXLS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        VIXTIPO = 9
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDEDITDOC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDEDITDOC.Click
        VIXTIPO = 11
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDEDITRTF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDEDITRTF.Click
        VIXTIPO = 12
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButton.Click
        ' Exit uses code 0. When the load-time read and write failed, only VIXTIPO is written, as
        ' a DWord, to MLUREG and the rest of the state is not saved.
        VIXTIPO = 0
        If FLAGOK Then
            SUB_MEMORIAL_GR_VAR()
        Else
            K_MLUREG = Registry.CurrentUser.OpenSubKey(MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MLUREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
            K_MLUREG.Close()
        End If
        Me.Close()
    End Sub

End Class
