' Runs the memorial form for lots: it fills the pick lists, restores saved settings from the
' registry, and keeps the per-point arrays (XPONTO, XSITUACAO, XCONFRONTA and the rest) in step
' with the LBPONTOS list. The index ILBP links the pieces. Picking a row in LBPONTOS loads that
' point into the text boxes, each edit writes back into the arrays at ILBP, and LBPONTOS_ATUALIZA
' rebuilds the list. The model combo shows, hides and relabels the header fields, and Resize
' scales every control from the layout that RESIZEFORM records at the end of Load. The action
' buttons set VIXTIPO, save the state with SUB_MEMORIAL_GR_VAR and close the form. With Option
' Compare Text, comparisons such as VARTYPE = "MODELO-5" ignore case.
Option Compare Text
Imports Microsoft.Win32
Imports acdb = Autodesk.AutoCAD.DatabaseServices
Partial Public Class FormMEMORIAL
  Inherits System.Windows.Forms.Form

  Private Sub MEMORIALCAD_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

    ' Load fills the lookup arrays first, so the combo boxes and the point handlers below can
    ' index into them.
    XFLAGVERIFICA = True


    ' Only the first letter of each point type is used; ComboBox1_TextChanged copies it in as the
    ' prefix of the point name.
    XLPONTO(0) = "M-Marco"
    XLPONTO(1) = "P-Ponto"
    XLPONTO(2) = "V-Vertice"
    XLPONTO(3) = "O-Paralelo"
    XLPONTO(4) = "R-Registro"


    ' XLSITUA and XLSITUAX are parallel: the label at index i in ComboBox2 selects the template
    ' text at the same index, which the user then edits in place of the XXXX placeholders.
    XLSITUA(0) = "Estrada"
    XLSITUA(1) = "Corrego"
    XLSITUA(2) = "Fazenda"
    XLSITUA(3) = "Propriedade"
    XLSITUA(4) = "Propriedade e Propriedade"
    XLSITUA(5) = "Outros"

    XLSITUAX(0) = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY "
    XLSITUAX(1) = " na margem esquerda do Córrego XXXX "
    XLSITUAX(2) = " na divisa da Fazenda XXXX, código do imovel ZZZ "
    XLSITUAX(3) = " nos limites da propriedade de FULANOXXXX  "
    XLSITUAX(4) = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY "
    XLSITUAX(5) = " na XXXXXXX "

    ' XLCONFRO and XLCONFROX are paired by index in the same way, through ComboBox33.
    XLCONFRO(0) = "Estrada"
    XLCONFRO(1) = "Corrego"
    XLCONFRO(2) = "Fazenda"
    XLCONFRO(3) = "Propriedade"
    XLCONFRO(4) = "Outros"

    XLCONFROX(0) = " pelo limite da faixa de domínio da Estrada XXXX "
    XLCONFROX(1) = " pelo referido córrego a montante "
    XLCONFROX(2) = " confrontando com a Fazenda XXXX "
    XLCONFROX(3) = " confrontando com a propriedade de FULANOXXX "
    XLCONFROX(4) = " confrontando com XXXXXXX "

    XLDATUM(0) = "SAD-69"
    XLDATUM(1) = "Córrego Alegre"
    XLDATUM(2) = "WGS-84"
    XLDATUM(3) = "SIRGAS2000"

    ' Index 3 makes SIRGAS2000 the default datum, both in the combo and in XDATUM.
    IDATUM = 3
    ComboBox7.Items.AddRange(CType(XLDATUM, Object()))
    ComboBox7.Text = XLDATUM(IDATUM)
    XDATUM = XLDATUM(IDATUM)


    XLMC(0) = "33"
    XLMC(1) = "39"
    XLMC(2) = "45"
    XLMC(3) = "51"
    XLMC(4) = "57"
    XLMC(5) = "63"
    XLMC(6) = "69"
    XLMC(7) = "75"


    ComboBox4.Items.AddRange(CType(XLMC, Object()))
    ComboBox4.Text = "51"
    ComboBox3.Text = "S"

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


    ComboBox5.Items.AddRange(CType(XLESC, Object()))
    ComboBox5.Text = "2000"

    XLFOR(0) = "A0"
    XLFOR(1) = "A1"
    XLFOR(2) = "A2"
    XLFOR(3) = "A3"
    XLFOR(4) = "A4"


    ComboBox6.Items.AddRange(CType(XLFOR, Object()))
    ComboBox6.Text = "A0"


    ' The entries are "0" to "4" in order, so a combo's SelectedIndex equals the digit it shows;
    ' the ComboBox8 and ComboBox9 handlers rely on this and store the index directly.
    XLNCDD(0) = "0"
    XLNCDD(1) = "1"
    XLNCDD(2) = "2"
    XLNCDD(3) = "3"
    XLNCDD(4) = "4"

    ComboBox8.Items.AddRange(CType(XLNCDD, Object()))
    ComboBox8.Text = "3"

    XLNCDC(0) = "0"
    XLNCDC(1) = "1"
    XLNCDC(2) = "2"
    XLNCDC(3) = "3"
    XLNCDC(4) = "4"

    ComboBox9.Items.AddRange(CType(XLNCDC, Object()))
    ComboBox9.Text = "3"
    ComboBox10.Items.Clear()
    ComboBox10.Items.Add("MODELO-USU-DOCX-(NOVO) Modelo Definido e Selecionado pelo Usuario>")
    ComboBox10.Items.Add("MODELO-USU-DOC -(ANTIGO) Modelo Definido e Selecionado pelo Usuario>")
    ComboBox10.Items.Add("MODELO-1    -Azimute/Distancia/Confrontante/Ponto/UTM:N,E")
    ComboBox10.Items.Add("MODELO-2    -Rumo Sentido/Distancia/Confrontante/Vertice/Angulo Interno")
    ComboBox10.Items.Add("MODELO-3    -Confrontante/Azimute/Distancia/Ponto")
    ComboBox10.Items.Add("MODELO-4    -Angulo Interno/Distancia/Vertice/UTM:N,E/Confrontante")
    ComboBox10.Items.Add("MODELO-5    -Lado/Distancia/Confrontante,.../GEO:LAT,LON,ALT")
    ComboBox10.Items.Add("MODELO-6    -Confrontante/Distancia/Ponto/UTM:N,E")
    ComboBox10.Items.Add("MODELO-7    -Azimute/Distancia/Confrontante/Ponto/UTM:N,E")
    ComboBox10.Items.Add("MODELO-8    -Confrontante/Azimute/Distancia/Ponto/UTM:N,E")
    ComboBox10.Items.Add("MODELO-9    -Azimute/Distancia/Confrontante/Ponto/GEO:LAT,LON")
    ComboBox10.Items.Add("MODELO-10   -Confrontante/Azimute/Distancia/Ponto/UTM:N,E/Tabela")
    ' Model names are matched later by their leading characters, not by the full item text, so the
    ' short name "MODELO-1" is enough here.
    ComboBox10.Text = "MODELO-1"

    ' These fallbacks apply only when a default above left the text empty.
    If ComboBox5.Text = "" Then ComboBox5.Text = "2000"

    If ComboBox6.Text = "" Then ComboBox6.Text = "A4"

    If ComboBox10.Text = "" Then ComboBox10.Text = "MODELO-1"


    ' VIXTIPO 0 marks no action chosen yet; the buttons at the end of the file set other values
    ' before closing.
    VIXTIPO = 0
    Try
      ' Reads the saved variables and writes them back at once; an exception in either call goes
      ' to the Catch, which deletes the program's registry subtree under HKEY_CURRENT_USER, so the
      ' next start begins from fresh defaults.
      SUB_MEMORIAL_LE_VAR()
      SUB_MEMORIAL_GR_VAR()
      FLAGOK = True
    Catch objException As System.Exception
      ' Create an instance of Registry Key.
      Dim rkApp As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Valnero", True)
      ' Delete the key MEMORIALLOTEURB and all its subkeys.
      rkApp.DeleteSubKeyTree("MEMORIALLOTEURB")
      ' Close the key .
      rkApp.Close()
      ' FLAGOK stays False after a failed read or write, and the message tells the user to close
      ' and run again.
      FLAGOK = False
      MsgBox("*** ERRO NA LEITURA/GRAVAÇÃO DE DADOS DO REGISTRO! *** CLIQUE EM SAIR E EXECUTE O MEMORIAL NOVAMENTE.", MsgBoxStyle.Exclamation)
    End Try

    Me.TopMost = False
    ' The layout is captured only after all defaults are set, so later resizes scale relative to
    ' the form as it stands at the end of Load.
    RESIZEFORM()
    Me.Text = Me.Text & INFORMAFW()

  End Sub
  ''' <summary>
  ''' Scales each control by the ratio of the current form size to the size recorded in the last
  ''' CtrlPos entry; for example, a form recorded at 800 wide and now 1200 gives fw = 1.5, so a
  ''' control at Left 100 moves to 150.
  ''' </summary>
  Private Sub FormMEMORIAL_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
    ' ------------------------------------------------------
    Dim iX As Integer
    Dim fw, fh As Single
    ' Errors are skipped, which also covers a Resize that fires before RESIZEFORM has filled
    ' CtrlPos.
    On Error Resume Next
    fw = Me.Width / CtrlPos(UBound(CtrlPos)).Width
    fh = Me.Height / CtrlPos(UBound(CtrlPos)).Height
    ' The loop stops one short of the end because the last entry holds the form's own size, not a
    ' control.
    For iX = 0 To UBound(CtrlPos) - 1
      CtrlPos(iX).Contrl.Left = CtrlPos(iX).Left * fw
      CtrlPos(iX).Contrl.Top = CtrlPos(iX).Top * fh
      CtrlPos(iX).Contrl.Width = CtrlPos(iX).Width * fw
      CtrlPos(iX).Contrl.Height = CtrlPos(iX).Height * fh
    Next
  End Sub
  ''' <summary>
  ''' Builds the snapshot used by Resize: every control first, in the order COLETA_CONTROLES finds
  ''' them, and the form's bounds appended last.
  ''' </summary>
  Private Sub RESIZEFORM()
    Dim Lst As New List(Of ControlPlaces)
    COLETA_CONTROLES(Controls, Lst)
    Dim frm As ControlPlaces
    frm.Left = Left
    frm.Top = Top
    frm.Width = Width
    frm.Height = Height
    Lst.Add(frm)
    CtrlPos = Lst.ToArray
  End Sub

  ''' <summary>
  ''' Walks the control tree depth-first, so controls inside containers are recorded with their own
  ''' positions and scale too.
  ''' </summary>
  Private Sub COLETA_CONTROLES(ByVal col As Control.ControlCollection, ByVal lista As List(Of ControlPlaces))
    Dim ctrl As Control
    For Each ctrl In col
      Dim ctpo As New ControlPlaces
      ctpo.Contrl = ctrl
      ctpo.Left = ctrl.Left
      ctpo.Top = ctrl.Top
      ctpo.Width = ctrl.Width
      ctpo.Height = ctrl.Height
      lista.Add(ctpo)
      If ctrl.Controls.Count > 0 Then COLETA_CONTROLES(ctrl.Controls, lista)
    Next
  End Sub

  ''' <summary>
  ''' Replaces only the first character of the point name with the letter of the chosen type, so
  ''' "P12" with "M-Marco" becomes "M12". Text that is not a listed item changes nothing.
  ''' </summary>
  Private Sub ComboBox1_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
    ' Uses SelectedIndex, not the typed text, so free text in the combo is ignored.
    Dim i As Int16
    Dim VTXT As String
    i = ComboBox1.SelectedIndex
    If i < 0 Then Exit Sub
    VTXT = Mid(XLPONTO(i), 1, 1)
    ' Assigning TXTPONTO.Text can also raise TXTPONTO_TextChanged, which stores the same value at
    ' ILBP and rebuilds the list.
    TXTPONTO.Text = VTXT & Mid(TXTPONTO.Text, 2)
    XPONTO(ILBP) = TXTPONTO.Text
    ' The first and last entries of XPONTO are kept identical: editing either end copies the name
    ' to the other.
    If ILBP = 0 Then XPONTO(XNPT - 1) = XPONTO(ILBP)
    If ILBP = XNPT - 1 Then XPONTO(0) = XPONTO(ILBP)
    LBPONTOS_ATUALIZA()
  End Sub
  ''' <summary>
  ''' Copies the template for the chosen situation into TXTSITUACAO; its TextChanged handler then
  ''' stores the text in XSITUACAO(ILBP) and rebuilds the list.
  ''' </summary>
  Private Sub ComboBox2_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles ComboBox2.TextChanged
    Dim i As Int16
    i = ComboBox2.SelectedIndex
    If i < 0 Then Exit Sub
    TXTSITUACAO.Text = (XLSITUAX(i))
  End Sub
  ''' <summary>
  ''' Same pattern as ComboBox2: the template goes to TXTCONFRONTANTE, which writes
  ''' XCONFRONTA(ILBP).
  ''' </summary>
  Private Sub ComboBox33_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles ComboBox33.TextChanged
    Dim i As Int16
    i = ComboBox33.SelectedIndex
    If i < 0 Then Exit Sub
    TXTCONFRONTANTE.Text = (XLCONFROX(i))
  End Sub

  Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
    Dim i As Int16
    i = ComboBox7.SelectedIndex
    XDATUM = XLDATUM(IDATUM)
    IDATUM = i
  End Sub


  ''' <summary>
  ''' NCDD is the decimal count for distances and is passed to CONVSTRMIL when the list is rebuilt;
  ''' SUB_PERIMETRO also runs, so the perimeter follows the new setting.
  ''' </summary>
  Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
    NCDD = ComboBox8.SelectedIndex
    LBPONTOS_ATUALIZA()
    SUB_PERIMETRO()

  End Sub


  ''' <summary>
  ''' NCDC is the decimal count for the coordinate columns; only the list is rebuilt, without
  ''' calling SUB_PERIMETRO.
  ''' </summary>
  Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
    NCDC = ComboBox9.SelectedIndex

    LBPONTOS_ATUALIZA()

  End Sub


  Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
    Dim VARTYPE As String
    Dim VSTR1 As String

    ' User models are cut to 15 characters and the others to 12, then trimmed: "MODELO-USU-DOC
    ' -(ANTIGO)..." gives "MODELO-USU-DOC", and "MODELO-10   -..." gives "MODELO-10".
    VARTYPE = ComboBox10.Text
    If VARTYPE.Contains("MODELO-USU") Then
      VARTYPE = Trim(Mid(ComboBox10.Text, 1, 15))
    Else
      VARTYPE = Trim(Mid(ComboBox10.Text, 1, 12))
    End If
    ' Only the DOCX user model gets the DOCX captions; every other model, including the numbered
    ' ones, shows the DOC captions.
    If VARTYPE = "MODELO-USU-DOCX" Then
      CMDGERARMEMORIALDOC.Text = "MEMORIAL -DOCX" & vbCrLf & "MSOoffice"
      CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOCX - MSOffice"
    Else
      CMDGERARMEMORIALDOC.Text = "MEMORIAL -DOC" & vbCrLf & "MSOoffice"
      CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
    End If
    ' Models 2 and 6 to 10 and both user models reach Case Else. Each branch changes only the
    ' controls it names, so anything hidden or resized by an earlier choice keeps that state.
    Select Case VARTYPE
      Case "*OUTROS*"
        VSTR1 = MsgBox("Envie o seu MODELO para ser incluido!")
      Case "MODELO-1"
        ' AZIMUTE DISTANCIA CONFRONTANTE PONTOS UTM:N,E    
        LBL02.Text = "Imovel"
        TXT02.Width = 400
        LBL07.Text = "Progr.Inicial."
        LBL06.Text = "Progr.Final"
        TXT06.Width = 120
        LBL10.Text = "Gleba"
        LBL09.Visible = False
        TXT09.Visible = False
        LBL15.Visible = False
        TXT15.Visible = False
        LBL16.Visible = False
        TXT16.Visible = False
        LBL17.Visible = False
        TXT17.Visible = False
        LBL18.Visible = False
        TXT18.Visible = False
        CMDSELECIONARLIMITES.Visible = True
        CMDSELECIONARLIMITES.Enabled = True
        TXT81.Enabled = True
        TXT82.Enabled = True
        TXT83.Enabled = True
        TXT84.Enabled = True
      Case "MODELO-3"
        ' CONFRONTANTE AZIMUTE DISTANCIA PONTOS
        LBL02.Text = "Endereço Imovel"
        TXT02.Width = 400
        LBL08.Visible = True
        LBL08.Text = "CPF:"
        LBL06.Visible = True
        LBL06.Text = "RG:"
        TXT06.Width = 183
        LBL07.Visible = False
        TXT07.Visible = False
        LBL09.Visible = False
        TXT09.Visible = False
        LBL10.Visible = False
        TXT10.Visible = False
        LBL15.Visible = False
        TXT15.Visible = False
        LBL16.Visible = False
        TXT16.Visible = False
        LBL17.Visible = False
        TXT17.Visible = False
        LBL18.Visible = False
        TXT18.Visible = False
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False
      Case "MODELO-4"
        ' VÉRTICE PONTO ANGULO INTERNO DISTANCIA CONFRONTANTE PONTOS UTM:N,E
        LBL02.Text = "Imovel"
        TXT02.Width = 500
        LBL15.Visible = False
        TXT15.Visible = False
        LBL16.Visible = False
        TXT16.Visible = False
        LBL17.Visible = False
        TXT17.Visible = False
        LBL18.Visible = False
        TXT18.Visible = False
        LBL03.Text = "Distrito"
        LBL08.Text = "Selagem"
        LBL06.Text = "ART"
        LBL07.Text = "Bairro"
        LBL09.Visible = False
        TXT09.Visible = False
        LBL10.Visible = False
        TXT10.Visible = False
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False

      ' MODELO-5 turns TXT02 and TXT15 into lot and block fields and relabels the four side fields
      ' as front, right, back and left; CMDSALVARDADOS builds its default file name from TXT02 and
      ' TXT15 for this model.
      Case "MODELO-5"
        LBL02.Text = "LOTE"
        TXT02.Width = 50
        LBL15.Text = "QUADRA"
        TXT15.Width = 50
        LBL15.Visible = True
        TXT15.Visible = True
        LBL03.Text = "LOCALIZAÇÃO"
        TXT03.Width = 470
        LBL04.Visible = False
        TXT04.Visible = False
        LBL05.Visible = False
        TXT05.Visible = False
        LBL06.Visible = False
        TXT06.Visible = False
        LBL07.Visible = False
        TXT07.Visible = False
        LBL08.Visible = False
        TXT08.Visible = False
        LBL09.Visible = False
        TXT09.Visible = False
        LBL10.Visible = False
        TXT10.Visible = False
        LBL16.Visible = False
        TXT16.Visible = False
        LBL17.Visible = False
        TXT17.Visible = False
        LBL18.Visible = False
        TXT18.Visible = False

        CMDSELECIONARLIMITES.Visible = False
        TXT81.Enabled = True
        TXT82.Enabled = True
        TXT83.Enabled = True
        TXT84.Enabled = True
        LBL81.Text = "FRENTE"
        LBL82.Text = "DIREITO"
        LBL83.Text = "FUNDO"
        LBL84.Text = "ESQUERDO"

        TXT81.Width = 300
        TXT82.Width = 300
        TXT83.Width = 300
        TXT84.Width = 300

      Case Else
        LBL02.Text = "Imovel"
        TXT02.Width = 400
        LBL06.Text = "Comarca"
        TXT06.Width = 120
        LBL09.Visible = False
        TXT09.Visible = False
        LBL15.Visible = False
        TXT15.Visible = False
        LBL16.Visible = False
        TXT16.Visible = False
        LBL17.Visible = False
        TXT17.Visible = False
        LBL18.Visible = False
        TXT18.Visible = False
        CMDSELECIONARLIMITES.Enabled = False
        TXT81.Enabled = False
        TXT82.Enabled = False
        TXT83.Enabled = False
        TXT84.Enabled = False
    End Select


  End Sub
  ''' <summary>
  ''' Warns as soon as a comma appears in TXT06 and puts focus back there; the text itself is left
  ''' as typed.
  ''' </summary>
  Private Sub TXT06_TextChanged(sender As Object, e As System.EventArgs) Handles TXT06.TextChanged
    Dim txt1 As String
    If TXT06.Text.Contains(",") Then
      TXT06.Focus()
      txt1 = MsgBox("*** Use ""."" e não "",""! ***")
    Else

    End If
  End Sub
  ''' <summary>
  ''' The three combos are refilled on every selection, before the guard below, so they list their
  ''' items even when no row is selected.
  ''' </summary>
  Private Sub LBPONTOS_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles LBPONTOS.SelectedIndexChanged

    ComboBox1.Items.Clear()
    ComboBox1.Items.AddRange(CType(XLPONTO, Object()))
    ComboBox2.Items.Clear()
    ComboBox2.Items.AddRange(CType(XLSITUA, Object()))
    ComboBox33.Items.Clear()
    ComboBox33.Items.AddRange(CType(XLCONFRO, Object()))

    If LBPONTOS.SelectedIndex < 0 Then Exit Sub
    ' ILBP is the shared cursor: every TextChanged handler and ComboBox1 write into the arrays at
    ' this index.
    ILBP = LBPONTOS.SelectedIndex
    TXTPONTO.Text = XPONTO(ILBP)
    TXTSITUACAO.Text = XSITUACAO(ILBP)
    TXTCONFRONTANTE.Text = XCONFRONTA(ILBP)
    LBPONTOS.SelectedIndex = ILBP
  End Sub
  ''' <summary>
  ''' Rebuilds every row of LBPONTOS from the arrays, one fixed-width row per point from 0 to XNPT -
  ''' 1; for example, vertex "3" becomes "...3 |".
  ''' </summary>
  Private Sub LBPONTOS_ATUALIZA()
    Dim i As Int16
    Dim VTXT1, VTXT2, VTXT3, VTXT4, VTXT5, VTXT6, VTXT7, VTXT8, VTXT As String


    LBPONTOS.Items.Clear()
    For i = 0 To XNPT - 1
      VTXT1 = XVERTICE(i).PadLeft(4, "."c) & " |"
      VTXT2 = XPONTO(i).PadLeft(12, " "c) & " |"
      ' Empty distances and coordinates are replaced with "0" in the arrays themselves, not only
      ' in the displayed row, so the stored values change as a side effect of a refresh.
      If XDISTANCIA(i) = "" Then XDISTANCIA(i) = "0"
      VTXT3 = CONVSTRMIL(XDISTANCIA(i), NCDD).PadLeft(8, " "c) & " |"
      VTXT4 = XAZIMUTE(i).PadLeft(11, " "c) & "| "


      If XCOORDX(i) = "" Then XCOORDX(i) = "0"
      VTXT5 = CONVSTRMIL(XCOORDX(i), NCDC).PadLeft(10, " "c) & " |"
      If XCOORDY(i) = "" Then XCOORDY(i) = "0"
      VTXT6 = CONVSTRMIL(XCOORDY(i), NCDC).PadLeft(10, " "c) & " |"
      VTXT7 = Mid(XSITUACAO(i), 1, 31).PadRight(31, "."c) & " |"
      VTXT8 = Mid(XCONFRONTA(i), 1, 31).PadRight(31, "."c)


      ' A row holds vertex, point, distance, azimuth, the two coordinates and the confronting
      ' text, that last one cut or padded with dots to 31 characters.
      VTXT = VTXT1 & VTXT2 & VTXT3 & VTXT4 & VTXT5 & VTXT6 & VTXT8

      LBPONTOS.Items.Add(VTXT)
    Next
    ' The selection is restored only when ILBP is not 0, so a cursor on the first point leaves the
    ' rebuilt list with no row selected.
    If Val(ILBP) <> 0 Then LBPONTOS.SelectedIndex = ILBP
  End Sub

  ''' <summary>
  ''' Each keystroke rewrites the array entry at ILBP and rebuilds the whole list.
  ''' </summary>
  Private Sub TXTPONTO_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTPONTO.TextChanged
    XPONTO(ILBP) = TXTPONTO.Text
    LBPONTOS_ATUALIZA()
  End Sub
  Private Sub TXTSITUACAO_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTSITUACAO.TextChanged
    XSITUACAO(ILBP) = TXTSITUACAO.Text
    LBPONTOS_ATUALIZA()
  End Sub
  Private Sub TXTCONFRONTANTE_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles TXTCONFRONTANTE.TextChanged
    XCONFRONTA(ILBP) = TXTCONFRONTANTE.Text
    LBPONTOS_ATUALIZA()
  End Sub
  ''' <summary>
  ''' Saves the current state, then replaces the MLUREG key under HKEY_CURRENT_USER with an empty
  ''' one that holds only the file name, now blank, and the four VSXIDE/VSXDRV values, and reloads
  ''' from it. DeleteSubKeyTree raises an exception if MLUREG does not exist.
  ''' </summary>
  Private Sub CMDNOVODADOS_Click(sender As Object, e As System.EventArgs) Handles CMDNOVODADOS.Click
    SUB_MEMORIAL_GR_VAR()
    VSXMEARQ = ""
    NOMEARQ = VSXMEARQ
    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(MLUREG)
    Microsoft.Win32.Registry.CurrentUser.CreateSubKey(MLUREG)
    K_MLUREG = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
    K_MLUREG.SetValue("VSXMEARQ", VSXMEARQ, RegistryValueKind.String)
    K_MLUREG.SetValue("VSXIDE", VSXIDE, RegistryValueKind.String)
    K_MLUREG.SetValue("VSXIDEV", VSXIDEV, RegistryValueKind.String)
    K_MLUREG.SetValue("VSXDRV", VSXDRV, RegistryValueKind.String)
    K_MLUREG.SetValue("VSXDRVT", VSXDRVT, RegistryValueKind.String)
    ' Close.
    K_MLUREG.Close()
    ' Reading back after the rewrite reloads the form's variables from what the registry now
    ' holds.
    SUB_MEMORIAL_LE_VAR()

    Dim XMSG As String
    XMSG = MsgBox("NOVOS DADOS COM SUCESSO!")


  End Sub

  ''' <summary>
  ''' The chosen path becomes NOMEARQ, VSXMEARQ and the window title before SUB_LERDADOSX loads the
  ''' file.
  ''' </summary>
  Private Sub CMDABRIRDADOS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click
    OpenFileDialog1.CheckFileExists = True
    OpenFileDialog1.ReadOnlyChecked = True
    OpenFileDialog1.Title = "Selecione Arquivo de Memorial.."
    OpenFileDialog1.FileName = NOMEARQ
    OpenFileDialog1.DefaultExt = "MEM"
    OpenFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
    OpenFileDialog1.ShowDialog()
    NOMEARQ = OpenFileDialog1.FileName
    Me.Text = NOMEARQ

    VSXMEARQ = NOMEARQ
    SUB_LERDADOSX()

  End Sub
  ''' <summary>
  ''' Sets VIXTIPO to 2 and saves the form's values before closing, so the requested action and the
  ''' current data outlive the form.
  ''' </summary>
  Private Sub CMDSELECIONARPOLILINHA_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDSELECIONARPOLILINHA.Click
    VIXTIPO = 2
    SUB_MEMORIAL_GR_VAR()
    Me.Close()
  End Sub
  Private Sub CMDSALVARDADOS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
    SaveFileDialog1.Title = "Selecione Arquivo de Memorial..."
    SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"

    Dim VARTYPE As String

    ' Uses the 12-character model name, the same cut that ComboBox10 applies to numbered models.
    VARTYPE = Trim(Mid(ComboBox10.Text, 1, 12))
    If VARTYPE = "MODELO-5" Then
      ' For MODELO-5 the default name joins VSXARQD, the block and the lot: VSXARQD "LOTES", TXT15
      ' "3" and TXT02 "12" give "LOTES-Q3_L12.MEM".
      SaveFileDialog1.FileName = VSXARQD & "-Q" & TXT15.Text & "_L" & TXT02.Text & ".MEM"
    Else
      SaveFileDialog1.FileName = NOMEARQ
    End If
    ' Any result other than OK returns before NOMEARQ or the title change, so nothing is saved.
    If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

    NOMEARQ = SaveFileDialog1.FileName
    Me.Text = NOMEARQ

    VSXMEARQ = NOMEARQ
    SUB_GRAVARDADOSX()


  End Sub

  ''' <summary>
  ''' Same sequence as the polyline button, with VIXTIPO 6.
  ''' </summary>
  Private Sub CMDINSERIRFORMATO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDINSERIRFORMATO.Click
    VIXTIPO = 6
    SUB_MEMORIAL_GR_VAR()
    Me.Close()
  End Sub
  ''' <summary>
  ''' Same sequence, with VIXTIPO 4.
  ''' </summary>
  Private Sub CMDQUADROANALITICO_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMDQUADROANALITICO.Click
    VIXTIPO = 4
    SUB_MEMORIAL_GR_VAR()
    Me.Close()
  End Sub

End Class
