' Sets up the form that collects data for the INCRA memorial: it fills the option lists and
' default choices, loads saved values, and can instead run one task and close at once. The rest
' keeps the layout fitted to the screen. CtrlPos holds one record per movable control, plus a
' final entry with the reference form size. CONTACTRL and GRAVACTRL walk the control tree in the
' same order, so the count sizes the array before the records are filled. The Resize handler then
' scales every record by the ratio of the current client size to that reference size.
Option Explicit On

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so that a Handles clause in any part of this partial class can
    ''' bind to their events.
    ''' </summary>
    Public WithEvents Label2 As Label
    Public WithEvents TXTCODIGO As TextBox
    Public WithEvents Label1 As Label
    Public WithEvents TXTIMOVEL As TextBox
    Public WithEvents TXTCPFCNPJ As TextBox
    Public WithEvents Label33 As Label
    Public WithEvents Label3 As Label
    Public WithEvents TXTESTADO As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents TXTCOMARCA As TextBox
    Public WithEvents Label8 As Label
    Public WithEvents TXTART As TextBox
    Public WithEvents Label27 As Label
    Public WithEvents ComboBox2 As ComboBox
    Public WithEvents TXTCREA As TextBox
    Public WithEvents TXTTITULO As TextBox
    Public WithEvents Label29 As Label
    Public WithEvents CMDNOVOSPONTOS As Button
    Public WithEvents Label31 As Label
    Public WithEvents ComboBox8 As ComboBox
    Public WithEvents Label37 As Label
    Public WithEvents LBPTOPOS As ListBox
    Public WithEvents CMDBDRT As Button
    Public WithEvents Label12 As Label
    Public WithEvents CMDBDPR As Button
    Public WithEvents CMDBDIM As Button
    Public WithEvents CMDBDVT As Button
    Public WithEvents CMDMRIDIGITAL As Button
    Public WithEvents CMDEDITAR As Button
    Public WithEvents TXTPONTO As TextBox
    Public WithEvents TXTCOORDZ As TextBox
    Public WithEvents TXTCONFRONTANTE As TextBox
    Public WithEvents CMDIAG As Button
    Public WithEvents CMDATUALDES As Button


    Private Sub FormMEMORIALINCRA_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        XFLAGVERIFICA = True

        ' The arrays are filled before AddRange, so each combo gets the full list, and its Text is
        ' then set to one of the entries as the default.
        XLPONTO(0) = "M-Marco"
        XLPONTO(1) = "P-Ponto"
        XLPONTO(2) = "V-Vertice"
        XLPONTO(3) = "O-Paralelo"
        XLPONTO(4) = "R-Registro"

        ComboBox1.Items.AddRange(XLPONTO)
        ComboBox1.Text = XLPONTO(0)

        XLSITUA(0) = "Estrada"
        XLSITUA(1) = "Corrego"
        XLSITUA(2) = "Fazenda"
        XLSITUA(3) = "Propriedade"
        XLSITUA(4) = "Propriedade e Propriedade"
        XLSITUA(5) = "Outros"

        ' XLSITUAX is parallel to XLSITUA by index: entry i holds the sentence fragment for
        ' category i. The XXXX and FULANOXXXX placeholders stay literal here.
        XLSITUAX(0) = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY "
        XLSITUAX(1) = " na margem esquerda do Córrego XXXX "
        XLSITUAX(2) = " na divisa da Fazenda XXXX, código do imovel ZZZ "
        XLSITUAX(3) = " nos limites da propriedade de FULANOXXXX  "
        XLSITUAX(4) = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY "
        XLSITUAX(5) = " na XXXXXXX "


        XLCONFRO(0) = "Estrada"
        XLCONFRO(1) = "Corrego"
        XLCONFRO(2) = "Fazenda"
        XLCONFRO(3) = "Propriedade"
        XLCONFRO(4) = "Outros"

        ' XLCONFROX matches XLCONFRO by index in the same way, with five entries against five.
        XLCONFROX(0) = " pelo limite da faixa de domínio da Estrada XXXX "
        XLCONFROX(1) = " pelo referido córrego a montante "
        XLCONFROX(2) = " confrontando com a Fazenda XXXX "
        XLCONFROX(3) = " confrontando com a propriedade de FULANOXXX "
        XLCONFROX(4) = " confrontando com XXXXXXX "


        XLMC(0) = "33"
        XLMC(1) = "39"
        XLMC(2) = "45"
        XLMC(3) = "51"
        XLMC(4) = "57"
        XLMC(5) = "63"
        XLMC(6) = "69"
        XLMC(7) = "75"


        ComboBox4.Items.AddRange(XLMC)
        ComboBox4.Text = "51"

        XLCC(0) = "CREA"
        XLCC(1) = "CRT"
        XLCC(2) = "CFT"
        XLCC(3) = "CFTA"
        XLCC(4) = "CAU"
        XLCC(5) = "RRT"

        ComboBox2.Items.AddRange(XLCC)
        ComboBox2.Text = "CREA"

        XLHE(0) = "N"
        XLHE(1) = "S"

        ComboBox3.Items.AddRange(XLHE)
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
        ComboBox5.Items.AddRange(XLESC)
        ComboBox5.Text = "2000"

        XLFOR(0) = "A0"
        XLFOR(1) = "A1"
        XLFOR(2) = "A1-AM"
        XLFOR(3) = "A1-SC"
        XLFOR(4) = "A2"
        XLFOR(5) = "A2-MT"
        XLFOR(6) = "A3"
        XLFOR(7) = "A4H"
        XLFOR(8) = "A4V"
        XLFOR(9) = "A4V-GO"
        ComboBox6.Items.AddRange(XLFOR)
        ComboBox6.Text = "A0"

        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ' Index 3 selects SIRGAS2000. The combo text and XDATUM both take this same entry, so they
        ' start in agreement.
        IDATUM = 3


        ComboBox7.Items.AddRange(XLDATUM)
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        XLNCDA(0) = "-1"
        XLNCDA(1) = "0"
        XLNCDA(2) = "1"
        XLNCDA(3) = "2"
        XLNCDA(4) = "3"
        XLNCDA(5) = "4"

        ComboBox11.Items.AddRange(XLNCDA)
        ComboBox11.Text = "0"

        XLNCDD(0) = "0"
        XLNCDD(1) = "1"
        XLNCDD(2) = "2"
        XLNCDD(3) = "3"
        XLNCDD(4) = "4"
        ComboBox12.Items.AddRange(XLNCDD)
        ComboBox12.Text = "2"

        XLNCDC(0) = "0"
        XLNCDC(1) = "1"
        XLNCDC(2) = "2"
        XLNCDC(3) = "3"
        XLNCDC(4) = "4"
        XLNCDC(5) = "5"
        XLNCDC(6) = "6"
        XLNCDC(7) = "7"
        XLNCDC(8) = "8"
        XLNCDC(9) = "9"
        XLNCDC(10) = "10"
        XLNCDC(11) = "11"
        XLNCDC(12) = "12"
        ComboBox13.Items.AddRange(XLNCDC)
        ComboBox13.Text = "2"

        XLNCDG(0) = "0"
        XLNCDG(1) = "1"
        XLNCDG(2) = "2"
        XLNCDG(3) = "3"
        XLNCDG(4) = "4"
        XLNCDG(5) = "5"
        XLNCDG(6) = "6"
        XLNCDG(7) = "7"
        XLNCDG(8) = "8"
        XLNCDG(9) = "9"
        XLNCDG(10) = "10"
        XLNCDG(11) = "11"
        XLNCDG(12) = "12"
        ComboBox14.Items.AddRange(XLNCDG)
        ComboBox14.Text = "3"

        XLNCDS(0) = "0"
        XLNCDS(1) = "1"
        XLNCDS(2) = "2"
        XLNCDS(3) = "3"
        XLNCDS(4) = "4"
        ComboBox15.Items.AddRange(XLNCDS)
        ComboBox15.Text = "2"


        ' The list is cleared first so it holds exactly these six fonts. The Text set after may
        ' name a font that is not in the list, because Text accepts any string.
        ComboBox8.Items.Clear()

        ComboBox8.Items.Add("Arial")
        ComboBox8.Items.Add("Cambria")
        ComboBox8.Items.Add("Courier New")
        ComboBox8.Items.Add("Times New Roman")
        ComboBox8.Items.Add("Lucida Sans")
        ComboBox8.Items.Add("Romans")
        ComboBox8.Text = VSXNFONTE

        ' A failure while reading the stored values does not stop the load. FLAGOK records whether
        ' the read succeeded, for later code to check.
        Try

            LE_VAR_REGXI()
            FLAGOK = True
        Catch

            FLAGOK = False
        'Fim do bloco Try/Catch
        End Try

        ' For request type 101 the form produces its output and sets XTIPO to 102 before
        ' GR_VAR_REGX, so the saved state already shows the changed type. It then closes the form.
        If XTIPO = 101 Then
            CRTFTXT2()
            XTIPO = 102
            GR_VAR_REGX()
            FECHARFORM()
        End If

        ' Builds a new font from the family, size and style of LBPONTOS, so both point lists show
        ' text the same way.
        LBPTOPOS.Font = New Drawing.Font(LBPONTOS.Font, LBPONTOS.Font.Style)

        RESIZEFORM()
        AJUSTATELA()
        Text = Text + INFORMAFW()
    End Sub


    Private Sub FormMEMORIALINCRA_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' An error on one control moves on to the next statement, so one failure does not stop the
        ' whole resize.
        On Error Resume Next

        Dim XNUM As Integer
        If CtrlPos Is Nothing Then Exit Sub
        ' The last entry is the reference size and not a control, so at least two entries are
        ' needed. A zero width or height would make the ratios below divide by zero.
        If UBound(CtrlPos) < 1 Then Exit Sub
        If CtrlPos(UBound(CtrlPos)).Width = 0 Then Exit Sub
        If CtrlPos(UBound(CtrlPos)).Height = 0 Then Exit Sub

        ' Example: a reference width of 800 with a client width of 1200 gives 1.5. A control
        ' stored at Left 100 and Width 200 then goes to 150 and 300.
        Dim controllerWidth As Single = ClientSize.Width / CtrlPos(UBound(CtrlPos)).Width
        Dim controllerHeight As Single = ClientSize.Height / CtrlPos(UBound(CtrlPos)).Height

        ' Layout is held off while all bounds change. ResumeLayout(False) then resumes it without
        ' forcing an immediate layout pass.
        SuspendLayout()

        ' The loop stops one short of UBound so the reference entry is not treated as a control.
        For XNUM = 0 To UBound(CtrlPos) - 1
            If Not CtrlPos(XNUM).Contrl Is Nothing Then
                CtrlPos(XNUM).Contrl.SetBounds(CtrlPos(XNUM).Left * controllerWidth,
                                                   CtrlPos(XNUM).Top * controllerHeight,
                                                   CtrlPos(XNUM).Width * controllerWidth,
                                                   CtrlPos(XNUM).Height * controllerHeight)
            End If
        Next XNUM
        ResumeLayout(False)


    End Sub
    ''' <summary>
    ''' Shrinks the form to fit the working area of its screen and leaves position to the Shown
    ''' handler.
    ''' </summary>
    Private Sub AJUSTATELA()
        ' Ajusta altura e largura para não ultrapassar as dimensões do display
        On Error Resume Next
        Dim Area As Rectangle = Windows.Forms.Screen.FromControl(Me).WorkingArea
        Dim bH = Height
        Dim bW = Width


        If bH > Area.Height Then bH = Area.Height
        If bW > Area.Width Then bW = Area.Width
        ' Nothing changes when the form already fits.
        If bH = Height And bW = Width Then Exit Sub
        ' MinimumSize is lowered first, because a form cannot be smaller than its MinimumSize.
        ' Otherwise the new Size would be pushed back up.
        MinimumSize = New Drawing.Size(Math.Min(MinimumSize.Width, bW),
                                       Math.Min(MinimumSize.Height, bH))
        Size = New Drawing.Size(bW, bH)

    End Sub

    ''' <summary>
    ''' Once the window is visible, moves it so it lies within the working area of its screen.
    ''' </summary>
    Private Sub FormMEMORIALINCRA_Shown(
sender As Object, e As EventArgs) _
Handles Me.Shown

        On Error Resume Next

        ' Corrige Top ou Left para que não ultrapassem as dimensões do display
        ' depois que a janela já está visível
        Dim Area As Rectangle = Windows.Forms.Screen.FromControl(Me).WorkingArea

        ' Bottom and right are checked before top and left. If the form is still larger than the
        ' area, its top-left corner stays visible. Example: with a bottom of 1040, Top 900 and
        ' Height 400, Top becomes 640.
        If (Top + Height) > Area.Bottom Then Top = Area.Bottom - Height
        If (Left + Width) > Area.Right Then Left = Area.Right - Width
        If Top < Area.Top Then Top = Area.Top
        If Left < Area.Left Then Left = Area.Left

    End Sub


    ''' <summary>
    ''' Only undocked controls with the default Left-Top anchor are scaled by hand. Docked or
    ''' otherwise anchored controls are left to the layout engine.
    ''' </summary>
    Private Function REDIMOK(Ctrl As Control) As Boolean
        If Ctrl.Dock <> DockStyle.None Then Return False
        If Ctrl.Anchor <> (AnchorStyles.Left Or AnchorStyles.Top) Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Counts recursively, so children of a container are counted even when the container itself
    ''' does not qualify.
    ''' </summary>
    Private Function CONTACTRL(Cont As Control) As Integer
        Dim contr As Control
        Dim Nr As Integer = 0
        For Each contr In Cont.Controls
            If REDIMOK(contr) Then Nr = Nr + 1
            If contr.Controls.Count > 0 Then
                Nr = Nr + CONTACTRL(contr)
            End If
        Next
        Return Nr
    End Function



    ''' <summary>
    ''' Num is ByRef and serves as the running array index through the recursion. CtrlPos must
    ''' already have a slot for each control that CONTACTRL counts. The stored Left and Top are
    ''' relative to each control's own parent.
    ''' </summary>
    Private Sub GRAVACTRL(Cont As Control, ByRef Num As Integer)
        Dim contr As Control
        For Each contr In Cont.Controls
            If REDIMOK(contr) Then
                With CtrlPos(Num)
                    .Contrl = contr
                    .Left = contr.Left
                    .Top = contr.Top
                    .Width = contr.Width
                    .Height = contr.Height
                End With
                Num = Num + 1
            End If
            If contr.Controls.Count > 0 Then
                GRAVACTRL(contr, Num)
            End If
        Next
    End Sub

End Class
