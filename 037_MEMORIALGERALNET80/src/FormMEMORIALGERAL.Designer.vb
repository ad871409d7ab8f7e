Partial Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  Não o modifique
    'usando o editor de códigos.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMEMORIALGERAL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMDEDITAR = New System.Windows.Forms.Button()
        Me.CMDATUALDES = New System.Windows.Forms.Button()
        Me.CMDIAG = New System.Windows.Forms.Button()
        Me.GRBOX_GERAL = New System.Windows.Forms.GroupBox()
        Me.TXT10 = New System.Windows.Forms.TextBox()
        Me.LBL10 = New System.Windows.Forms.Label()
        Me.TXT09 = New System.Windows.Forms.TextBox()
        Me.LBL09 = New System.Windows.Forms.Label()
        Me.TXT06 = New System.Windows.Forms.TextBox()
        Me.LBL18 = New System.Windows.Forms.Label()
        Me.TXT18 = New System.Windows.Forms.TextBox()
        Me.LBL17 = New System.Windows.Forms.Label()
        Me.TXT17 = New System.Windows.Forms.TextBox()
        Me.LBL16 = New System.Windows.Forms.Label()
        Me.TXT16 = New System.Windows.Forms.TextBox()
        Me.LBL15 = New System.Windows.Forms.Label()
        Me.TXT15 = New System.Windows.Forms.TextBox()
        Me.TXT08 = New System.Windows.Forms.TextBox()
        Me.LBL08 = New System.Windows.Forms.Label()
        Me.TXT74 = New System.Windows.Forms.TextBox()
        Me.LBL74 = New System.Windows.Forms.Label()
        Me.TXTCREA = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TXTTITULO = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TXTRESPONSAVEL = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LBL02 = New System.Windows.Forms.Label()
        Me.TXT02 = New System.Windows.Forms.TextBox()
        Me.TXT03 = New System.Windows.Forms.TextBox()
        Me.LBL03 = New System.Windows.Forms.Label()
        Me.TXT04 = New System.Windows.Forms.TextBox()
        Me.LBL04 = New System.Windows.Forms.Label()
        Me.TXT05 = New System.Windows.Forms.TextBox()
        Me.LBL05 = New System.Windows.Forms.Label()
        Me.TXT07 = New System.Windows.Forms.TextBox()
        Me.LBL07 = New System.Windows.Forms.Label()
        Me.LBL06 = New System.Windows.Forms.Label()
        Me.GRBOX2 = New System.Windows.Forms.GroupBox()
        Me.TXT11 = New System.Windows.Forms.TextBox()
        Me.LBL11 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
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
        Me.LBPONTOS = New System.Windows.Forms.ListBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TXTCOORDZ = New System.Windows.Forms.TextBox()
        Me.TXTPONTO = New System.Windows.Forms.TextBox()
        Me.TXTCONFRONTANTE = New System.Windows.Forms.TextBox()
        Me.TXTSITUACAO = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox33 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GRBOX4 = New System.Windows.Forms.GroupBox()
        Me.CMDEXPORTARPONTOS = New System.Windows.Forms.Button()
        Me.CMDIMPORTARPONTOS = New System.Windows.Forms.Button()
        Me.CMDVIDEOAULAS = New System.Windows.Forms.Button()
        Me.CMDGERARMEMORIALRTF = New System.Windows.Forms.Button()
        Me.CMDNOVODADOS = New System.Windows.Forms.Button()
        Me.CMDSAIR = New System.Windows.Forms.Button()
        Me.CMDINSERIRFORMATO = New System.Windows.Forms.Button()
        Me.CMDGERARMEMORIALDOC = New System.Windows.Forms.Button()
        Me.CMDQUADROANALITICO = New System.Windows.Forms.Button()
        Me.CMDSALVARDADOS = New System.Windows.Forms.Button()
        Me.CMDSELECIONARPOLILINHA = New System.Windows.Forms.Button()
        Me.CMDABRIRDADOS = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.LBLVSXIDELIC = New System.Windows.Forms.Label()
        Me.GRBOX1 = New System.Windows.Forms.GroupBox()
        Me.LBL84 = New System.Windows.Forms.Label()
        Me.LBL82 = New System.Windows.Forms.Label()
        Me.LBL83 = New System.Windows.Forms.Label()
        Me.TXT84 = New System.Windows.Forms.TextBox()
        Me.TXT83 = New System.Windows.Forms.TextBox()
        Me.TXT82 = New System.Windows.Forms.TextBox()
        Me.LBL81 = New System.Windows.Forms.Label()
        Me.TXT81 = New System.Windows.Forms.TextBox()
        Me.CMDSELECIONARLIMITES = New System.Windows.Forms.Button()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.CMDEDITDOC = New System.Windows.Forms.Button()
        Me.CMDEDITRTF = New System.Windows.Forms.Button()
        Me.GRBOX_GERAL.SuspendLayout()
        Me.GRBOX2.SuspendLayout()
        Me.GRBOX3.SuspendLayout()
        Me.GRBOX4.SuspendLayout()
        Me.GRBOX1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMDEDITAR
        '
        Me.CMDEDITAR.BackColor = System.Drawing.Color.Gainsboro
        Me.CMDEDITAR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITAR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDEDITAR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITAR.Location = New System.Drawing.Point(9, 10)
        Me.CMDEDITAR.Name = "CMDEDITAR"
        Me.CMDEDITAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITAR.Size = New System.Drawing.Size(157, 35)
        Me.CMDEDITAR.TabIndex = 146
        Me.CMDEDITAR.Text = "EDITAR PONTOS"
        Me.ToolTip1.SetToolTip(Me.CMDEDITAR, "Abre janela para editar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "todos os valores")
        Me.CMDEDITAR.UseVisualStyleBackColor = False
        '
        'CMDATUALDES
        '
        Me.CMDATUALDES.BackColor = System.Drawing.Color.Gainsboro
        Me.CMDATUALDES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDATUALDES.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDATUALDES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDATUALDES.Location = New System.Drawing.Point(186, 10)
        Me.CMDATUALDES.Name = "CMDATUALDES"
        Me.CMDATUALDES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDATUALDES.Size = New System.Drawing.Size(200, 35)
        Me.CMDATUALDES.TabIndex = 152
        Me.CMDATUALDES.Text = "ATUALIZAR DESENHO"
        Me.ToolTip1.SetToolTip(Me.CMDATUALDES, "Atualiza blocos de pontos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "no desenho da poligonal")
        Me.CMDATUALDES.UseVisualStyleBackColor = False
        '
        'CMDIAG
        '
        Me.CMDIAG.BackColor = System.Drawing.Color.Gainsboro
        Me.CMDIAG.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDIAG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDIAG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDIAG.Location = New System.Drawing.Point(398, 10)
        Me.CMDIAG.Name = "CMDIAG"
        Me.CMDIAG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDIAG.Size = New System.Drawing.Size(183, 35)
        Me.CMDIAG.TabIndex = 153
        Me.CMDIAG.Text = "IMPORTA ALTITUDES"
        Me.ToolTip1.SetToolTip(Me.CMDIAG, "Importa Altitudes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "do Google Earth." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CMDIAG.UseVisualStyleBackColor = False
        '
        'GRBOX_GERAL
        '
        Me.GRBOX_GERAL.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX_GERAL.Controls.Add(Me.TXT10)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL10)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT09)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL09)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT06)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL18)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT18)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL17)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT17)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL16)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT16)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL15)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT15)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT08)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL08)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT74)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL74)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTCREA)
        Me.GRBOX_GERAL.Controls.Add(Me.Label7)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTTITULO)
        Me.GRBOX_GERAL.Controls.Add(Me.Label9)
        Me.GRBOX_GERAL.Controls.Add(Me.TXTRESPONSAVEL)
        Me.GRBOX_GERAL.Controls.Add(Me.Label23)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL02)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT02)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT03)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL03)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT04)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL04)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT05)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL05)
        Me.GRBOX_GERAL.Controls.Add(Me.TXT07)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL07)
        Me.GRBOX_GERAL.Controls.Add(Me.LBL06)
        Me.GRBOX_GERAL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX_GERAL.Location = New System.Drawing.Point(17, 85)
        Me.GRBOX_GERAL.Name = "GRBOX_GERAL"
        Me.GRBOX_GERAL.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX_GERAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX_GERAL.Size = New System.Drawing.Size(581, 178)
        Me.GRBOX_GERAL.TabIndex = 1
        Me.GRBOX_GERAL.TabStop = False
        '
        'TXT10
        '
        Me.TXT10.AcceptsReturn = True
        Me.TXT10.BackColor = System.Drawing.SystemColors.Window
        Me.TXT10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT10.Location = New System.Drawing.Point(437, 102)
        Me.TXT10.MaxLength = 0
        Me.TXT10.Name = "TXT10"
        Me.TXT10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT10.Size = New System.Drawing.Size(43, 24)
        Me.TXT10.TabIndex = 44
        '
        'LBL10
        '
        Me.LBL10.BackColor = System.Drawing.SystemColors.Control
        Me.LBL10.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL10.Location = New System.Drawing.Point(435, 88)
        Me.LBL10.Name = "LBL10"
        Me.LBL10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL10.Size = New System.Drawing.Size(45, 16)
        Me.LBL10.TabIndex = 45
        Me.LBL10.Text = "CCIR"
        '
        'TXT09
        '
        Me.TXT09.AcceptsReturn = True
        Me.TXT09.BackColor = System.Drawing.SystemColors.Window
        Me.TXT09.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT09.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT09.Location = New System.Drawing.Point(392, 102)
        Me.TXT09.MaxLength = 0
        Me.TXT09.Name = "TXT09"
        Me.TXT09.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT09.Size = New System.Drawing.Size(43, 24)
        Me.TXT09.TabIndex = 42
        '
        'LBL09
        '
        Me.LBL09.BackColor = System.Drawing.SystemColors.Control
        Me.LBL09.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL09.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL09.Location = New System.Drawing.Point(390, 88)
        Me.LBL09.Name = "LBL09"
        Me.LBL09.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL09.Size = New System.Drawing.Size(45, 16)
        Me.LBL09.TabIndex = 43
        Me.LBL09.Text = "ITR"
        '
        'TXT06
        '
        Me.TXT06.AcceptsReturn = True
        Me.TXT06.BackColor = System.Drawing.SystemColors.Window
        Me.TXT06.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT06.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT06.Location = New System.Drawing.Point(298, 102)
        Me.TXT06.MaxLength = 0
        Me.TXT06.Name = "TXT06"
        Me.TXT06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT06.Size = New System.Drawing.Size(88, 24)
        Me.TXT06.TabIndex = 12
        '
        'LBL18
        '
        Me.LBL18.BackColor = System.Drawing.SystemColors.Control
        Me.LBL18.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL18.Location = New System.Drawing.Point(437, 8)
        Me.LBL18.Name = "LBL18"
        Me.LBL18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL18.Size = New System.Drawing.Size(48, 16)
        Me.LBL18.TabIndex = 39
        Me.LBL18.Text = "Lote"
        '
        'TXT18
        '
        Me.TXT18.AcceptsReturn = True
        Me.TXT18.BackColor = System.Drawing.SystemColors.Window
        Me.TXT18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT18.Location = New System.Drawing.Point(437, 25)
        Me.TXT18.MaxLength = 0
        Me.TXT18.Name = "TXT18"
        Me.TXT18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT18.Size = New System.Drawing.Size(46, 24)
        Me.TXT18.TabIndex = 6
        '
        'LBL17
        '
        Me.LBL17.BackColor = System.Drawing.SystemColors.Control
        Me.LBL17.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL17.Location = New System.Drawing.Point(352, 8)
        Me.LBL17.Name = "LBL17"
        Me.LBL17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL17.Size = New System.Drawing.Size(79, 16)
        Me.LBL17.TabIndex = 37
        Me.LBL17.Text = "Segmento"
        '
        'TXT17
        '
        Me.TXT17.AcceptsReturn = True
        Me.TXT17.BackColor = System.Drawing.SystemColors.Window
        Me.TXT17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT17.Location = New System.Drawing.Point(352, 25)
        Me.TXT17.MaxLength = 0
        Me.TXT17.Name = "TXT17"
        Me.TXT17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT17.Size = New System.Drawing.Size(74, 24)
        Me.TXT17.TabIndex = 5
        '
        'LBL16
        '
        Me.LBL16.BackColor = System.Drawing.SystemColors.Control
        Me.LBL16.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL16.Location = New System.Drawing.Point(237, 8)
        Me.LBL16.Name = "LBL16"
        Me.LBL16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL16.Size = New System.Drawing.Size(74, 16)
        Me.LBL16.TabIndex = 35
        Me.LBL16.Text = "SubTrecho"
        '
        'TXT16
        '
        Me.TXT16.AcceptsReturn = True
        Me.TXT16.BackColor = System.Drawing.SystemColors.Window
        Me.TXT16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT16.Location = New System.Drawing.Point(240, 25)
        Me.TXT16.MaxLength = 0
        Me.TXT16.Name = "TXT16"
        Me.TXT16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT16.Size = New System.Drawing.Size(106, 24)
        Me.TXT16.TabIndex = 4
        '
        'LBL15
        '
        Me.LBL15.BackColor = System.Drawing.SystemColors.Control
        Me.LBL15.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL15.Location = New System.Drawing.Point(119, 8)
        Me.LBL15.Name = "LBL15"
        Me.LBL15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL15.Size = New System.Drawing.Size(112, 16)
        Me.LBL15.TabIndex = 33
        Me.LBL15.Text = "Trecho"
        '
        'TXT15
        '
        Me.TXT15.AcceptsReturn = True
        Me.TXT15.BackColor = System.Drawing.SystemColors.Window
        Me.TXT15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT15.Location = New System.Drawing.Point(119, 25)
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
        'LBL08
        '
        Me.LBL08.BackColor = System.Drawing.SystemColors.Control
        Me.LBL08.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL08.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL08.Location = New System.Drawing.Point(298, 50)
        Me.LBL08.Name = "LBL08"
        Me.LBL08.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL08.Size = New System.Drawing.Size(152, 16)
        Me.LBL08.TabIndex = 31
        Me.LBL08.Text = "CPF/CNPJ"
        '
        'TXT74
        '
        Me.TXT74.AcceptsReturn = True
        Me.TXT74.BackColor = System.Drawing.SystemColors.Window
        Me.TXT74.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT74.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT74.Location = New System.Drawing.Point(392, 148)
        Me.TXT74.MaxLength = 0
        Me.TXT74.Name = "TXT74"
        Me.TXT74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT74.Size = New System.Drawing.Size(89, 24)
        Me.TXT74.TabIndex = 16
        '
        'LBL74
        '
        Me.LBL74.BackColor = System.Drawing.SystemColors.Control
        Me.LBL74.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL74.Location = New System.Drawing.Point(391, 128)
        Me.LBL74.Name = "LBL74"
        Me.LBL74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL74.Size = New System.Drawing.Size(67, 16)
        Me.LBL74.TabIndex = 29
        Me.LBL74.Text = "Local:"
        '
        'TXTCREA
        '
        Me.TXTCREA.AcceptsReturn = True
        Me.TXTCREA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCREA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCREA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCREA.Location = New System.Drawing.Point(294, 148)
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
        Me.Label7.Location = New System.Drawing.Point(291, 128)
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
        Me.TXTTITULO.Location = New System.Drawing.Point(160, 148)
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
        Me.Label9.Location = New System.Drawing.Point(162, 128)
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
        Me.TXTRESPONSAVEL.Location = New System.Drawing.Point(9, 148)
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
        Me.Label23.Location = New System.Drawing.Point(11, 128)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(150, 16)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "Responsável Técnico:"
        '
        'LBL02
        '
        Me.LBL02.BackColor = System.Drawing.SystemColors.Control
        Me.LBL02.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL02.Location = New System.Drawing.Point(10, 8)
        Me.LBL02.Name = "LBL02"
        Me.LBL02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL02.Size = New System.Drawing.Size(103, 16)
        Me.LBL02.TabIndex = 8
        Me.LBL02.Text = "Imovel"
        '
        'TXT02
        '
        Me.TXT02.AcceptsReturn = True
        Me.TXT02.BackColor = System.Drawing.SystemColors.Window
        Me.TXT02.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT02.Location = New System.Drawing.Point(10, 25)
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
        Me.TXT03.Size = New System.Drawing.Size(280, 24)
        Me.TXT03.TabIndex = 7
        '
        'LBL03
        '
        Me.LBL03.BackColor = System.Drawing.SystemColors.Control
        Me.LBL03.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL03.Location = New System.Drawing.Point(10, 50)
        Me.LBL03.Name = "LBL03"
        Me.LBL03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL03.Size = New System.Drawing.Size(152, 16)
        Me.LBL03.TabIndex = 9
        Me.LBL03.Text = "Proprietario"
        '
        'TXT04
        '
        Me.TXT04.AcceptsReturn = True
        Me.TXT04.BackColor = System.Drawing.SystemColors.Window
        Me.TXT04.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT04.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT04.Location = New System.Drawing.Point(10, 102)
        Me.TXT04.MaxLength = 0
        Me.TXT04.Name = "TXT04"
        Me.TXT04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT04.Size = New System.Drawing.Size(144, 24)
        Me.TXT04.TabIndex = 9
        '
        'LBL04
        '
        Me.LBL04.BackColor = System.Drawing.SystemColors.Control
        Me.LBL04.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL04.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL04.Location = New System.Drawing.Point(10, 88)
        Me.LBL04.Name = "LBL04"
        Me.LBL04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL04.Size = New System.Drawing.Size(144, 16)
        Me.LBL04.TabIndex = 10
        Me.LBL04.Text = "Municipio"
        '
        'TXT05
        '
        Me.TXT05.AcceptsReturn = True
        Me.TXT05.BackColor = System.Drawing.SystemColors.Window
        Me.TXT05.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT05.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT05.Location = New System.Drawing.Point(160, 102)
        Me.TXT05.MaxLength = 0
        Me.TXT05.Name = "TXT05"
        Me.TXT05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT05.Size = New System.Drawing.Size(40, 24)
        Me.TXT05.TabIndex = 10
        '
        'LBL05
        '
        Me.LBL05.BackColor = System.Drawing.SystemColors.Control
        Me.LBL05.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL05.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL05.Location = New System.Drawing.Point(159, 88)
        Me.LBL05.Name = "LBL05"
        Me.LBL05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL05.Size = New System.Drawing.Size(40, 16)
        Me.LBL05.TabIndex = 11
        Me.LBL05.Text = "Estado"
        '
        'TXT07
        '
        Me.TXT07.AcceptsReturn = True
        Me.TXT07.BackColor = System.Drawing.SystemColors.Window
        Me.TXT07.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT07.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT07.Location = New System.Drawing.Point(206, 102)
        Me.TXT07.MaxLength = 0
        Me.TXT07.Name = "TXT07"
        Me.TXT07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT07.Size = New System.Drawing.Size(84, 24)
        Me.TXT07.TabIndex = 11
        '
        'LBL07
        '
        Me.LBL07.BackColor = System.Drawing.SystemColors.Control
        Me.LBL07.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL07.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL07.Location = New System.Drawing.Point(206, 88)
        Me.LBL07.Name = "LBL07"
        Me.LBL07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL07.Size = New System.Drawing.Size(72, 16)
        Me.LBL07.TabIndex = 13
        Me.LBL07.Text = "Matricula"
        '
        'LBL06
        '
        Me.LBL06.BackColor = System.Drawing.SystemColors.Control
        Me.LBL06.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL06.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL06.Location = New System.Drawing.Point(300, 88)
        Me.LBL06.Name = "LBL06"
        Me.LBL06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL06.Size = New System.Drawing.Size(120, 16)
        Me.LBL06.TabIndex = 41
        Me.LBL06.Text = "Comarca"
        '
        'GRBOX2
        '
        Me.GRBOX2.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX2.Controls.Add(Me.TXT11)
        Me.GRBOX2.Controls.Add(Me.LBL11)
        Me.GRBOX2.Controls.Add(Me.Label28)
        Me.GRBOX2.Controls.Add(Me.ComboBox14)
        Me.GRBOX2.Controls.Add(Me.Label27)
        Me.GRBOX2.Controls.Add(Me.ComboBox12)
        Me.GRBOX2.Controls.Add(Me.Label21)
        Me.GRBOX2.Controls.Add(Me.ComboBox11)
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
        Me.GRBOX2.Location = New System.Drawing.Point(604, 85)
        Me.GRBOX2.Name = "GRBOX2"
        Me.GRBOX2.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX2.Size = New System.Drawing.Size(307, 279)
        Me.GRBOX2.TabIndex = 2
        Me.GRBOX2.TabStop = False
        '
        'TXT11
        '
        Me.TXT11.Location = New System.Drawing.Point(134, 26)
        Me.TXT11.Name = "TXT11"
        Me.TXT11.Size = New System.Drawing.Size(112, 24)
        Me.TXT11.TabIndex = 65
        '
        'LBL11
        '
        Me.LBL11.BackColor = System.Drawing.SystemColors.Control
        Me.LBL11.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL11.Location = New System.Drawing.Point(134, 7)
        Me.LBL11.Name = "LBL11"
        Me.LBL11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL11.Size = New System.Drawing.Size(116, 16)
        Me.LBL11.TabIndex = 48
        Me.LBL11.Text = "Fator KR Red."
        Me.LBL11.Visible = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Technic", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(177, 153)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(57, 12)
        Me.Label28.TabIndex = 45
        Me.Label28.Text = "NCD Geo"
        '
        'ComboBox14
        '
        Me.ComboBox14.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox14.Location = New System.Drawing.Point(177, 170)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox14.Size = New System.Drawing.Size(50, 27)
        Me.ComboBox14.TabIndex = 46
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(6, 206)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(66, 16)
        Me.Label27.TabIndex = 44
        Me.Label27.Text = "Fonte Texto"
        '
        'ComboBox12
        '
        Me.ComboBox12.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox12.Location = New System.Drawing.Point(74, 206)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox12.Size = New System.Drawing.Size(115, 25)
        Me.ComboBox12.TabIndex = 43
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Technic", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(6, 153)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(55, 12)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "NCD Azm"
        '
        'ComboBox11
        '
        Me.ComboBox11.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox11.Location = New System.Drawing.Point(6, 170)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox11.Size = New System.Drawing.Size(50, 27)
        Me.ComboBox11.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(93, 72)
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
        Me.ComboBox3.Location = New System.Drawing.Point(140, 72)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(50, 27)
        Me.ComboBox3.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 53)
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
        Me.Label24.Location = New System.Drawing.Point(36, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(64, 16)
        Me.Label24.TabIndex = 35
        Me.Label24.Text = "DATUM"
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(6, 25)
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
        Me.ComboBox4.Location = New System.Drawing.Point(6, 71)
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
        Me.Label4.Location = New System.Drawing.Point(137, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 16)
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
        Me.TXT44.Location = New System.Drawing.Point(155, 250)
        Me.TXT44.MaxLength = 0
        Me.TXT44.Name = "TXT44"
        Me.TXT44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT44.Size = New System.Drawing.Size(65, 24)
        Me.TXT44.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(156, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(90, 16)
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
        Me.TXT43.Location = New System.Drawing.Point(6, 250)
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
        Me.Label1.Location = New System.Drawing.Point(18, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(106, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Area (ha) / (m²)"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Technic", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(61, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(55, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "NCD Dist"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Technic", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(121, 153)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(57, 12)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "NCD Coor"
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox8.Location = New System.Drawing.Point(64, 170)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox8.Size = New System.Drawing.Size(50, 27)
        Me.ComboBox8.TabIndex = 23
        '
        'ComboBox9
        '
        Me.ComboBox9.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox9.Location = New System.Drawing.Point(121, 170)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox9.Size = New System.Drawing.Size(50, 27)
        Me.ComboBox9.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(3, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(72, 19)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Escala=> 1:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(118, 98)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(60, 18)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Formato"
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(6, 119)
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
        Me.ComboBox6.Location = New System.Drawing.Point(118, 120)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(72, 27)
        Me.ComboBox6.TabIndex = 22
        '
        'GRBOX3
        '
        Me.GRBOX3.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX3.Controls.Add(Me.CMDIAG)
        Me.GRBOX3.Controls.Add(Me.CMDATUALDES)
        Me.GRBOX3.Controls.Add(Me.CMDEDITAR)
        Me.GRBOX3.Controls.Add(Me.LBPONTOS)
        Me.GRBOX3.Controls.Add(Me.Label22)
        Me.GRBOX3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRBOX3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX3.Location = New System.Drawing.Point(17, 370)
        Me.GRBOX3.Name = "GRBOX3"
        Me.GRBOX3.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX3.Size = New System.Drawing.Size(894, 266)
        Me.GRBOX3.TabIndex = 3
        Me.GRBOX3.TabStop = False
        '
        'LBPONTOS
        '
        Me.LBPONTOS.AllowDrop = True
        Me.LBPONTOS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LBPONTOS.BackColor = System.Drawing.SystemColors.Window
        Me.LBPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBPONTOS.Font = New System.Drawing.Font("Lucida Console", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBPONTOS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBPONTOS.Location = New System.Drawing.Point(9, 77)
        Me.LBPONTOS.Name = "LBPONTOS"
        Me.LBPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBPONTOS.Size = New System.Drawing.Size(875, 186)
        Me.LBPONTOS.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(11, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(873, 26)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Vertice     Ponto    Distancia     Azimute     E=Coord X     N=Coord Y    H=Coord Z    Confrontante............................................"
        '
        'TXTCOORDZ
        '
        Me.TXTCOORDZ.AcceptsReturn = True
        Me.TXTCOORDZ.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCOORDZ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCOORDZ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCOORDZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCOORDZ.Location = New System.Drawing.Point(1113, 642)
        Me.TXTCOORDZ.MaxLength = 11
        Me.TXTCOORDZ.Name = "TXTCOORDZ"
        Me.TXTCOORDZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCOORDZ.Size = New System.Drawing.Size(83, 24)
        Me.TXTCOORDZ.TabIndex = 38
        '
        'TXTPONTO
        '
        Me.TXTPONTO.AcceptsReturn = True
        Me.TXTPONTO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTPONTO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTPONTO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTPONTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTPONTO.Location = New System.Drawing.Point(1113, 675)
        Me.TXTPONTO.MaxLength = 11
        Me.TXTPONTO.Name = "TXTPONTO"
        Me.TXTPONTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTPONTO.Size = New System.Drawing.Size(94, 24)
        Me.TXTPONTO.TabIndex = 34
        '
        'TXTCONFRONTANTE
        '
        Me.TXTCONFRONTANTE.AcceptsReturn = True
        Me.TXTCONFRONTANTE.AllowDrop = True
        Me.TXTCONFRONTANTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TXTCONFRONTANTE.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCONFRONTANTE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCONFRONTANTE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCONFRONTANTE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCONFRONTANTE.Location = New System.Drawing.Point(1116, 590)
        Me.TXTCONFRONTANTE.MaxLength = 0
        Me.TXTCONFRONTANTE.Name = "TXTCONFRONTANTE"
        Me.TXTCONFRONTANTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCONFRONTANTE.Size = New System.Drawing.Size(0, 24)
        Me.TXTCONFRONTANTE.TabIndex = 36
        '
        'TXTSITUACAO
        '
        Me.TXTSITUACAO.AcceptsReturn = True
        Me.TXTSITUACAO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTSITUACAO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTSITUACAO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTSITUACAO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTSITUACAO.Location = New System.Drawing.Point(1113, 511)
        Me.TXTSITUACAO.MaxLength = 0
        Me.TXTSITUACAO.Name = "TXTSITUACAO"
        Me.TXTSITUACAO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTSITUACAO.Size = New System.Drawing.Size(107, 24)
        Me.TXTSITUACAO.TabIndex = 35
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(1113, 487)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(107, 25)
        Me.ComboBox2.TabIndex = 32
        '
        'ComboBox33
        '
        Me.ComboBox33.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox33.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox33.Location = New System.Drawing.Point(1113, 546)
        Me.ComboBox33.Name = "ComboBox33"
        Me.ComboBox33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox33.Size = New System.Drawing.Size(107, 25)
        Me.ComboBox33.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(1113, 433)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(64, 12)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Ponto"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(1113, 473)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(64, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Situação"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(1113, 532)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(96, 12)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Confrontante"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(1113, 447)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(80, 25)
        Me.ComboBox1.TabIndex = 31
        '
        'GRBOX4
        '
        Me.GRBOX4.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX4.Controls.Add(Me.CMDEXPORTARPONTOS)
        Me.GRBOX4.Controls.Add(Me.CMDIMPORTARPONTOS)
        Me.GRBOX4.Controls.Add(Me.CMDVIDEOAULAS)
        Me.GRBOX4.Controls.Add(Me.CMDGERARMEMORIALRTF)
        Me.GRBOX4.Controls.Add(Me.CMDNOVODADOS)
        Me.GRBOX4.Controls.Add(Me.CMDSAIR)
        Me.GRBOX4.Controls.Add(Me.CMDINSERIRFORMATO)
        Me.GRBOX4.Controls.Add(Me.CMDGERARMEMORIALDOC)
        Me.GRBOX4.Controls.Add(Me.CMDQUADROANALITICO)
        Me.GRBOX4.Controls.Add(Me.CMDSALVARDADOS)
        Me.GRBOX4.Controls.Add(Me.CMDSELECIONARPOLILINHA)
        Me.GRBOX4.Controls.Add(Me.CMDABRIRDADOS)
        Me.GRBOX4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX4.Location = New System.Drawing.Point(17, 642)
        Me.GRBOX4.Name = "GRBOX4"
        Me.GRBOX4.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX4.Size = New System.Drawing.Size(894, 116)
        Me.GRBOX4.TabIndex = 0
        Me.GRBOX4.TabStop = False
        '
        'CMDEXPORTARPONTOS
        '
        Me.CMDEXPORTARPONTOS.BackColor = System.Drawing.Color.LightGray
        Me.CMDEXPORTARPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEXPORTARPONTOS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDEXPORTARPONTOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEXPORTARPONTOS.Location = New System.Drawing.Point(300, 62)
        Me.CMDEXPORTARPONTOS.Name = "CMDEXPORTARPONTOS"
        Me.CMDEXPORTARPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEXPORTARPONTOS.Size = New System.Drawing.Size(130, 50)
        Me.CMDEXPORTARPONTOS.TabIndex = 54
        Me.CMDEXPORTARPONTOS.Text = "EXPORTAR PONTOS"
        Me.CMDEXPORTARPONTOS.UseVisualStyleBackColor = False
        '
        'CMDIMPORTARPONTOS
        '
        Me.CMDIMPORTARPONTOS.BackColor = System.Drawing.Color.LightGray
        Me.CMDIMPORTARPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDIMPORTARPONTOS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDIMPORTARPONTOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDIMPORTARPONTOS.Location = New System.Drawing.Point(300, 6)
        Me.CMDIMPORTARPONTOS.Name = "CMDIMPORTARPONTOS"
        Me.CMDIMPORTARPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDIMPORTARPONTOS.Size = New System.Drawing.Size(130, 50)
        Me.CMDIMPORTARPONTOS.TabIndex = 53
        Me.CMDIMPORTARPONTOS.Text = "IMPORTAR PONTOS"
        Me.CMDIMPORTARPONTOS.UseVisualStyleBackColor = False
        '
        'CMDVIDEOAULAS
        '
        Me.CMDVIDEOAULAS.BackColor = System.Drawing.Color.LightGray
        Me.CMDVIDEOAULAS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDVIDEOAULAS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDVIDEOAULAS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDVIDEOAULAS.Location = New System.Drawing.Point(746, 6)
        Me.CMDVIDEOAULAS.Name = "CMDVIDEOAULAS"
        Me.CMDVIDEOAULAS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDVIDEOAULAS.Size = New System.Drawing.Size(138, 50)
        Me.CMDVIDEOAULAS.TabIndex = 52
        Me.CMDVIDEOAULAS.Text = "VIDEO " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AULAS (3) >"
        Me.CMDVIDEOAULAS.UseVisualStyleBackColor = False
        '
        'CMDGERARMEMORIALRTF
        '
        Me.CMDGERARMEMORIALRTF.BackColor = System.Drawing.Color.LightGray
        Me.CMDGERARMEMORIALRTF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALRTF.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDGERARMEMORIALRTF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALRTF.Location = New System.Drawing.Point(589, 59)
        Me.CMDGERARMEMORIALRTF.Name = "CMDGERARMEMORIALRTF"
        Me.CMDGERARMEMORIALRTF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALRTF.Size = New System.Drawing.Size(150, 50)
        Me.CMDGERARMEMORIALRTF.TabIndex = 51
        Me.CMDGERARMEMORIALRTF.Text = "MEMORIAL RTF " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LibreOffice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CMDGERARMEMORIALRTF.UseVisualStyleBackColor = False
        '
        'CMDNOVODADOS
        '
        Me.CMDNOVODADOS.BackColor = System.Drawing.Color.LightGray
        Me.CMDNOVODADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDNOVODADOS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDNOVODADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDNOVODADOS.Location = New System.Drawing.Point(6, 7)
        Me.CMDNOVODADOS.Name = "CMDNOVODADOS"
        Me.CMDNOVODADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDNOVODADOS.Size = New System.Drawing.Size(130, 50)
        Me.CMDNOVODADOS.TabIndex = 41
        Me.CMDNOVODADOS.Text = "NOVOS " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DADOS"
        Me.CMDNOVODADOS.UseVisualStyleBackColor = False
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.Color.LightGray
        Me.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSAIR.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(746, 59)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(138, 50)
        Me.CMDSAIR.TabIndex = 50
        Me.CMDSAIR.Text = "SAIR"
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'CMDINSERIRFORMATO
        '
        Me.CMDINSERIRFORMATO.BackColor = System.Drawing.Color.LightGray
        Me.CMDINSERIRFORMATO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDINSERIRFORMATO.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDINSERIRFORMATO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDINSERIRFORMATO.Location = New System.Drawing.Point(445, 7)
        Me.CMDINSERIRFORMATO.Name = "CMDINSERIRFORMATO"
        Me.CMDINSERIRFORMATO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDINSERIRFORMATO.Size = New System.Drawing.Size(130, 50)
        Me.CMDINSERIRFORMATO.TabIndex = 45
        Me.CMDINSERIRFORMATO.Text = "INSERIR FORMATO"
        Me.CMDINSERIRFORMATO.UseVisualStyleBackColor = False
        '
        'CMDGERARMEMORIALDOC
        '
        Me.CMDGERARMEMORIALDOC.BackColor = System.Drawing.Color.LightGray
        Me.CMDGERARMEMORIALDOC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALDOC.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDGERARMEMORIALDOC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALDOC.Location = New System.Drawing.Point(589, 7)
        Me.CMDGERARMEMORIALDOC.Name = "CMDGERARMEMORIALDOC"
        Me.CMDGERARMEMORIALDOC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALDOC.Size = New System.Drawing.Size(150, 50)
        Me.CMDGERARMEMORIALDOC.TabIndex = 47
        Me.CMDGERARMEMORIALDOC.Text = "MEMORIAL DOC " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MSOoffice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CMDGERARMEMORIALDOC.UseVisualStyleBackColor = False
        '
        'CMDQUADROANALITICO
        '
        Me.CMDQUADROANALITICO.BackColor = System.Drawing.Color.LightGray
        Me.CMDQUADROANALITICO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDQUADROANALITICO.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDQUADROANALITICO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDQUADROANALITICO.Location = New System.Drawing.Point(445, 59)
        Me.CMDQUADROANALITICO.Name = "CMDQUADROANALITICO"
        Me.CMDQUADROANALITICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDQUADROANALITICO.Size = New System.Drawing.Size(130, 50)
        Me.CMDQUADROANALITICO.TabIndex = 46
        Me.CMDQUADROANALITICO.Text = "QUADRO ANALITICO"
        Me.CMDQUADROANALITICO.UseVisualStyleBackColor = False
        '
        'CMDSALVARDADOS
        '
        Me.CMDSALVARDADOS.BackColor = System.Drawing.Color.LightGray
        Me.CMDSALVARDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSALVARDADOS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDSALVARDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSALVARDADOS.Location = New System.Drawing.Point(159, 63)
        Me.CMDSALVARDADOS.Name = "CMDSALVARDADOS"
        Me.CMDSALVARDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSALVARDADOS.Size = New System.Drawing.Size(130, 50)
        Me.CMDSALVARDADOS.TabIndex = 44
        Me.CMDSALVARDADOS.Text = "SALVAR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DADOS"
        Me.CMDSALVARDADOS.UseVisualStyleBackColor = False
        '
        'CMDSELECIONARPOLILINHA
        '
        Me.CMDSELECIONARPOLILINHA.BackColor = System.Drawing.Color.LightGray
        Me.CMDSELECIONARPOLILINHA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONARPOLILINHA.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDSELECIONARPOLILINHA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONARPOLILINHA.Location = New System.Drawing.Point(159, 7)
        Me.CMDSELECIONARPOLILINHA.Name = "CMDSELECIONARPOLILINHA"
        Me.CMDSELECIONARPOLILINHA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONARPOLILINHA.Size = New System.Drawing.Size(130, 50)
        Me.CMDSELECIONARPOLILINHA.TabIndex = 43
        Me.CMDSELECIONARPOLILINHA.Text = "SELECIONAR POLILINHA"
        Me.CMDSELECIONARPOLILINHA.UseVisualStyleBackColor = False
        '
        'CMDABRIRDADOS
        '
        Me.CMDABRIRDADOS.BackColor = System.Drawing.Color.LightGray
        Me.CMDABRIRDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDABRIRDADOS.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDABRIRDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDABRIRDADOS.Location = New System.Drawing.Point(6, 63)
        Me.CMDABRIRDADOS.Name = "CMDABRIRDADOS"
        Me.CMDABRIRDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDABRIRDADOS.Size = New System.Drawing.Size(130, 50)
        Me.CMDABRIRDADOS.TabIndex = 42
        Me.CMDABRIRDADOS.Text = "ABRIR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DADOS"
        Me.CMDABRIRDADOS.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LBLVSXIDELIC
        '
        Me.LBLVSXIDELIC.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LBLVSXIDELIC.AutoSize = True
        Me.LBLVSXIDELIC.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLVSXIDELIC.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBLVSXIDELIC.Location = New System.Drawing.Point(124, 546)
        Me.LBLVSXIDELIC.Name = "LBLVSXIDELIC"
        Me.LBLVSXIDELIC.Size = New System.Drawing.Size(0, 21)
        Me.LBLVSXIDELIC.TabIndex = 4
        Me.LBLVSXIDELIC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GRBOX1
        '
        Me.GRBOX1.BackColor = System.Drawing.SystemColors.Control
        Me.GRBOX1.Controls.Add(Me.LBL84)
        Me.GRBOX1.Controls.Add(Me.LBL82)
        Me.GRBOX1.Controls.Add(Me.LBL83)
        Me.GRBOX1.Controls.Add(Me.TXT84)
        Me.GRBOX1.Controls.Add(Me.TXT83)
        Me.GRBOX1.Controls.Add(Me.TXT82)
        Me.GRBOX1.Controls.Add(Me.LBL81)
        Me.GRBOX1.Controls.Add(Me.TXT81)
        Me.GRBOX1.Controls.Add(Me.CMDSELECIONARLIMITES)
        Me.GRBOX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GRBOX1.Location = New System.Drawing.Point(17, 269)
        Me.GRBOX1.Name = "GRBOX1"
        Me.GRBOX1.Padding = New System.Windows.Forms.Padding(0)
        Me.GRBOX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GRBOX1.Size = New System.Drawing.Size(581, 95)
        Me.GRBOX1.TabIndex = 60
        Me.GRBOX1.TabStop = False
        '
        'LBL84
        '
        Me.LBL84.BackColor = System.Drawing.SystemColors.Control
        Me.LBL84.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL84.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL84.Location = New System.Drawing.Point(141, 75)
        Me.LBL84.Name = "LBL84"
        Me.LBL84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL84.Size = New System.Drawing.Size(53, 16)
        Me.LBL84.TabIndex = 68
        Me.LBL84.Text = "OESTE:"
        '
        'LBL82
        '
        Me.LBL82.BackColor = System.Drawing.SystemColors.Control
        Me.LBL82.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL82.Location = New System.Drawing.Point(141, 32)
        Me.LBL82.Name = "LBL82"
        Me.LBL82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL82.Size = New System.Drawing.Size(53, 16)
        Me.LBL82.TabIndex = 64
        Me.LBL82.Text = "     SUL:"
        '
        'LBL83
        '
        Me.LBL83.BackColor = System.Drawing.SystemColors.Control
        Me.LBL83.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL83.Location = New System.Drawing.Point(141, 54)
        Me.LBL83.Name = "LBL83"
        Me.LBL83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL83.Size = New System.Drawing.Size(53, 16)
        Me.LBL83.TabIndex = 67
        Me.LBL83.Text = "   ESTE:"
        '
        'TXT84
        '
        Me.TXT84.AcceptsReturn = True
        Me.TXT84.BackColor = System.Drawing.SystemColors.Window
        Me.TXT84.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT84.Enabled = False
        Me.TXT84.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT84.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT84.Location = New System.Drawing.Point(199, 74)
        Me.TXT84.MaxLength = 0
        Me.TXT84.Name = "TXT84"
        Me.TXT84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT84.Size = New System.Drawing.Size(314, 20)
        Me.TXT84.TabIndex = 66
        '
        'TXT83
        '
        Me.TXT83.AcceptsReturn = True
        Me.TXT83.BackColor = System.Drawing.SystemColors.Window
        Me.TXT83.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT83.Enabled = False
        Me.TXT83.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT83.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT83.Location = New System.Drawing.Point(199, 53)
        Me.TXT83.MaxLength = 0
        Me.TXT83.Name = "TXT83"
        Me.TXT83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT83.Size = New System.Drawing.Size(314, 20)
        Me.TXT83.TabIndex = 65
        '
        'TXT82
        '
        Me.TXT82.AcceptsReturn = True
        Me.TXT82.BackColor = System.Drawing.SystemColors.Window
        Me.TXT82.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT82.Enabled = False
        Me.TXT82.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT82.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT82.Location = New System.Drawing.Point(199, 30)
        Me.TXT82.MaxLength = 0
        Me.TXT82.Name = "TXT82"
        Me.TXT82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT82.Size = New System.Drawing.Size(314, 20)
        Me.TXT82.TabIndex = 63
        '
        'LBL81
        '
        Me.LBL81.BackColor = System.Drawing.SystemColors.Control
        Me.LBL81.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL81.Location = New System.Drawing.Point(141, 15)
        Me.LBL81.Name = "LBL81"
        Me.LBL81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL81.Size = New System.Drawing.Size(53, 16)
        Me.LBL81.TabIndex = 62
        Me.LBL81.Text = "NORTE:"
        '
        'TXT81
        '
        Me.TXT81.AcceptsReturn = True
        Me.TXT81.BackColor = System.Drawing.SystemColors.Window
        Me.TXT81.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT81.Enabled = False
        Me.TXT81.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT81.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT81.Location = New System.Drawing.Point(199, 9)
        Me.TXT81.MaxLength = 0
        Me.TXT81.Name = "TXT81"
        Me.TXT81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT81.Size = New System.Drawing.Size(314, 20)
        Me.TXT81.TabIndex = 61
        '
        'CMDSELECIONARLIMITES
        '
        Me.CMDSELECIONARLIMITES.BackColor = System.Drawing.SystemColors.Control
        Me.CMDSELECIONARLIMITES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONARLIMITES.Enabled = False
        Me.CMDSELECIONARLIMITES.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONARLIMITES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONARLIMITES.Location = New System.Drawing.Point(11, 22)
        Me.CMDSELECIONARLIMITES.Name = "CMDSELECIONARLIMITES"
        Me.CMDSELECIONARLIMITES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONARLIMITES.Size = New System.Drawing.Size(102, 58)
        Me.CMDSELECIONARLIMITES.TabIndex = 60
        Me.CMDSELECIONARLIMITES.Text = "SELECIONAR LIMITES"
        Me.CMDSELECIONARLIMITES.UseVisualStyleBackColor = False
        '
        'ComboBox10
        '
        Me.ComboBox10.BackColor = System.Drawing.Color.Silver
        Me.ComboBox10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox10.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox10.Location = New System.Drawing.Point(17, 45)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox10.Size = New System.Drawing.Size(894, 28)
        Me.ComboBox10.TabIndex = 36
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
        Me.CMDEDITDOC.Size = New System.Drawing.Size(431, 27)
        Me.CMDEDITDOC.TabIndex = 61
        Me.CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
        Me.CMDEDITDOC.UseVisualStyleBackColor = False
        '
        'CMDEDITRTF
        '
        Me.CMDEDITRTF.BackColor = System.Drawing.SystemColors.Control
        Me.CMDEDITRTF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITRTF.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDEDITRTF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITRTF.Location = New System.Drawing.Point(457, 12)
        Me.CMDEDITRTF.Name = "CMDEDITRTF"
        Me.CMDEDITRTF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITRTF.Size = New System.Drawing.Size(453, 27)
        Me.CMDEDITRTF.TabIndex = 62
        Me.CMDEDITRTF.Text = "Editar Cabeçalho e Rodapé .RTF - LibreOffice"
        Me.CMDEDITRTF.UseVisualStyleBackColor = False
        '
        'FormMEMORIALGERAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(927, 767)
        Me.Controls.Add(Me.TXTPONTO)
        Me.Controls.Add(Me.TXTCOORDZ)
        Me.Controls.Add(Me.CMDEDITRTF)
        Me.Controls.Add(Me.CMDEDITDOC)
        Me.Controls.Add(Me.TXTCONFRONTANTE)
        Me.Controls.Add(Me.GRBOX1)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.GRBOX_GERAL)
        Me.Controls.Add(Me.LBLVSXIDELIC)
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
        Me.MinimumSize = New System.Drawing.Size(945, 735)
        Me.Name = "FormMEMORIALGERAL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MEMORIAL GERAL"
        Me.GRBOX_GERAL.ResumeLayout(False)
        Me.GRBOX_GERAL.PerformLayout()
        Me.GRBOX2.ResumeLayout(False)
        Me.GRBOX2.PerformLayout()
        Me.GRBOX3.ResumeLayout(False)
        Me.GRBOX4.ResumeLayout(False)
        Me.GRBOX1.ResumeLayout(False)
        Me.GRBOX1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
