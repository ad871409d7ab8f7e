Partial Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMEMORIAL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GRBOX_GERAL = New System.Windows.Forms.GroupBox()
        Me.Field10Label = New System.Windows.Forms.Label()
        Me.TXT10 = New System.Windows.Forms.TextBox()
        Me.TXT09 = New System.Windows.Forms.TextBox()
        Me.Field09Label = New System.Windows.Forms.Label()
        Me.TXT06 = New System.Windows.Forms.TextBox()
        Me.Field18Label = New System.Windows.Forms.Label()
        Me.TXT18 = New System.Windows.Forms.TextBox()
        Me.Field17Label = New System.Windows.Forms.Label()
        Me.TXT17 = New System.Windows.Forms.TextBox()
        Me.Field16Label = New System.Windows.Forms.Label()
        Me.TXT16 = New System.Windows.Forms.TextBox()
        Me.Field15Label = New System.Windows.Forms.Label()
        Me.TXT15 = New System.Windows.Forms.TextBox()
        Me.TXT08 = New System.Windows.Forms.TextBox()
        Me.Field08Label = New System.Windows.Forms.Label()
        Me.TXT74 = New System.Windows.Forms.TextBox()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.TXTCREA = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TXTTITULO = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TXTRESPONSAVEL = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Coordinates02Label = New System.Windows.Forms.Label()
        Me.TXT02 = New System.Windows.Forms.TextBox()
        Me.TXT03 = New System.Windows.Forms.TextBox()
        Me.Coordinates03Label = New System.Windows.Forms.Label()
        Me.TXT04 = New System.Windows.Forms.TextBox()
        Me.Coordinates04Label = New System.Windows.Forms.Label()
        Me.TXT05 = New System.Windows.Forms.TextBox()
        Me.Coordinates05Label = New System.Windows.Forms.Label()
        Me.TXT07 = New System.Windows.Forms.TextBox()
        Me.Coordinates07Label = New System.Windows.Forms.Label()
        Me.Field06Label = New System.Windows.Forms.Label()
        Me.GRBOX2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TXT44 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXT43 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.GRBOX3 = New System.Windows.Forms.GroupBox()
        Me.TXTPONTO = New System.Windows.Forms.TextBox()
        Me.TXTCONFRONTANTE = New System.Windows.Forms.TextBox()
        Me.LBPONTOS = New System.Windows.Forms.ListBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TXTSITUACAO = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox33 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GRBOX4 = New System.Windows.Forms.GroupBox()
        Me.CMDGERARMEMORIALRTF = New System.Windows.Forms.Button()
        Me.VideoAButton = New System.Windows.Forms.Button()
        Me.CMDNOVODADOS = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.CMDINSERIRFORMATO = New System.Windows.Forms.Button()
        Me.CMDGERARMEMORIALDOC = New System.Windows.Forms.Button()
        Me.CMDQUADROANALITICO = New System.Windows.Forms.Button()
        Me.CMDSALVARDADOS = New System.Windows.Forms.Button()
        Me.CMDSELECIONARPOLILINHA = New System.Windows.Forms.Button()
        Me.CMDABRIRDADOS = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.LicenseLabel = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.GRBOX1 = New System.Windows.Forms.GroupBox()
        Me.Field82Label = New System.Windows.Forms.Label()
        Me.Field83Label = New System.Windows.Forms.Label()
        Me.Field84Label = New System.Windows.Forms.Label()
        Me.TXT84 = New System.Windows.Forms.TextBox()
        Me.TXT83 = New System.Windows.Forms.TextBox()
        Me.TXT82 = New System.Windows.Forms.TextBox()
        Me.Field81Label = New System.Windows.Forms.Label()
        Me.TXT81 = New System.Windows.Forms.TextBox()
        Me.CMDSELECIONARLIMITES = New System.Windows.Forms.Button()
        Me.CMDEDITDOC = New System.Windows.Forms.Button()
        Me.CMDEDITRTF = New System.Windows.Forms.Button()
        Me.GRBOX_GERAL.SuspendLayout()
        Me.GRBOX2.SuspendLayout()
        Me.GRBOX3.SuspendLayout()
        Me.GRBOX4.SuspendLayout()
        Me.GRBOX1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GRBOX_GERAL
        '
        Me.GRBOX_GERAL.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX_GERAL.Controls.Add(Me.Field10Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT10)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT09)
        Me.GRBOX_GERAL.Controls.Add(Me.Field09Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT06)
        Me.GRBOX_GERAL.Controls.Add(Me.Field18Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT18)
        Me.GRBOX_GERAL.Controls.Add(Me.Field17Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT17)
        Me.GRBOX_GERAL.Controls.Add(Me.Field16Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT16)
        Me.GRBOX_GERAL.Controls.Add(Me.Field15Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT15)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT08)
        Me.GRBOX_GERAL.Controls.Add(Me.Field08Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT74)
        Me.GRBOX_GERAL.Controls.Add(Me.ReferenceLabel)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTCREA)
        Me.GRBOX_GERAL.Controls.Add(Me.Label7)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTTITULO)
        Me.GRBOX_GERAL.Controls.Add(Me.Label9)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTRESPONSAVEL)
        Me.GRBOX_GERAL.Controls.Add(Me.Label23)
        Me.GRBOX_GERAL.Controls.Add(Me.Coordinates02Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT02)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT03)
        Me.GRBOX_GERAL.Controls.Add(Me.Coordinates03Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT04)
        Me.GRBOX_GERAL.Controls.Add(Me.Coordinates04Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT05)
        Me.GRBOX_GERAL.Controls.Add(Me.Coordinates05Label)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT07)
        Me.GRBOX_GERAL.Controls.Add(Me.Coordinates07Label)
        Me.GRBOX_GERAL.Controls.Add(Me.Field06Label)
        Me.GRBOX_GERAL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX_GERAL.Location = New System.Drawing.Point(17, 86)
        Me.GRBOX_GERAL.Name = "GRBOX_GERAL"
        Me.GRBOX_GERAL.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX_GERAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX_GERAL.Size = New System.Drawing.Size(568, 191)
        Me.GRBOX_GERAL.TabIndex = 1
        Me.GRBOX_GERAL.TabStop = False
        '
        'Field10Label
        '
        Me.Field10Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field10Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field10Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field10Label.Location = New System.Drawing.Point(435, 88)
        Me.Field10Label.Name = "Field10Label"
        Me.Field10Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field10Label.Size = New System.Drawing.Size(45, 16)
        Me.Field10Label.TabIndex = 45
        Me.Field10Label.Text = "CCIR"
        '
        'TXT10
        '
        Me.TXT10.AcceptsReturn = True
        Me.TXT10.BackColor = System.Drawing.SystemColors.Window
        Me.TXT10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT10.Location = New System.Drawing.Point(437, 108)
        Me.TXT10.MaxLength = 0
        Me.TXT10.Name = "TXT10"
        Me.TXT10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT10.Size = New System.Drawing.Size(43, 24)
        Me.TXT10.TabIndex = 44
        '
        'TXT09
        '
        Me.TXT09.AcceptsReturn = True
        Me.TXT09.BackColor = System.Drawing.SystemColors.Window
        Me.TXT09.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT09.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT09.Location = New System.Drawing.Point(392, 108)
        Me.TXT09.MaxLength = 0
        Me.TXT09.Name = "TXT09"
        Me.TXT09.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT09.Size = New System.Drawing.Size(43, 24)
        Me.TXT09.TabIndex = 42
        '
        'Field09Label
        '
        Me.Field09Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field09Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field09Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field09Label.Location = New System.Drawing.Point(390, 88)
        Me.Field09Label.Name = "Field09Label"
        Me.Field09Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field09Label.Size = New System.Drawing.Size(45, 16)
        Me.Field09Label.TabIndex = 43
        Me.Field09Label.Text = "ITR"
        '
        'TXT06
        '
        Me.TXT06.AcceptsReturn = True
        Me.TXT06.BackColor = System.Drawing.SystemColors.Window
        Me.TXT06.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT06.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT06.Location = New System.Drawing.Point(298, 108)
        Me.TXT06.MaxLength = 0
        Me.TXT06.Name = "TXT06"
        Me.TXT06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT06.Size = New System.Drawing.Size(87, 24)
        Me.TXT06.TabIndex = 12
        '
        'Field18Label
        '
        Me.Field18Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field18Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field18Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field18Label.Location = New System.Drawing.Point(437, 2)
        Me.Field18Label.Name = "Field18Label"
        Me.Field18Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field18Label.Size = New System.Drawing.Size(48, 16)
        Me.Field18Label.TabIndex = 39
        Me.Field18Label.Text = "Lote"
        '
        'TXT18
        '
        Me.TXT18.AcceptsReturn = True
        Me.TXT18.BackColor = System.Drawing.SystemColors.Window
        Me.TXT18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT18.Location = New System.Drawing.Point(437, 21)
        Me.TXT18.MaxLength = 0
        Me.TXT18.Name = "TXT18"
        Me.TXT18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT18.Size = New System.Drawing.Size(46, 24)
        Me.TXT18.TabIndex = 6
        '
        'Field17Label
        '
        Me.Field17Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field17Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field17Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field17Label.Location = New System.Drawing.Point(352, 2)
        Me.Field17Label.Name = "Field17Label"
        Me.Field17Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field17Label.Size = New System.Drawing.Size(79, 16)
        Me.Field17Label.TabIndex = 37
        Me.Field17Label.Text = "Segmento"
        '
        'TXT17
        '
        Me.TXT17.AcceptsReturn = True
        Me.TXT17.BackColor = System.Drawing.SystemColors.Window
        Me.TXT17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT17.Location = New System.Drawing.Point(352, 21)
        Me.TXT17.MaxLength = 0
        Me.TXT17.Name = "TXT17"
        Me.TXT17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT17.Size = New System.Drawing.Size(74, 24)
        Me.TXT17.TabIndex = 5
        '
        'Field16Label
        '
        Me.Field16Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field16Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field16Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field16Label.Location = New System.Drawing.Point(237, 2)
        Me.Field16Label.Name = "Field16Label"
        Me.Field16Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field16Label.Size = New System.Drawing.Size(83, 16)
        Me.Field16Label.TabIndex = 35
        Me.Field16Label.Text = "SubTrecho"
        '
        'TXT16
        '
        Me.TXT16.AcceptsReturn = True
        Me.TXT16.BackColor = System.Drawing.SystemColors.Window
        Me.TXT16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT16.Location = New System.Drawing.Point(240, 21)
        Me.TXT16.MaxLength = 0
        Me.TXT16.Name = "TXT16"
        Me.TXT16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT16.Size = New System.Drawing.Size(106, 24)
        Me.TXT16.TabIndex = 4
        '
        'Field15Label
        '
        Me.Field15Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field15Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field15Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field15Label.Location = New System.Drawing.Point(119, 2)
        Me.Field15Label.Name = "Field15Label"
        Me.Field15Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field15Label.Size = New System.Drawing.Size(56, 16)
        Me.Field15Label.TabIndex = 33
        Me.Field15Label.Text = "Trecho"
        '
        'TXT15
        '
        Me.TXT15.AcceptsReturn = True
        Me.TXT15.BackColor = System.Drawing.SystemColors.Window
        Me.TXT15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT15.Location = New System.Drawing.Point(119, 21)
        Me.TXT15.MaxLength = 0
        Me.TXT15.Name = "TXT15"
        Me.TXT15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT15.Size = New System.Drawing.Size(115, 24)
        Me.TXT15.TabIndex = 3
        '
        'TXT08
        '
        Me.TXT08.AcceptsReturn = True
        Me.TXT08.BackColor = System.Drawing.SystemColors.Window
        Me.TXT08.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT08.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT08.Location = New System.Drawing.Point(298, 64)
        Me.TXT08.MaxLength = 0
        Me.TXT08.Name = "TXT08"
        Me.TXT08.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT08.Size = New System.Drawing.Size(183, 24)
        Me.TXT08.TabIndex = 8
        '
        'Field08Label
        '
        Me.Field08Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field08Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field08Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field08Label.Location = New System.Drawing.Point(298, 46)
        Me.Field08Label.Name = "Field08Label"
        Me.Field08Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field08Label.Size = New System.Drawing.Size(152, 16)
        Me.Field08Label.TabIndex = 31
        Me.Field08Label.Text = "CPF/CNPJ"
        '
        'TXT74
        '
        Me.TXT74.AcceptsReturn = True
        Me.TXT74.BackColor = System.Drawing.SystemColors.Window
        Me.TXT74.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT74.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT74.Location = New System.Drawing.Point(392, 158)
        Me.TXT74.MaxLength = 0
        Me.TXT74.Name = "TXT74"
        Me.TXT74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT74.Size = New System.Drawing.Size(89, 24)
        Me.TXT74.TabIndex = 16
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ReferenceLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReferenceLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReferenceLabel.Location = New System.Drawing.Point(391, 135)
        Me.ReferenceLabel.Name = "ReferenceLabel"
        Me.ReferenceLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ReferenceLabel.Size = New System.Drawing.Size(67, 16)
        Me.ReferenceLabel.TabIndex = 29
        Me.ReferenceLabel.Text = "Local:"
        '
        'TXTCREA
        '
        Me.TXTCREA.AcceptsReturn = True
        Me.TXTCREA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCREA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCREA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCREA.Location = New System.Drawing.Point(294, 158)
        Me.TXTCREA.MaxLength = 0
        Me.TXTCREA.Name = "TXTCREA"
        Me.TXTCREA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCREA.Size = New System.Drawing.Size(92, 24)
        Me.TXTCREA.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(291, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "CREA:"
        '
        'TXTTITULO
        '
        Me.TXTTITULO.AcceptsReturn = True
        Me.TXTTITULO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTTITULO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTTITULO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTTITULO.Location = New System.Drawing.Point(160, 158)
        Me.TXTTITULO.MaxLength = 0
        Me.TXTTITULO.Name = "TXTTITULO"
        Me.TXTTITULO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTTITULO.Size = New System.Drawing.Size(125, 24)
        Me.TXTTITULO.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(162, 135)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(123, 16)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Titulo do Responsável:"
        '
        'TXTRESPONSAVEL
        '
        Me.TXTRESPONSAVEL.AcceptsReturn = True
        Me.TXTRESPONSAVEL.BackColor = System.Drawing.SystemColors.Window
        Me.TXTRESPONSAVEL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTRESPONSAVEL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTRESPONSAVEL.Location = New System.Drawing.Point(9, 158)
        Me.TXTRESPONSAVEL.MaxLength = 0
        Me.TXTRESPONSAVEL.Name = "TXTRESPONSAVEL"
        Me.TXTRESPONSAVEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTRESPONSAVEL.Size = New System.Drawing.Size(145, 24)
        Me.TXTRESPONSAVEL.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(11, 135)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(150, 16)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "Responsável Técnico:"
        '
        'Coordinates02Label
        '
        Me.Coordinates02Label.BackColor = System.Drawing.SystemColors.Control
        Me.Coordinates02Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coordinates02Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coordinates02Label.Location = New System.Drawing.Point(10, 2)
        Me.Coordinates02Label.Name = "Coordinates02Label"
        Me.Coordinates02Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coordinates02Label.Size = New System.Drawing.Size(103, 16)
        Me.Coordinates02Label.TabIndex = 8
        Me.Coordinates02Label.Text = "Imovel"
        '
        'TXT02
        '
        Me.TXT02.AcceptsReturn = True
        Me.TXT02.BackColor = System.Drawing.SystemColors.Window
        Me.TXT02.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT02.Location = New System.Drawing.Point(10, 21)
        Me.TXT02.MaxLength = 0
        Me.TXT02.Name = "TXT02"
        Me.TXT02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT02.Size = New System.Drawing.Size(100, 24)
        Me.TXT02.TabIndex = 2
        '
        'TXT03
        '
        Me.TXT03.AcceptsReturn = True
        Me.TXT03.BackColor = System.Drawing.SystemColors.Window
        Me.TXT03.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT03.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT03.Location = New System.Drawing.Point(10, 64)
        Me.TXT03.MaxLength = 0
        Me.TXT03.Name = "TXT03"
        Me.TXT03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT03.Size = New System.Drawing.Size(282, 24)
        Me.TXT03.TabIndex = 7
        '
        'Coordinates03Label
        '
        Me.Coordinates03Label.BackColor = System.Drawing.SystemColors.Control
        Me.Coordinates03Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coordinates03Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coordinates03Label.Location = New System.Drawing.Point(10, 46)
        Me.Coordinates03Label.Name = "Coordinates03Label"
        Me.Coordinates03Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coordinates03Label.Size = New System.Drawing.Size(152, 16)
        Me.Coordinates03Label.TabIndex = 9
        Me.Coordinates03Label.Text = "Proprietario"
        '
        'TXT04
        '
        Me.TXT04.AcceptsReturn = True
        Me.TXT04.BackColor = System.Drawing.SystemColors.Window
        Me.TXT04.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT04.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT04.Location = New System.Drawing.Point(10, 108)
        Me.TXT04.MaxLength = 0
        Me.TXT04.Name = "TXT04"
        Me.TXT04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT04.Size = New System.Drawing.Size(144, 24)
        Me.TXT04.TabIndex = 9
        '
        'Coordinates04Label
        '
        Me.Coordinates04Label.BackColor = System.Drawing.SystemColors.Control
        Me.Coordinates04Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coordinates04Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coordinates04Label.Location = New System.Drawing.Point(10, 88)
        Me.Coordinates04Label.Name = "Coordinates04Label"
        Me.Coordinates04Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coordinates04Label.Size = New System.Drawing.Size(144, 16)
        Me.Coordinates04Label.TabIndex = 10
        Me.Coordinates04Label.Text = "Municipio"
        '
        'TXT05
        '
        Me.TXT05.AcceptsReturn = True
        Me.TXT05.BackColor = System.Drawing.SystemColors.Window
        Me.TXT05.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT05.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT05.Location = New System.Drawing.Point(160, 108)
        Me.TXT05.MaxLength = 0
        Me.TXT05.Name = "TXT05"
        Me.TXT05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT05.Size = New System.Drawing.Size(40, 24)
        Me.TXT05.TabIndex = 10
        '
        'Coordinates05Label
        '
        Me.Coordinates05Label.BackColor = System.Drawing.SystemColors.Control
        Me.Coordinates05Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coordinates05Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coordinates05Label.Location = New System.Drawing.Point(159, 88)
        Me.Coordinates05Label.Name = "Coordinates05Label"
        Me.Coordinates05Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coordinates05Label.Size = New System.Drawing.Size(52, 16)
        Me.Coordinates05Label.TabIndex = 11
        Me.Coordinates05Label.Text = "Estado"
        '
        'TXT07
        '
        Me.TXT07.AcceptsReturn = True
        Me.TXT07.BackColor = System.Drawing.SystemColors.Window
        Me.TXT07.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT07.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT07.Location = New System.Drawing.Point(206, 108)
        Me.TXT07.MaxLength = 0
        Me.TXT07.Name = "TXT07"
        Me.TXT07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT07.Size = New System.Drawing.Size(84, 24)
        Me.TXT07.TabIndex = 11
        '
        'Coordinates07Label
        '
        Me.Coordinates07Label.BackColor = System.Drawing.SystemColors.Control
        Me.Coordinates07Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coordinates07Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coordinates07Label.Location = New System.Drawing.Point(206, 88)
        Me.Coordinates07Label.Name = "Coordinates07Label"
        Me.Coordinates07Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coordinates07Label.Size = New System.Drawing.Size(84, 16)
        Me.Coordinates07Label.TabIndex = 13
        Me.Coordinates07Label.Text = "Matricula"
        '
        'Field06Label
        '
        Me.Field06Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field06Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field06Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field06Label.Location = New System.Drawing.Point(300, 88)
        Me.Field06Label.Name = "Field06Label"
        Me.Field06Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field06Label.Size = New System.Drawing.Size(86, 16)
        Me.Field06Label.TabIndex = 41
        Me.Field06Label.Text = "Comarca"
        '
        'GRBOX2
        '
        Me.GRBOX2.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX2.Controls.Add(Me.Label5)
        Me.GRBOX2.Controls.Add(Me.ComboBox3)
        Me.GRBOX2.Controls.Add(Me.Label3)
        Me.GRBOX2.Controls.Add(Me.Label24)
        Me.GRBOX2.Controls.Add(Me.ComboBox7)
        Me.GRBOX2.Controls.Add(Me.ComboBox4)
        Me.GRBOX2.Controls.Add(Me.Label4)
        Me.GRBOX2.Controls.Add(Me.TXT44)
        Me.GRBOX2.Controls.Add(Me.Label2)
        Me.GRBOX2.Controls.Add(Me.TXT43)
        Me.GRBOX2.Controls.Add(Me.Label1)
        Me.GRBOX2.Controls.Add(Me.Label6)
        Me.GRBOX2.Controls.Add(Me.Label25)
        Me.GRBOX2.Controls.Add(Me.ComboBox8)
        Me.GRBOX2.Controls.Add(Me.ComboBox9)
        Me.GRBOX2.Controls.Add(Me.Label10)
        Me.GRBOX2.Controls.Add(Me.Label11)
        Me.GRBOX2.Controls.Add(Me.ComboBox5)
        Me.GRBOX2.Controls.Add(Me.ComboBox6)
        Me.GRBOX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX2.Location = New System.Drawing.Point(611, 88)
        Me.GRBOX2.Name = "GRBOX2"
        Me.GRBOX2.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX2.Size = New System.Drawing.Size(256, 300)
        Me.GRBOX2.TabIndex = 2
        Me.GRBOX2.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(105, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(24, 24)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "W"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(152, 83)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(77, 27)
        Me.ComboBox3.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Meridiano Central"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(43, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(118, 16)
        Me.Label24.TabIndex = 35
        Me.Label24.Text = "DATUM"
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(43, 32)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox7.Size = New System.Drawing.Size(118, 25)
        Me.ComboBox7.TabIndex = 36
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.Location = New System.Drawing.Point(18, 82)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(80, 27)
        Me.ComboBox4.TabIndex = 37
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(149, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Hemisferio"
        '
        'TXT44
        '
        Me.TXT44.AcceptsReturn = True
        Me.TXT44.BackColor = System.Drawing.SystemColors.Window
        Me.TXT44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT44.Enabled = False
        Me.TXT44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT44.Location = New System.Drawing.Point(137, 257)
        Me.TXT44.MaxLength = 0
        Me.TXT44.Name = "TXT44"
        Me.TXT44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT44.Size = New System.Drawing.Size(95, 24)
        Me.TXT44.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(137, 234)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(95, 16)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Perimetro(m)"
        '
        'TXT43
        '
        Me.TXT43.AcceptsReturn = True
        Me.TXT43.BackColor = System.Drawing.SystemColors.Window
        Me.TXT43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT43.Enabled = False
        Me.TXT43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT43.Location = New System.Drawing.Point(18, 257)
        Me.TXT43.MaxLength = 0
        Me.TXT43.Name = "TXT43"
        Me.TXT43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT43.Size = New System.Drawing.Size(113, 24)
        Me.TXT43.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(110, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Area (ha) / (m²)"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(21, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(77, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "NCD Dist"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(137, 179)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(92, 16)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "NCD Coords"
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox8.Location = New System.Drawing.Point(18, 198)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox8.Size = New System.Drawing.Size(80, 27)
        Me.ComboBox8.TabIndex = 23
        '
        'ComboBox9
        '
        Me.ComboBox9.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox9.Location = New System.Drawing.Point(137, 198)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox9.Size = New System.Drawing.Size(95, 27)
        Me.ComboBox9.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(15, 124)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Escala=> 1:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(134, 124)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(60, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Formato"
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(18, 143)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(80, 27)
        Me.ComboBox5.TabIndex = 21
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox6.Location = New System.Drawing.Point(137, 143)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(92, 27)
        Me.ComboBox6.TabIndex = 22
        '
        'GRBOX3
        '
        Me.GRBOX3.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX3.Controls.Add(Me.TXTPONTO)
        Me.GRBOX3.Controls.Add(Me.TXTCONFRONTANTE)
        Me.GRBOX3.Controls.Add(Me.LBPONTOS)
        Me.GRBOX3.Controls.Add(Me.Label15)
        Me.GRBOX3.Controls.Add(Me.Label16)
        Me.GRBOX3.Controls.Add(Me.Label17)
        Me.GRBOX3.Controls.Add(Me.Label18)
        Me.GRBOX3.Controls.Add(Me.Label19)
        Me.GRBOX3.Controls.Add(Me.Label20)
        Me.GRBOX3.Controls.Add(Me.Label22)
        Me.GRBOX3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRBOX3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX3.Location = New System.Drawing.Point(17, 401)
        Me.GRBOX3.Name = "GRBOX3"
        Me.GRBOX3.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX3.Size = New System.Drawing.Size(853, 211)
        Me.GRBOX3.TabIndex = 3
        Me.GRBOX3.TabStop = False
        '
        'TXTPONTO
        '
        Me.TXTPONTO.AcceptsReturn = True
        Me.TXTPONTO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTPONTO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTPONTO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTPONTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTPONTO.Location = New System.Drawing.Point(46, 16)
        Me.TXTPONTO.MaxLength = 10
        Me.TXTPONTO.Name = "TXTPONTO"
        Me.TXTPONTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTPONTO.Size = New System.Drawing.Size(67, 24)
        Me.TXTPONTO.TabIndex = 34
        '
        'TXTCONFRONTANTE
        '
        Me.TXTCONFRONTANTE.AcceptsReturn = True
        Me.TXTCONFRONTANTE.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCONFRONTANTE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCONFRONTANTE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCONFRONTANTE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCONFRONTANTE.Location = New System.Drawing.Point(355, 13)
        Me.TXTCONFRONTANTE.MaxLength = 0
        Me.TXTCONFRONTANTE.Name = "TXTCONFRONTANTE"
        Me.TXTCONFRONTANTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCONFRONTANTE.Size = New System.Drawing.Size(495, 24)
        Me.TXTCONFRONTANTE.TabIndex = 36
        '
        'LBPONTOS
        '
        Me.LBPONTOS.BackColor = System.Drawing.SystemColors.Window
        Me.LBPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBPONTOS.Font = New System.Drawing.Font("Lucida Console", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBPONTOS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBPONTOS.ItemHeight = 17
        Me.LBPONTOS.Location = New System.Drawing.Point(9, 70)
        Me.LBPONTOS.Name = "LBPONTOS"
        Me.LBPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBPONTOS.Size = New System.Drawing.Size(841, 123)
        Me.LBPONTOS.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(4, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(53, 16)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Vertice"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(57, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(46, 16)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Ponto"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(109, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(66, 16)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Distancia"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(173, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(57, 16)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Azimute"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(236, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(84, 16)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "E=Coord X"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(317, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(81, 16)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "N=Coord Y"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(401, 44)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(107, 16)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Confrontante"
        '
        'TXTSITUACAO
        '
        Me.TXTSITUACAO.AcceptsReturn = True
        Me.TXTSITUACAO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTSITUACAO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTSITUACAO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTSITUACAO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTSITUACAO.Location = New System.Drawing.Point(974, 546)
        Me.TXTSITUACAO.MaxLength = 0
        Me.TXTSITUACAO.Name = "TXTSITUACAO"
        Me.TXTSITUACAO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTSITUACAO.Size = New System.Drawing.Size(107, 24)
        Me.TXTSITUACAO.TabIndex = 35
        Me.TXTSITUACAO.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(974, 522)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(107, 25)
        Me.ComboBox2.TabIndex = 32
        Me.ComboBox2.Visible = False
        '
        'ComboBox33
        '
        Me.ComboBox33.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox33.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox33.Location = New System.Drawing.Point(1087, 546)
        Me.ComboBox33.Name = "ComboBox33"
        Me.ComboBox33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox33.Size = New System.Drawing.Size(107, 25)
        Me.ComboBox33.TabIndex = 33
        Me.ComboBox33.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(885, 532)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(64, 12)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Ponto"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(974, 508)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(64, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Situação"
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(1087, 532)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(96, 12)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Confrontante"
        Me.Label14.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(885, 546)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(80, 25)
        Me.ComboBox1.TabIndex = 31
        Me.ComboBox1.Visible = False
        '
        'GRBOX4
        '
        Me.GRBOX4.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX4.Controls.Add(Me.CMDGERARMEMORIALRTF)
        Me.GRBOX4.Controls.Add(Me.VideoAButton)
        Me.GRBOX4.Controls.Add(Me.CMDNOVODADOS)
        Me.GRBOX4.Controls.Add(Me.ExitButton)
        Me.GRBOX4.Controls.Add(Me.CMDINSERIRFORMATO)
        Me.GRBOX4.Controls.Add(Me.CMDGERARMEMORIALDOC)
        Me.GRBOX4.Controls.Add(Me.CMDQUADROANALITICO)
        Me.GRBOX4.Controls.Add(Me.CMDSALVARDADOS)
        Me.GRBOX4.Controls.Add(Me.CMDSELECIONARPOLILINHA)
        Me.GRBOX4.Controls.Add(Me.CMDABRIRDADOS)
        Me.GRBOX4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX4.Location = New System.Drawing.Point(17, 628)
        Me.GRBOX4.Name = "GRBOX4"
        Me.GRBOX4.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX4.Size = New System.Drawing.Size(850, 117)
        Me.GRBOX4.TabIndex = 0
        Me.GRBOX4.TabStop = False
        '
        'CMDGERARMEMORIALRTF
        '
        Me.CMDGERARMEMORIALRTF.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDGERARMEMORIALRTF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALRTF.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDGERARMEMORIALRTF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALRTF.Location = New System.Drawing.Point(509, 61)
        Me.CMDGERARMEMORIALRTF.Name = "CMDGERARMEMORIALRTF"
        Me.CMDGERARMEMORIALRTF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALRTF.Size = New System.Drawing.Size(150, 45)
        Me.CMDGERARMEMORIALRTF.TabIndex = 52
        Me.CMDGERARMEMORIALRTF.Text = "MEMORIAL +RTF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LibreOffice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CMDGERARMEMORIALRTF.UseVisualStyleBackColor = False
        '
        'VideoAButton
        '
        Me.VideoAButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.VideoAButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.VideoAButton.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VideoAButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VideoAButton.Location = New System.Drawing.Point(689, 5)
        Me.VideoAButton.Name = "VideoAButton"
        Me.VideoAButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VideoAButton.Size = New System.Drawing.Size(148, 45)
        Me.VideoAButton.TabIndex = 51
        Me.VideoAButton.Text = "VIDEO   AULAS (3) >"
        Me.VideoAButton.UseVisualStyleBackColor = False
        '
        'CMDNOVODADOS
        '
        Me.CMDNOVODADOS.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDNOVODADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDNOVODADOS.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDNOVODADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDNOVODADOS.Location = New System.Drawing.Point(5, 10)
        Me.CMDNOVODADOS.Name = "CMDNOVODADOS"
        Me.CMDNOVODADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDNOVODADOS.Size = New System.Drawing.Size(130, 45)
        Me.CMDNOVODADOS.TabIndex = 41
        Me.CMDNOVODADOS.Text = "NOVOS DADOS"
        Me.CMDNOVODADOS.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(689, 61)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(148, 45)
        Me.ExitButton.TabIndex = 50
        Me.ExitButton.Text = "SAIR"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'CMDINSERIRFORMATO
        '
        Me.CMDINSERIRFORMATO.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDINSERIRFORMATO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDINSERIRFORMATO.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDINSERIRFORMATO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDINSERIRFORMATO.Location = New System.Drawing.Point(330, 10)
        Me.CMDINSERIRFORMATO.Name = "CMDINSERIRFORMATO"
        Me.CMDINSERIRFORMATO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDINSERIRFORMATO.Size = New System.Drawing.Size(150, 45)
        Me.CMDINSERIRFORMATO.TabIndex = 45
        Me.CMDINSERIRFORMATO.Text = "INSERIR FORMATO"
        Me.CMDINSERIRFORMATO.UseVisualStyleBackColor = False
        '
        'CMDGERARMEMORIALDOC
        '
        Me.CMDGERARMEMORIALDOC.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDGERARMEMORIALDOC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALDOC.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDGERARMEMORIALDOC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALDOC.Location = New System.Drawing.Point(509, 8)
        Me.CMDGERARMEMORIALDOC.Name = "CMDGERARMEMORIALDOC"
        Me.CMDGERARMEMORIALDOC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALDOC.Size = New System.Drawing.Size(150, 45)
        Me.CMDGERARMEMORIALDOC.TabIndex = 47
        Me.CMDGERARMEMORIALDOC.Text = "MEMORIAL -DOC" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MSOoffice"
        Me.CMDGERARMEMORIALDOC.UseVisualStyleBackColor = False
        '
        'CMDQUADROANALITICO
        '
        Me.CMDQUADROANALITICO.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDQUADROANALITICO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDQUADROANALITICO.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDQUADROANALITICO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDQUADROANALITICO.Location = New System.Drawing.Point(330, 61)
        Me.CMDQUADROANALITICO.Name = "CMDQUADROANALITICO"
        Me.CMDQUADROANALITICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDQUADROANALITICO.Size = New System.Drawing.Size(150, 45)
        Me.CMDQUADROANALITICO.TabIndex = 46
        Me.CMDQUADROANALITICO.Text = "QUADRO ANALITICO"
        Me.CMDQUADROANALITICO.UseVisualStyleBackColor = False
        '
        'CMDSALVARDADOS
        '
        Me.CMDSALVARDADOS.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDSALVARDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSALVARDADOS.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSALVARDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSALVARDADOS.Location = New System.Drawing.Point(145, 61)
        Me.CMDSALVARDADOS.Name = "CMDSALVARDADOS"
        Me.CMDSALVARDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSALVARDADOS.Size = New System.Drawing.Size(165, 45)
        Me.CMDSALVARDADOS.TabIndex = 44
        Me.CMDSALVARDADOS.Text = "SALVAR DADOS"
        Me.CMDSALVARDADOS.UseVisualStyleBackColor = False
        '
        'CMDSELECIONARPOLILINHA
        '
        Me.CMDSELECIONARPOLILINHA.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDSELECIONARPOLILINHA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONARPOLILINHA.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONARPOLILINHA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONARPOLILINHA.Location = New System.Drawing.Point(145, 10)
        Me.CMDSELECIONARPOLILINHA.Name = "CMDSELECIONARPOLILINHA"
        Me.CMDSELECIONARPOLILINHA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONARPOLILINHA.Size = New System.Drawing.Size(165, 45)
        Me.CMDSELECIONARPOLILINHA.TabIndex = 43
        Me.CMDSELECIONARPOLILINHA.Text = "SELECIONAR POLILINHA"
        Me.CMDSELECIONARPOLILINHA.UseVisualStyleBackColor = False
        '
        'CMDABRIRDADOS
        '
        Me.CMDABRIRDADOS.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMDABRIRDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDABRIRDADOS.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDABRIRDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDABRIRDADOS.Location = New System.Drawing.Point(9, 56)
        Me.CMDABRIRDADOS.Name = "CMDABRIRDADOS"
        Me.CMDABRIRDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDABRIRDADOS.Size = New System.Drawing.Size(130, 45)
        Me.CMDABRIRDADOS.TabIndex = 42
        Me.CMDABRIRDADOS.Text = "ABRIR DADOS"
        Me.CMDABRIRDADOS.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LicenseLabel
        '
        Me.LicenseLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LicenseLabel.AutoSize = True
        Me.LicenseLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseLabel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LicenseLabel.Location = New System.Drawing.Point(102, 546)
        Me.LicenseLabel.Name = "LicenseLabel"
        Me.LicenseLabel.Size = New System.Drawing.Size(0, 21)
        Me.LicenseLabel.TabIndex = 4
        Me.LicenseLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboBox10
        '
        Me.ComboBox10.BackColor = System.Drawing.Color.Cyan
        Me.ComboBox10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox10.Location = New System.Drawing.Point(17, 48)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox10.Size = New System.Drawing.Size(853, 32)
        Me.ComboBox10.TabIndex = 36
        '
        'GRBOX1
        '
        Me.GRBOX1.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX1.Controls.Add(Me.Field82Label)
        Me.GRBOX1.Controls.Add(Me.Field83Label)
        Me.GRBOX1.Controls.Add(Me.Field84Label)
        Me.GRBOX1.Controls.Add(Me.TXT84)
        Me.GRBOX1.Controls.Add(Me.TXT83)
        Me.GRBOX1.Controls.Add(Me.TXT82)
        Me.GRBOX1.Controls.Add(Me.Field81Label)
        Me.GRBOX1.Controls.Add(Me.TXT81)
        Me.GRBOX1.Controls.Add(Me.CMDSELECIONARLIMITES)
        Me.GRBOX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX1.Location = New System.Drawing.Point(17, 284)
        Me.GRBOX1.Name = "GRBOX1"
        Me.GRBOX1.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX1.Size = New System.Drawing.Size(568, 104)
        Me.GRBOX1.TabIndex = 60
        Me.GRBOX1.TabStop = False
        '
        'Field82Label
        '
        Me.Field82Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field82Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field82Label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Field82Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field82Label.Location = New System.Drawing.Point(109, 33)
        Me.Field82Label.Name = "Field82Label"
        Me.Field82Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field82Label.Size = New System.Drawing.Size(53, 16)
        Me.Field82Label.TabIndex = 64
        Me.Field82Label.Text = "     SUL:"
        '
        'Field83Label
        '
        Me.Field83Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field83Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field83Label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Field83Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field83Label.Location = New System.Drawing.Point(109, 55)
        Me.Field83Label.Name = "Field83Label"
        Me.Field83Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field83Label.Size = New System.Drawing.Size(53, 16)
        Me.Field83Label.TabIndex = 67
        Me.Field83Label.Text = "   ESTE:"
        '
        'Field84Label
        '
        Me.Field84Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field84Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field84Label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Field84Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field84Label.Location = New System.Drawing.Point(109, 76)
        Me.Field84Label.Name = "Field84Label"
        Me.Field84Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field84Label.Size = New System.Drawing.Size(53, 16)
        Me.Field84Label.TabIndex = 68
        Me.Field84Label.Text = "OESTE:"
        '
        'TXT84
        '
        Me.TXT84.AcceptsReturn = True
        Me.TXT84.BackColor = System.Drawing.SystemColors.Window
        Me.TXT84.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT84.Enabled = False
        Me.TXT84.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT84.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT84.Location = New System.Drawing.Point(171, 79)
        Me.TXT84.MaxLength = 0
        Me.TXT84.Name = "TXT84"
        Me.TXT84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT84.Size = New System.Drawing.Size(377, 23)
        Me.TXT84.TabIndex = 66
        '
        'TXT83
        '
        Me.TXT83.AcceptsReturn = True
        Me.TXT83.BackColor = System.Drawing.SystemColors.Window
        Me.TXT83.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT83.Enabled = False
        Me.TXT83.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT83.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT83.Location = New System.Drawing.Point(171, 54)
        Me.TXT83.MaxLength = 0
        Me.TXT83.Name = "TXT83"
        Me.TXT83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT83.Size = New System.Drawing.Size(377, 23)
        Me.TXT83.TabIndex = 65
        '
        'TXT82
        '
        Me.TXT82.AcceptsReturn = True
        Me.TXT82.BackColor = System.Drawing.SystemColors.Window
        Me.TXT82.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT82.Enabled = False
        Me.TXT82.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT82.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT82.Location = New System.Drawing.Point(171, 31)
        Me.TXT82.MaxLength = 0
        Me.TXT82.Name = "TXT82"
        Me.TXT82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT82.Size = New System.Drawing.Size(377, 23)
        Me.TXT82.TabIndex = 63
        '
        'Field81Label
        '
        Me.Field81Label.BackColor = System.Drawing.SystemColors.Control
        Me.Field81Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Field81Label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Field81Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Field81Label.Location = New System.Drawing.Point(109, 16)
        Me.Field81Label.Name = "Field81Label"
        Me.Field81Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Field81Label.Size = New System.Drawing.Size(53, 16)
        Me.Field81Label.TabIndex = 62
        Me.Field81Label.Text = "NORTE:"
        '
        'TXT81
        '
        Me.TXT81.AcceptsReturn = True
        Me.TXT81.BackColor = System.Drawing.SystemColors.Window
        Me.TXT81.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT81.Enabled = False
        Me.TXT81.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT81.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT81.Location = New System.Drawing.Point(171, 6)
        Me.TXT81.MaxLength = 0
        Me.TXT81.Name = "TXT81"
        Me.TXT81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT81.Size = New System.Drawing.Size(377, 23)
        Me.TXT81.TabIndex = 61
        '
        'CMDSELECIONARLIMITES
        '
        Me.CMDSELECIONARLIMITES.BackColor = System.Drawing.SystemColors.Control
        Me.CMDSELECIONARLIMITES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONARLIMITES.Enabled = False
        Me.CMDSELECIONARLIMITES.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONARLIMITES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONARLIMITES.Location = New System.Drawing.Point(4, 33)
        Me.CMDSELECIONARLIMITES.Name = "CMDSELECIONARLIMITES"
        Me.CMDSELECIONARLIMITES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONARLIMITES.Size = New System.Drawing.Size(99, 41)
        Me.CMDSELECIONARLIMITES.TabIndex = 60
        Me.CMDSELECIONARLIMITES.Text = "SELECIONAR LIMITES"
        Me.CMDSELECIONARLIMITES.UseVisualStyleBackColor = False
        '
        'CMDEDITDOC
        '
        Me.CMDEDITDOC.BackColor = System.Drawing.SystemColors.Control
        Me.CMDEDITDOC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITDOC.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDEDITDOC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITDOC.Location = New System.Drawing.Point(17, 12)
        Me.CMDEDITDOC.Name = "CMDEDITDOC"
        Me.CMDEDITDOC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITDOC.Size = New System.Drawing.Size(400, 27)
        Me.CMDEDITDOC.TabIndex = 62
        Me.CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
        Me.CMDEDITDOC.UseVisualStyleBackColor = False
        '
        'CMDEDITRTF
        '
        Me.CMDEDITRTF.BackColor = System.Drawing.SystemColors.Control
        Me.CMDEDITRTF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITRTF.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDEDITRTF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITRTF.Location = New System.Drawing.Point(470, 12)
        Me.CMDEDITRTF.Name = "CMDEDITRTF"
        Me.CMDEDITRTF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITRTF.Size = New System.Drawing.Size(400, 27)
        Me.CMDEDITRTF.TabIndex = 63
        Me.CMDEDITRTF.Text = "Editar Cabeçalho e Rodapé .RTF - LibreOffice"
        Me.CMDEDITRTF.UseVisualStyleBackColor = False
        '
        'FormMEMORIAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.ClientSize = New System.Drawing.Size(882, 757)
        Me.Controls.Add(Me.CMDEDITRTF)
        Me.Controls.Add(Me.CMDEDITDOC)
        Me.Controls.Add(Me.GRBOX1)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.GRBOX_GERAL)
        Me.Controls.Add(Me.LicenseLabel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TXTSITUACAO)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.GRBOX2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GRBOX3)
        Me.Controls.Add(Me.GRBOX4)
        Me.Controls.Add(Me.ComboBox33)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label14)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(900, 796)
        Me.Name = "FormMEMORIAL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MEMORIAL DE LOTE URBANO"
        Me.TopMost = True
        Me.GRBOX_GERAL.ResumeLayout(False)
        Me.GRBOX_GERAL.PerformLayout()
        Me.GRBOX2.ResumeLayout(False)
        Me.GRBOX2.PerformLayout()
        Me.GRBOX3.ResumeLayout(False)
        Me.GRBOX3.PerformLayout()
        Me.GRBOX4.ResumeLayout(False)
        Me.GRBOX1.ResumeLayout(False)
        Me.GRBOX1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
