' Builds a fixed-size dialog in code that shows licence and installation details and offers a set
' of actions as buttons. Each button closes the form through Finish, which stores the button's
' numeric code in SELMENO.MF_ResultCode. The public Prop_ fields supply the text, language and
' product type, and Load reads them when it builds the layout. The header panels draw their text
' in Paint handlers, so they read the fields again on every repaint. The button captions are fixed
' when the buttons are created.
Imports System.Drawing.Drawing2D

Public Class FrmValneroForm
    Inherits Form

    ' Propriedades (definidas antes de Show)
    Private ReadOnly CLR_BLUE1 As Color = Color.FromArgb(0, 102, 204)
    ''' <summary>
    ''' Colours are shared by the paint handlers and button factories below, so changing one value
    ''' restyles every control that uses it.
    ''' </summary>
    Private ReadOnly CLR_BLUE2 As Color = Color.FromArgb(0, 140, 255)
    Private ReadOnly CLR_BG    As Color = Color.FromArgb(0, 80, 160)      ' fundo general
    Private ReadOnly CLR_BG2   As Color = Color.FromArgb(0, 60, 130)      ' fundo painel interno
    Private ReadOnly CLR_WHITE As Color = Color.White
    Private ReadOnly CLR_YELLOW As Color = Color.FromArgb(255, 230, 0)
    Private ReadOnly CLR_GREEN  As Color = Color.FromArgb(0, 200, 80)
    Private ReadOnly CLR_GREEN2C As Color = Color.FromArgb(0, 160, 60)
    Private ReadOnly CLR_RED    As Color = Color.FromArgb(200, 40, 40)
    Private ReadOnly CLR_RED2   As Color = Color.FromArgb(160, 20, 20)
    Private ReadOnly CLR_GRAY   As Color = Color.FromArgb(180, 200, 220)

    ''' <summary>
    ''' The caller sets these fields before Show. Button captions and the disable button's state are
    ''' read only once, in Load.
    ''' </summary>
    Public Prop_IDE    As String = "TOPOCAD2000"
    Public Prop_IVE    As String = "V21"
    Public Prop_IDV    As String = "06"
    Public Prop_IDD    As String = ""
    Public Prop_Serial As String = ""
    Public Prop_Empresa As String = ""
    Public Prop_Usuario As String = ""
    Public Prop_Computa As String = ""
    Public Prop_CADV    As String = ""
    Public Prop_Plat    As String = ""
    Public Prop_TipoProt As String = "CHAVE VIRTUAL"
    Public Prop_Idioma   As String = "BR"
    ''' <summary>
    ''' Only decides whether the "disable" button (code 2) is clickable. When False, that button
    ''' stays visible but is greyed.
    ''' </summary>
    Public Prop_BtDesabi As Boolean = False
    ''' <summary>
    ''' Besides naming the product in the disable caption, this value selects the contact line and
    ''' whether the registration line is drawn in the company panel.
    ''' </summary>
    Public Prop_ProdType As String = "TOPOCAD2000"   ' "TOPOCAD2000" / "MEMORIALCAD"

    ''' <summary>
    ''' Set by Add2Col only for the row called with captureSecond = True, so BuildUI can apply
    ''' Prop_BtDesabi after all buttons exist.
    ''' </summary>
    Private _btnDesabi As Button

    ''' <summary>
    ''' Every control is placed at absolute coordinates from ClientSize, so BuildUI runs only after
    ''' the size and border style are fixed here.
    ''' </summary>
    Private Sub FrmValneroForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "M I C R O C A D  -  " & Prop_Idioma
        Me.Size = New Size(480, 580)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.BackColor = CLR_BG
        Me.ForeColor = CLR_WHITE
        Me.Font = New Font("Arial", 9, FontStyle.Bold)
        BuildUI()
    End Sub

    Private Sub BuildUI()
        ' y is the running top edge. Each block adds its height plus a gap, and the helper
        ' functions return the next free y.
        Dim W As Integer = ClientSize.Width
        Dim y As Integer = 0

        ' --- Barra titulo (gradiente azul) ---
        Dim barTit As New Panel With {.Left = 0, .Top = 0, .Width = W, .Height = 50, .BackColor = CLR_BLUE1}
        ' Desenha gradiente
        AddHandler barTit.Paint, Sub(s, ev)
            Dim g As Object = ev.Graphics
            ' The gradient rectangle is rebuilt from the panel's current size on each paint, so it
            ' still fills the bar if the width changes.
            Using br As New LinearGradientBrush(New RectangleF(0, 0, DirectCast(s, Panel).Width, DirectCast(s, Panel).Height), CLR_BLUE1, CLR_BLUE2, LinearGradientMode.Horizontal)
                g.FillRectangle(br, 0, 0, DirectCast(s, Panel).Width, DirectCast(s, Panel).Height)
            End Using
            g.DrawString("  M I C R O C A D  -  " & Prop_Idioma,
                         New Font("Arial",13,FontStyle.Bold),Brushes.White, 8, 12)
        End Sub
        Me.Controls.Add(barTit)
        ' Tracing y: header 0 to 50, info panel 50 to 106, company panel at 106, protection bar at
        ' 162, first green button at 198.
        y = 50

        ' --- Painel info ID (fundo ligeiramente diferente) ---
        Dim pInfo As New Panel With {.Left = 0, .Top = y, .Width = W, .Height = 56, .BackColor = CLR_BG2}
        ' The three text lines are built from the Prop_ fields at paint time. An empty field just
        ' leaves its slot blank between the separators.
        AddHandler pInfo.Paint, Sub(s, ev)
            Dim g As Object = ev.Graphics
            Dim fB9 As New Font("Arial", 9, FontStyle.Bold)
            Dim fN8 As New Font("Arial", 8)
            g.DrawString(Prop_IDE & "  x  " & Prop_IVE & "." & Prop_IDV & "  x  " & Prop_IDD, fB9, New SolidBrush(CLR_YELLOW), 8, 5)
            g.DrawString(Prop_Serial & "  *  " & Prop_Empresa, fN8, New SolidBrush(CLR_WHITE), 8, 22)
            g.DrawString(Prop_Usuario & "  *  " & Prop_Computa & "  *  " & Prop_CADV & "  *  " & Prop_Plat, fN8, New SolidBrush(CLR_GRAY), 8, 38)
            fB9.Dispose() : fN8.Dispose()
        End Sub
        Me.Controls.Add(pInfo)
        y += 56

        ' === BLOCO DE INFORMACAO DA EMPRESA (3 linhas) ===
        Dim pAviso As New Panel With {.Left = 4, .Top = y, .Width = W - 8, .Height = 52, .BackColor = CLR_BG2}
        ' The border is drawn at Width-1 and Height-1 because a 1-pixel pen at Width would fall
        ' outside the panel's client area.
        AddHandler pAviso.Paint, Sub(s, ev)
            Dim g As Object = ev.Graphics
            g.DrawRectangle(New Pen(CLR_BLUE2, 1), 0, 0, s.Width - 1, s.Height - 1)
            Dim fB9 As New Font("Arial", 9, FontStyle.Bold)
            Dim fN8 As New Font("Arial", 8)
            ' Emails/homepage por produto
            Dim emailStr As String = If(Prop_ProdType = "MEMORIALCAD", "contato@produto-b.example", "contato@produto-a.example")
            ' Any product type other than the second value gets the default contact strings.
            Dim homeStr  As String = If(Prop_ProdType = "MEMORIALCAD", "www.produto-b.example", "www.produto-a.example")
            g.DrawString("VALNERO - Computacao Grafica", fB9, New SolidBrush(CLR_WHITE), 8, 4)
            g.DrawString("E-mail: " & emailStr & "    HomePage: " & homeStr, fN8, New SolidBrush(CLR_GRAY), 8, 22)
            ' Registro: apenas TOPOCAD2000
            If Prop_ProdType = "TOPOCAD2000" Then
                ' Drawn only when the product type equals the default value, so the panel's third
                ' line stays empty for every other type.
                g.DrawString("Registro INPI: 141254", fN8, New SolidBrush(CLR_GRAY), 8, 37)
            End If
            fB9.Dispose() : fN8.Dispose()
        End Sub
        Me.Controls.Add(pAviso)
        ' The panel is 52 high, and the extra 4 pixels leave a gap before the protection bar.
        y += 56

        ' === BARRA AMARELA: TIPO DE PROTECAO ===
        Dim pProt As New Panel With {.Left = 4, .Top = y, .Width = W - 8, .Height = 32, .BackColor = CLR_BG2}
        AddHandler pProt.Paint, Sub(s, ev)
            Dim g As Object = ev.Graphics
            g.DrawRectangle(New Pen(CLR_YELLOW, 1), 0, 0, s.Width - 1, s.Height - 1)
            g.DrawString("  TIPO DE PROTECAO:   >>> " & Prop_TipoProt.ToUpper() & " <<<",
                         New Font("Arial", 9, FontStyle.Bold), New SolidBrush(CLR_YELLOW), 4, 7)
        End Sub
        Me.Controls.Add(pProt)
        ' A 32-pixel bar plus a 4-pixel gap, leaving y at 198 for the first big button.
        y += 36

        ' === BOTOES GRANDES (verde) ===
        y = AddBigBtn(LblVirtual(),  y, W, 3, CLR_GREEN, CLR_GREEN2C, CLR_WHITE)
        ' The big buttons return codes 3, 4 and 5 from top to bottom. Each call advances y by 34,
        ' so they sit at 198, 232 and 266.
        y = AddBigBtn(LblPendrive(), y, W, 4, CLR_GREEN, CLR_GREEN2C, CLR_WHITE)
        y = AddBigBtn(Lbl30Dias(),   y, W, 5, CLR_GREEN, CLR_GREEN2C, CLR_WHITE)

        ' After the three big buttons y is 300. This makes the separator line sit at 304, and the
        ' next step moves y to 309 for the small buttons.
        y += 4
        ' Separador
        Me.Controls.Add(New Panel With {.Left = 4, .Top = y, .Width = W - 8, .Height = 1, .BackColor = CLR_BLUE2})
        y += 5

        ' === BOTOES PEQUENOS ===
        y = Add2Col(LblGerlic(),  LblDesabi(),  y, W, 8, 2, True)
        ' The small button rows return codes 8/2, 6/1 and 7/9 (left/right) and sit at y = 309, 341
        ' and 373. Only the first row captures its right button.
        y = Add2Col(LblAtuali(),  LblLoja(),    y, W, 6, 1)
        y = Add2Col(LblChavex(),  LblIdioma(),  y, W, 7, 9)

        ' Solicita Key Number — largura total
        y += 2
        ' Spans the full width minus 4-pixel margins on both sides and returns code 11. It is
        ' added directly because Add2Col only builds paired halves.
        Dim btnSolicita = MakeSmallBtn(LblSolicita(), y, 11, W - 8, 28)
        btnSolicita.Left = 4
        btnSolicita.BackColor = CLR_BG2
        btnSolicita.ForeColor = CLR_GRAY
        btnSolicita.UseVisualStyleBackColor = False
        Me.Controls.Add(btnSolicita)
        ' 28 pixels of height plus a 4-pixel gap put the last row at y = 439. Its 38-pixel buttons
        ' end at 477.
        y += 32

        ' === BOTOES VIDEO / SAIR ===
        Dim btnVideo As New Button With {.Text = LblVideo(), .Left = 4, .Top = y, .Width = (W - 16) \ 2, .Height = 38,
                                         .FlatStyle = FlatStyle.Flat, .BackColor = CLR_GREEN, .ForeColor = CLR_WHITE,
                                         .Font = New Font("Arial",11,FontStyle.Bold), .UseVisualStyleBackColor = False}
        ' With FlatStyle.Flat the border colour comes from FlatAppearance, not BackColor. Video
        ' returns code 10.
        btnVideo.FlatAppearance.BorderColor = CLR_GREEN2C
        AddHandler btnVideo.Click, Sub(s, ev) Call Finish(10)
        Me.Controls.Add(btnVideo)

        ' Both halves use (W - 16) \ 2. For W = 464 each is 224 wide, and Sair starts at 232,
        ' leaving an 8-pixel gap and margins. It returns code 0.
        Dim btnSair As New Button With {.Text = LblSair(), .Left = 8 + (W - 16) \ 2, .Top = y, .Width = (W - 16) \ 2, .Height = 38,
                                        .FlatStyle = FlatStyle.Flat, .BackColor = CLR_RED, .ForeColor = CLR_WHITE,
                                        .Font = New Font("Arial",11,FontStyle.Bold), .UseVisualStyleBackColor = False}
        btnSair.FlatAppearance.BorderColor = CLR_RED2
        AddHandler btnSair.Click, Sub(s, ev) Call Finish(0)
        Me.Controls.Add(btnSair)

        ' Runs after every row exists, because _btnDesabi is only assigned inside the first
        ' Add2Col call.
        If _btnDesabi IsNot Nothing Then
            _btnDesabi.Enabled = Prop_BtDesabi
            _btnDesabi.ForeColor = If(Prop_BtDesabi, CLR_WHITE, CLR_GRAY)
        End If
    End Sub

    ''' <summary>
    ''' The result travels through the shared SELMENO.MF_ResultCode rather than DialogResult. It is
    ''' written before Close, so it is set by the time the form closes.
    ''' </summary>
    Private Sub Finish(code As Integer)
        SELMENO.MF_ResultCode = code
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns top + 34: the button's 32-pixel height plus a 2-pixel gap.
    ''' </summary>
    Private Function AddBigBtn(lbl As String, top As Integer, W As Integer,
                                code As Integer, bg As Color, border As Color, fg As Color) As Integer
        Dim btn As New Button With {.Text = lbl, .Left = 4, .Top = top, .Width = W - 8, .Height = 32,
                                    .FlatStyle = FlatStyle.Flat, .BackColor = bg, .ForeColor = fg,
                                    .Font = New Font("Arial",9,FontStyle.Bold),
                                    .TextAlign = ContentAlignment.MiddleCenter,
                                    .UseVisualStyleBackColor = False, .Tag = code}
        btn.FlatAppearance.BorderColor = border
        ' The code is read back from the sender's Tag instead of the captured parameter, so every
        ' button can share this same handler shape.
        AddHandler btn.Click, Sub(s, ev) Call Finish(CInt(DirectCast(s, Button).Tag))
        Me.Controls.Add(btn)
        ' The next button therefore starts 2 pixels below this one's bottom edge.
        Return top + 34
    End Function

    Private Function Add2Col(lbl1 As String, lbl2 As String, top As Integer, W As Integer,
                              cod1 As Integer, cod2 As Integer,
                              Optional captureSecond As Boolean = False) As Integer
        ' The half-width leaves 4-pixel outer margins and a 4-pixel gap. For W = 464, hw = 226,
        ' the right button spans 234 to 460, and 4 pixels remain at the edge.
        Dim hw = (W - 12) \ 2
        Dim b1 = MakeSmallBtn(lbl1, top, cod1, hw, 30)
        b1.Left = 4 : Me.Controls.Add(b1)
        Dim b2 = MakeSmallBtn(lbl2, top, cod2, hw, 30)
        b2.Left = 8 + hw : Me.Controls.Add(b2)
        ' The right-hand button is kept so its Enabled state can be set after layout.
        If captureSecond Then _btnDesabi = b2
        Return top + 32
    End Function

    ''' <summary>
    ''' Left is not set here, so each caller must position the returned button and add it to
    ''' Controls.
    ''' </summary>
    Private Function MakeSmallBtn(lbl As String, top As Integer, code As Integer, w As Integer, h As Integer) As Button
        Dim btn As New Button With {.Text = lbl, .Top = top, .Width = w, .Height = h,
                                    .FlatStyle = FlatStyle.Flat, .BackColor = CLR_BG2,
                                    .ForeColor = CLR_WHITE,
                                    .Font = New Font("Arial",8), .TextAlign = ContentAlignment.MiddleLeft,
                                    .Padding = New Padding(4,0,0,0),
                                    .UseVisualStyleBackColor = False, .Tag = code}
        btn.FlatAppearance.BorderColor = CLR_BLUE2
        ' Same Tag-based handler as AddBigBtn. Changing Tag after creation changes the code that
        ' Finish receives.
        AddHandler btn.Click, Sub(s, ev) Call Finish(CInt(DirectCast(s, Button).Tag))
        Return btn
    End Function

    ' Labels multilingues
    Private Function LblVirtual() As String
        ' The match is case-sensitive on exact codes. Any other value, including lowercase or
        ' empty, falls to the Portuguese text, as in each label function below.
        Select Case Prop_Idioma
            Case "EN" : Return "ENABLE FOR  >>>  VIRTUAL KEY <<<"
            Case "FR" : Return "ACTIVATION  >>>  CLE VIRTUELLE <<<"
            Case "ES" : Return "HABILITAR   >>>  LLAVE VIRTUAL <<<"
            Case Else : Return "HABILITAR PARA  >>>  CHAVE VIRTUAL <<<"
        End Select
    End Function
    Private Function LblPendrive() As String
        Select Case Prop_Idioma
            Case "EN" : Return "ENABLE FOR  >>>  PENDRIVELOCK KEY <<<"
            Case "FR" : Return "ACTIVATION  >>>  CLE DE VERROUILLAGE <<<"
            Case "ES" : Return "HABILITAR   >>>  LLAVE PENDRIVELOCK <<<"
            Case Else : Return "HABILITAR PARA  >>>  CHAVE PENDRIVELOCK <<<"
        End Select
    End Function
    Private Function Lbl30Dias() As String
        Select Case Prop_Idioma
            Case "EN" : Return "ENABLE FOR  >>>  USE FOR 30 DAYS <<<"
            Case "FR" : Return "ACTIVATION  >>>  UTILISATION 30 JOURS <<<"
            Case "ES" : Return "HABILITAR   >>>  USO 30 DIAS <<<"
            Case Else : Return "HABILITAR PARA  >>>  UTILIZACAO POR 30 DIAS <<<"
        End Select
    End Function
    Private Function LblGerlic() As String
        Select Case Prop_Idioma
            Case "EN" : Return "Manage Facilities >>>"
            Case "FR" : Return "Gerer Installations >>>"
            Case "ES" : Return "Administrar Instal. >>>"
            Case Else : Return "Gerenciar Instalacoes >>>"
        End Select
    End Function
    Private Function LblDesabi() As String
        Select Case Prop_Idioma
            ' The product type is appended unchanged, so the caption shows whatever string the
            ' caller placed in Prop_ProdType.
            Case "EN" : Return "Disable " & Prop_ProdType
            Case "FR" : Return "Desactiver " & Prop_ProdType
            Case "ES" : Return "Desactivar " & Prop_ProdType
            Case Else : Return "Desabilitar " & Prop_ProdType
        End Select
    End Function
    Private Function LblAtuali() As String
        Select Case Prop_Idioma
            Case "EN" : Return "Check Updates >>>"
            Case "FR" : Return "Verifier MaJ >>>"
            Case "ES" : Return "Actualizaciones >>>"
            Case Else : Return "Verificar Atualizacoes >>>"
        End Select
    End Function
    Private Function LblLoja() As String
        Select Case Prop_Idioma
            Case "EN" : Return "Buy - Virtual Store >>>"
            Case "FR" : Return "Acheter - Boutique >>>"
            Case "ES" : Return "Comprar - Tienda >>>"
            Case Else : Return "Comprar - Loja Virtual >>>"
        End Select
    End Function
    Private Function LblChavex() As String
        Select Case Prop_Idioma
            Case "EN" : Return "Pendrivelock Code >>>"
            Case "FR" : Return "Code Deverrouillage >>>"
            Case "ES" : Return "Codigo Pendrivelock >>>"
            Case Else : Return "Informar Codigo Pendrivelock >>>"
        End Select
    End Function
    Private Function LblIdioma() As String
        ' Shows all languages at once, so it stays readable whichever Prop_Idioma is set.
        Return "Idioma / Language / Langue >>>"
    End Function
    Private Function LblSolicita() As String
        Select Case Prop_Idioma
            Case "EN" : Return "Request Key Number by Email"
            Case "FR" : Return "Demander Numero de Cle par Email"
            Case "ES" : Return "Solicitar Numero de Clave por Email"
            Case Else : Return "Solicitar Numero da Chave por Email"
        End Select
    End Function
    Private Function LblVideo() As String
        ' The same text is used for every language, so Prop_Idioma has no effect on this caption.
        Return "VIDEO"
    End Function
    Private Function LblSair() As String
        Select Case Prop_Idioma
            Case "EN" : Return "GO OUT"
            Case "FR" : Return "SORTIR"
            Case "ES" : Return "SALIR"
            Case Else : Return "SAIR"
        End Select
    End Function

End Class
