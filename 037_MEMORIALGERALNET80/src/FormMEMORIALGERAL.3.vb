' Sets up the memorial form when it loads and keeps shared settings in step with the user's
' combo-box choices. The Load handler fills the module-level lookup arrays and binds the arrays
' that feed combos into their lists. It then reads saved variables, takes a snapshot of every
' top-level control's bounds with RESIZEFORM and appends INFORMAFW's text to the title. The Resize
' handler scales each control against that snapshot, so RESIZEFORM must run before any resize is
' meaningful. The combo handlers copy the chosen index or text into shared variables (point names,
' datum, decimal counts) and refresh the point list or perimeter where those values affect them.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that event handlers elsewhere in the partial class can attach to
    ''' these buttons through Handles clauses.
    ''' </summary>
    Public WithEvents CMDEDITRTF As System.Windows.Forms.Button
    Public WithEvents CMDEXPORTARPONTOS As System.Windows.Forms.Button
    Public WithEvents CMDIMPORTARPONTOS As System.Windows.Forms.Button
    Public WithEvents CMDIAG As System.Windows.Forms.Button
    Public WithEvents CMDATUALDES As System.Windows.Forms.Button
    Public WithEvents CMDEDITAR As System.Windows.Forms.Button

    Private Sub FormMEMORIALGERAL_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        XFLAGVERIFICA = True

        ' The first character of each entry is the point-type prefix that ComboBox1_TextChanged
        ' copies onto the selected point's name, so the letters must stay distinct and keep their
        ' position.
        XLPONTO(0) = "M-Marco"
        XLPONTO(1) = "P-Ponto"
        XLPONTO(2) = "V-Vertice"
        XLPONTO(3) = "O-Paralelo"
        XLPONTO(4) = "R-Registro"

        ' Short labels whose indexes line up one-to-one with XLSITUAX below, so ComboBox2's
        ' SelectedIndex picks the matching phrase; adding an entry to one array requires adding it
        ' to the other at the same index.
        XLSITUA(0) = "Estrada"
        XLSITUA(1) = "Corrego"
        XLSITUA(2) = "Fazenda"
        XLSITUA(3) = "Propriedade"
        XLSITUA(4) = "Propriedade e Propriedade"
        XLSITUA(5) = "Outros"

        ' Phrase templates with placeholder words (XXXX, FULANOXXXX, ZZZ) that ComboBox2 copies
        ' into TXTSITUACAO unchanged.
        XLSITUAX(0) = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY "
        XLSITUAX(1) = " na margem esquerda do Córrego XXXX "
        XLSITUAX(2) = " na divisa da Fazenda XXXX, código do imovel ZZZ "
        XLSITUAX(3) = " nos limites da propriedade de FULANOXXXX  "
        XLSITUAX(4) = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY "
        XLSITUAX(5) = " na XXXXXXX "

        ' Confrontation labels, index-aligned with the XLCONFROX phrase templates in the same way
        ' as the situation pair above.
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

        '  DATUM
        XLDATUM(0) = "SAD-69"
        ' The order here must match the combo list, because ComboBox7_SelectedIndexChanged reads
        ' XLDATUM by the combo's index.
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        '  DEFAULT
        IDATUM = 3
        ComboBox7.Items.AddRange(XLDATUM)
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        '  MERIDIANOS
        XLMC(0) = "33"
        ' Central meridian values held as strings so the array can be added to the combo directly.
        XLMC(1) = "39"
        XLMC(2) = "45"
        XLMC(3) = "51"
        XLMC(4) = "57"
        XLMC(5) = "63"
        XLMC(6) = "69"
        XLMC(7) = "75"
        '  DEFAULT
        ComboBox4.Items.AddRange(XLMC)
        ' The hemisphere combo is only given a default text; its SelectedIndexChanged handler
        ' below reads the index but stores nothing.
        ComboBox4.Text = "51"
        ' DEFAULT
        ComboBox3.Text = "S"

        '  ESCALAS
        XLESC(0) = "100"
        ' Scale denominators; the combo shows the chosen value as text, with 2000 as the starting
        ' choice.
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
        '  DEFAULT
        ComboBox5.Items.AddRange(XLESC)
        ComboBox5.Text = "2000"

        '  FORMATO DO DESENHO AUTOCAD
        XLFOR(0) = "A0"
        ' Drawing sheet formats offered in ComboBox6, with A0 as the starting choice.
        XLFOR(1) = "A1"
        XLFOR(2) = "A1-SC"
        XLFOR(3) = "A2"
        XLFOR(4) = "A3"
        XLFOR(5) = "A4"
        '  DEFAULT
        ComboBox6.Items.AddRange(XLFOR)
        ComboBox6.Text = "A0"

        '   NCDA NUMERO DE CASAS DECIMAIS DA AREA
        XLNCDA(0) = "-1"
        ' The list starts at -1, so an entry's index is one greater than its value;
        ' ComboBox11_SelectedIndexChanged subtracts 1 to recover it.
        XLNCDA(1) = "0"
        XLNCDA(2) = "1"
        XLNCDA(3) = "2"
        XLNCDA(4) = "3"
        XLNCDA(5) = "4"
        '  DEFAULT
        ComboBox11.Items.AddRange(XLNCDA)
        ComboBox11.Text = "0"

        '   NCDD NUMERO DE CASAS DECIMAIS DA DISTANCIA
        XLNCDD(0) = "0"
        ' Here the list starts at 0, so index and value coincide and ComboBox8's handler uses the
        ' index directly.
        XLNCDD(1) = "1"
        XLNCDD(2) = "2"
        XLNCDD(3) = "3"
        XLNCDD(4) = "4"
        '  DEFAULT
        ComboBox8.Items.AddRange(XLNCDD)
        ComboBox8.Text = "3"

        '   NCDC NUMERO DE CASAS DECIMAIS DAS COORDENADAS
        XLNCDC(0) = "0"
        ' Also zero-based, so ComboBox9's index equals the number of coordinate decimals.
        XLNCDC(1) = "1"
        XLNCDC(2) = "2"
        XLNCDC(3) = "3"
        XLNCDC(4) = "4"
        XLNCDC(5) = "5"
        XLNCDC(6) = "6"
        '  DEFAULT
        ComboBox9.Items.AddRange(XLNCDC)
        ComboBox9.Text = "3"

        '   NCDG NUMERO DE CASAS DECIMAIS DAS COORDENADAS GEOGRAFICAS (SEGUNDOS) (0-8)
        XLNCDG(0) = "0"
        ' Nine entries for 0 through 8 decimal places of seconds; ComboBox14 stores the index as
        ' the count.
        XLNCDG(1) = "1"
        XLNCDG(2) = "2"
        XLNCDG(3) = "3"
        XLNCDG(4) = "4"
        XLNCDG(5) = "5"
        XLNCDG(6) = "6"
        XLNCDG(7) = "7"
        XLNCDG(8) = "8"
        '  DEFAULT
        ComboBox14.Items.AddRange(XLNCDG)
        ComboBox14.Text = "0"

        '  MODELOS DE TABELAS
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add("MODELO-USUARIO -(NOVO) Modelo Definido e Selecionado pelo Usuario>")
        ComboBox10.Items.Add("MODELO-USUARIO -(ANTIGO) Modelo Definido e Selecionado pelo Usuario>")
        ComboBox10.Items.Add("NBR-17047   -Vertice/Latitude/Longitude/Confrontante/Distancia/Complemento")
        ComboBox10.Items.Add("GERAL-1     -Confrontante/Azimute/Distancia/Ponto/UTM N,E")
        ComboBox10.Items.Add("GERAL-2     -Confrontante/Azimute/Distancia/Marco")
        ComboBox10.Items.Add("GERAL-3     -Confrontante/Azimute/Distancia/Ponto/UTM N,E")
        ComboBox10.Items.Add("GERAL-4     -Azimute/Distancia/Quadrante/Confrontante/Vertice/UTM N,E")
        ComboBox10.Items.Add("GERAL-5     -Confrontante/Distancia/Ponto/UTM N,E")
        ComboBox10.Items.Add("GERAL-6     -Confrontante/Azimute/Distancia/Vertice/TPL Y,X")
        ComboBox10.Items.Add("GERAL-7     -Vertice/UTM:N,E/GEO:LON,LAT/Azimute/Rumo/Distancia/Confrontante")
        ComboBox10.Items.Add("GERAL-8     -Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("GERAL-9     -Confrontante/Azimute/Distancia/Vertice/UTM N,E")
        ComboBox10.Items.Add("GERAL-GO    -Confrontante/Azimute/Distancia/Vertice/UTM N,E")
        ComboBox10.Items.Add("GERAL-MA    -NBR-17047 + Confrontante/Azimute/distancia/Vertice/UTM N,E")
        ComboBox10.Items.Add("GERAL-RS    -Deflexão/Azimute/Distancia/Ponto/Confrontante/UTM N,E")
        ComboBox10.Items.Add("GERAL-SC1   -NBR-17047 + Deflexão/Azimute/angulo interno/distancia/Confrontante/Ponto/GEO:LON,LAT")
        ComboBox10.Items.Add("GERAL-SC2   -NBR-17047 + Deflexão/Azimute/angulo interno/distancia/Confrontante/Ponto/GEO:LON,LAT/Elevação")
        ComboBox10.Items.Add("GERAL-SC3   -NBR-17047 + Confrontante/Azimute/distancia/Vertice/GEO:LON,LAT")
        ComboBox10.Items.Add("GERAL-TM-POA-Confrontante/Distancia/Azimute/Vertice/UTM N,E")
        ComboBox10.Items.Add("CARTA-ANU-SC-Vertice/Distancia/Azimute/GEO:LON,LAT/Altitude")
        ComboBox10.Items.Add("CARTORIO-BA1-Limites,Confrontante/Quadrante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-BA2-Confrontante/Azimute/Distancia/Vertice/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-BA3-NBR-17047 + Confrontante/Azimute/Distancia/Vertice/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-CE -Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-MA -Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-MG -Confrontante/Quadrante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-PA -Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-PI -Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-RN -Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-RO -Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-SC1-Limites,Confrontante/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("CARTORIO-SC2-Azimute/Distancia/Vertice/UTM:N,E/GEO:LAT,LON/Confrontante")
        ComboBox10.Items.Add("CARTORIO-SC3-Azimute/Distancia/Vertice/GEO:LAT,LON/Confrontante")
        ComboBox10.Items.Add("CARTORIO-SP1-Confrontante/Azimute/Distancia/Vertice/GEO:LON,LAT")
        ComboBox10.Items.Add("CARTORIO-SP2-Confrontante/Distancia/Azimute/Vertice/UTM:N,E/GEO:LAT,LON")
        ComboBox10.Items.Add("CARTORIO-SP3-Deflexão/Confrontante/Distancia/Azimute/Marco/UTM:N,E/GEO:LAT,LON")
        ComboBox10.Items.Add("CARTORIO-SP4-Azimute/Distancia/Confrontante/Ponto/UTM N,E")
        ComboBox10.Items.Add("CARTORIO-SP5-Confrontante/Distancia/Azimute/Vertice/UTM:N,E/GEO:LAT,LON")
        ComboBox10.Items.Add("CARTORIO-SP6-Azimute/Distancia/Confrontante/Ponto/GEO(DEC):LON,LAT/UTM:E,N")
        ComboBox10.Items.Add("CARTORIO-SP7-NBR 17047 + Azimute/Distancia/Confrontante/Vertice/GEO(DEC):LON,LAT/UTM:E,N/Elevação")
        ComboBox10.Items.Add("SIMPLES-1   -Azimute/Distancia/Vertice/...Confrontantes")
        ComboBox10.Items.Add("SIMPLES-2   -Azimute/Distancia/Vertice/...Confrontantes/...Declaração Limites")
        ComboBox10.Items.Add("SIMPLES-3   -Azimute/Distancia/Confrontante/Ponto")
        ComboBox10.Items.Add("SIMPLES-AM1 -Limites,Azimute/Distancia/Confrontante/Vertice/UTM:N,E")
        ComboBox10.Items.Add("SIMPLES-AM2 -Limite/Confrontante/PontoP/RTM:N,E/Azimute/Distancia//Ponto")
        ComboBox10.Items.Add("SIMPLES-DF  -Azimute/Distancia(Kr)/Vertice/UTM:N,E")
        ComboBox10.Items.Add("SIMPLES-MG  -Confrontante/Azimute/Distancia/Vertice/UTM:N,E")
        ComboBox10.Items.Add("SIMPLES-PB  -Vertice/UTM N,E/Confrontante/Azimute/Distancia")
        ComboBox10.Items.Add("SIMPLES-SC1 -Vertice/Azimute/Angulo Interno/Distancia/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SC2 -Angulo Interno/Azimute/Distancia/Confrontante/Ponto/UTM:E,N")
        ComboBox10.Items.Add("SIMPLES-SC3 -Angulo Interno/Azimute/Distancia/Confrontante/Ponto/UTM:E,N/...Anuências")
        ComboBox10.Items.Add("SIMPLES-SC4 -Angulo Interno/Confrontante/Distancia/Ponto/UTM:E,N")
        ComboBox10.Items.Add("SIMPLES-SC5 -Vertice/GEO:LON,LAT/Azimute/Angulo Interno/Distancia/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SE  -Deflexão/Ponto/Azimute/Distancia/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP1 -Rumo/Distancia/Marco/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP2 -Azimute/Distancia/Vertice/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP3A-Deflexão/Azimute/Distancia/Ponto/UTM:N,E/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP3B-Deflexão/Azimute/Distancia/Ponto/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP4A-Deflexão/Angulo interno/Distancia/Ponto/UTM:N,E/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP4B-Deflexão/Angulo interno/Distancia/Ponto/Confrontante")
        ComboBox10.Items.Add("SIMPLES-SP5 -Deflexão/Confrontante/Azimute/Distancia/Vertice/UTM N,E")
        ComboBox10.Items.Add("SIMPLES-RO  -Limites,Azimute/Distancia/Confrontante/Marco")
        ComboBox10.Items.Add("SIMPLES-RS1 -Limites,Vertice/Confrontante/Extensão/Angulo interno")
        ComboBox10.Items.Add("SIMPLES-RS2 -Deflexão/Angulo interno/Distancia/Confrontante/Ponto")
        ComboBox10.Items.Add("SIMPLES-RS3 -Vertice/UTM:N,E/Azimute/Angulo Interno/Distancia/Confrontante")
        ComboBox10.Items.Add("TABULAR-AM  -Vertices/Distancia/Azimute/MC/UTM:E,N/Confrontante")
        ComboBox10.Items.Add("TABULAR-GEO -Vertice/Geografica:LON,LAT/Azimute/Distancia/Confrontante")
        ComboBox10.Items.Add("TABULAR-UTM -Vertice/UTM:N,E/Azimute/Distancia/Confrontante")
        ComboBox10.Items.Add("ANEEL-DUP   -Vertice/UTM N,E/Confrontante/Azimute/Distancia")
        ComboBox10.Items.Add("DER-PR      -Rumo/Distancia/Marco/Confrontante")
        ComboBox10.Items.Add("DNIT        -Confrontante/Azimute/Distancia/Vertice/UTM;N,E")
        ComboBox10.Items.Add("DNIT-BA     -Limites,Confrontante/Quadrante/Azimute/Distancia/Ponto/UTM:N,E")
        ComboBox10.Items.Add("LT-COELBA   -Limites,Confrontante/Azimute/Distancia/Ponto/UTM:E,N")
        ComboBox10.Items.Add("MEMO-2E     -Vertice/UTM N,E/Azimute/Distancia/Confrontante")
        ComboBox10.Items.Add("TESTE-MODUSU-Modelo Definido e Selecionado pelo Usuario>")
        ' Sets the text to the short model code alone, which is not identical to any full item
        ' string above.
        ComboBox10.Text = "GERAL-1"

        If ComboBox5.Text = "" Then ComboBox5.Text = "2000"
        If ComboBox6.Text = "" Then ComboBox6.Text = "A0"
        If ComboBox10.Text = "" Then ComboBox10.Text = "GERAL"

        ComboBox12.Items.Clear()
        ComboBox12.Items.Add("Arial")
        ComboBox12.Items.Add("Arial Narrow")
        ComboBox12.Items.Add("Calibri")
        ComboBox12.Items.Add("Cambria")
        ComboBox12.Items.Add("Courier New")
        ComboBox12.Items.Add("Times New Roman")
        ComboBox12.Items.Add("Lucida Sans")
        ComboBox12.Items.Add("Romans")
        ' The font combo shows whatever VSXNFONTE holds at this point, and this happens before
        ' SUB_MEMORIAL_LE_VAR is called on the next lines.
        ComboBox12.Text = VSXNFONTE
        VIXTIPO = 0
        ' Called after all lists and defaults exist, so any values it loads are applied on top of
        ' the defaults set above.
        SUB_MEMORIAL_LE_VAR        ' le variaveis
        FLAGOK = True
        ' SetForegroundWindow is only attempted on Windows NT-family platforms, which is where
        ' that Win32 call is available.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(Me.Handle)
        ' The snapshot has to come after the controls are populated and sized, because Resize
        ' scales everything relative to these captured bounds.
        RESIZEFORM()

        Me.Text = Me.Text & INFORMAFW()

    End Sub
    ''' <summary>
    ''' Scales every captured control by the ratio of the form's current size to its size at
    ''' snapshot time; for example, a stored width of 800 resized to 1200 gives a RescaleX of 1.5,
    ''' so a control at Left 100 moves to 150 and a 200-wide box becomes 300.
    ''' </summary>
    Private Sub FormMEMORIAL_Resize(eventSender As Object, eventArgs As EventArgs) Handles Me.Resize
        ' With errors suppressed, a failing step is skipped and the loop goes on to the remaining
        ' controls.
        On Error Resume Next
        Dim iCtrl As Integer
        Dim RescaleX, RescaleY As Single
        ' The last slot of CtrlPos holds the form's own size, not a control's, which is why it
        ' serves as the divisor here.
        RescaleX = Me.Width / CtrlPos(UBound(CtrlPos)).Width
        RescaleY = Me.Height / CtrlPos(UBound(CtrlPos)).Height
        ' Stops one short of UBound so the form entry is not treated as a control.
        For iCtrl = 0 To UBound(CtrlPos) - 1
            With CtrlPos(iCtrl)
                .Contrl.Left = ((.Left * RescaleX))
                .Contrl.Top = ((.Top * RescaleY))
                .Contrl.Width = ((.Width * RescaleX))
                .Contrl.Height = ((.Height * RescaleY))
            End With
        Next

    End Sub
    ''' <summary>
    ''' Records the current bounds of each control in Me.Controls together with the form's own
    ''' bounds, for use by the Resize handler.
    ''' </summary>
    Public Sub RESIZEFORM()
        ' Controls.Count gives indexes 0 to Count, which is one slot per control plus a final slot
        ' for the form; only top-level controls are listed, so children inside containers move
        ' with their parent but are not rescaled on their own.
        ReDim CtrlPos(Controls.Count)
        Dim iCol As Integer
        For Each a As Control In Me.Controls
            With CtrlPos(iCol)
                .Contrl = a
                .Left = a.Left
                .Top = a.Top
                .Width = a.Width
                .Height = a.Height
            End With
            iCol = iCol + 1
        Next
        With CtrlPos(UBound(CtrlPos))
            .Left = Me.Left
            .Top = Me.Top
            .Width = Me.Width
            .Height = Me.Height
        End With

    End Sub
    ''' <summary>
    ''' Replaces the first letter of the current point's name with the chosen type prefix, for
    ''' example turning "P12" into "V12" when "V-Vertice" is picked.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles ComboBox1.TextChanged
        Dim CIND As Integer
        Dim CINX As String

        CIND = ComboBox1.SelectedIndex
        ' SelectedIndex is -1 while the text is typed or cleared rather than chosen from the list,
        ' and the handler returns so XLPONTO is never indexed with a negative value.
        If CIND < 0 Then Exit Sub
        CINX = Mid(XLPONTO(CIND), 1, 1)
        TXTPONTO.Text = CINX & Mid(TXTPONTO.Text, 2)
        XPONTO(ILBP) = TXTPONTO.Text
        ' The first and last entries of XPONTO are kept identical, so a rename at either end is
        ' mirrored to the other end to keep the outline closed.
        If ILBP = 0 Then XPONTO(XNPT - 1) = XPONTO(ILBP)
        If ILBP = XNPT - 1 Then XPONTO(0) = XPONTO(ILBP)
        ' Redraws the point list so that the new name appears immediately.
        LBPONTOS_ATUALIZA()
    End Sub
    ''' <summary>
    ''' Fills TXTSITUACAO with the phrase template whose index matches the chosen label; an index of
    ''' -1 leaves the text unchanged.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles ComboBox2.TextChanged

        Dim CIND As Integer
        ' atualiza situação
        CIND = ComboBox2.SelectedIndex
        If CIND < 0 Then Exit Sub
        TXTSITUACAO.Text = XLSITUAX(CIND)
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim VIND As Integer
        VIND = ComboBox3.SelectedIndex

    End Sub
    ''' <summary>
    ''' The combo index maps straight into XLDATUM because both were built from the same array, and
    ''' IDATUM and XDATUM are updated together so they stay in step.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' DATUM
        Dim CIND As Integer
        CIND = ComboBox7.SelectedIndex
        XDATUM = XLDATUM(CIND)
        IDATUM = CIND
    End Sub
    ''' <summary>
    ''' Subtracts 1 because this list begins at "-1"; for example, choosing "2" (index 3) gives NCDA
    ''' = 2, and the first entry gives NCDA = -1.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox11.SelectedIndexChanged

        ' NUMERO DE CASAS DECIMAIS DA AREA
        NCDA = ComboBox11.SelectedIndex - 1
        ' Both the point list and the perimeter are refreshed so that text already shown picks up
        ' the new precision.
        LBPONTOS_ATUALIZA()
        SUB_PERIMETRO()

    End Sub
    ''' <summary>
    ''' The index equals the decimal count, so choosing "3" (index 3) sets NCDD to 3; the list and
    ''' perimeter are then refreshed as with the area setting.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged

        ' NUMERO DE CASAS DECIMAIS DA DISTANCIA
        NCDD = ComboBox8.SelectedIndex
        LBPONTOS_ATUALIZA()
        SUB_PERIMETRO()

    End Sub
    ''' <summary>
    ''' Only the point list is refreshed here; the perimeter is not recalculated when the coordinate
    ''' precision changes.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged

        ' NUMERO DE CASAS DECIMAIS DAS COORDENADAS
        NCDC = ComboBox9.SelectedIndex
        LBPONTOS_ATUALIZA()

    End Sub
    ''' <summary>
    ''' Only stores the seconds precision; nothing is redrawn, so the new value takes effect
    ''' wherever NCDG is read later.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox14.SelectedIndexChanged

        ' NUMERO DE CASAS DECIMAIS DAS COORDENADAS GEROGRAFICAS SEGUNDOS
        NCDG = ComboBox14.SelectedIndex

    End Sub
End Class
