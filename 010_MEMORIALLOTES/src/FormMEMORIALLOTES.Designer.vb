<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMEMORIALLOTES
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FRMLOTEAMENTO = New System.Windows.Forms.GroupBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.CMDCADASTRO = New System.Windows.Forms.Button()
        Me.CMDLOCALIZALOTE = New System.Windows.Forms.Button()
        Me.TXTUSO = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXTCPFCNPJ = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TXTDESENHISTA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXTLTDATA = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TXTLTAREAHA = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TXTLTAREAM2 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TXTCREATECNICO = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TXTTITUTECNICO = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TXTRESPTECNICO = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TXTCOMARCA = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TXTMATRICULA = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TXTUF = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TXTMUNICIPIO = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TXTPROPRIETARIO = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TXTLOCAL = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TXTDESCRICAO = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CMDSAIR = New System.Windows.Forms.Button()
        Me.CMDVIDEO = New System.Windows.Forms.Button()
        Me.FRMLOTEAR = New System.Windows.Forms.GroupBox()
        Me.CHKOBSERVA = New System.Windows.Forms.CheckBox()
        Me.CMDLOTES2 = New System.Windows.Forms.Button()
        Me.CMDIDLOTES1 = New System.Windows.Forms.Button()
        Me.CMDEDITALOTES = New System.Windows.Forms.Button()
        Me.CMDCONFRONTANTES = New System.Windows.Forms.Button()
        Me.CMDATUESCALA = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CMDEDITAPAG = New System.Windows.Forms.Button()
        Me.RBCSV = New System.Windows.Forms.RadioButton()
        Me.RBDWG = New System.Windows.Forms.RadioButton()
        Me.RBXLS = New System.Windows.Forms.RadioButton()
        Me.RBRTF = New System.Windows.Forms.RadioButton()
        Me.RBDOC = New System.Windows.Forms.RadioButton()
        Me.RBTXT = New System.Windows.Forms.RadioButton()
        Me.CMDMODELOS = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RBGM2 = New System.Windows.Forms.RadioButton()
        Me.RBGM1 = New System.Windows.Forms.RadioButton()
        Me.CMDMEMORIAL = New System.Windows.Forms.Button()
        Me.CMDMEMOPDF = New System.Windows.Forms.Button()
        Me.FRMLOTEAMENTO.SuspendLayout()
        Me.FRMLOTEAR.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRMLOTEAMENTO
        '
        Me.FRMLOTEAMENTO.BackColor = System.Drawing.SystemColors.Control
        Me.FRMLOTEAMENTO.Controls.Add(Me.ComboBox7)
        Me.FRMLOTEAMENTO.Controls.Add(Me.CMDCADASTRO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.CMDLOCALIZALOTE)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTUSO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label5)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTCPFCNPJ)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label4)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTDESENHISTA)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label2)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTLTDATA)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label25)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTLTAREAHA)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label24)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTLTAREAM2)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label23)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTCREATECNICO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label20)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTTITUTECNICO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label21)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTRESPTECNICO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label22)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTCOMARCA)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label17)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTMATRICULA)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label18)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTUF)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label16)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTMUNICIPIO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label14)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTPROPRIETARIO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label13)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTLOCAL)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label12)
        Me.FRMLOTEAMENTO.Controls.Add(Me.TXTDESCRICAO)
        Me.FRMLOTEAMENTO.Controls.Add(Me.Label11)
        Me.FRMLOTEAMENTO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRMLOTEAMENTO.Location = New System.Drawing.Point(540, 11)
        Me.FRMLOTEAMENTO.Name = "FRMLOTEAMENTO"
        Me.FRMLOTEAMENTO.Padding = New System.Windows.Forms.Padding(0)
        Me.FRMLOTEAMENTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRMLOTEAMENTO.Size = New System.Drawing.Size(514, 401)
        Me.FRMLOTEAMENTO.TabIndex = 6
        Me.FRMLOTEAMENTO.TabStop = False
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(301, 267)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox7.Size = New System.Drawing.Size(65, 25)
        Me.ComboBox7.TabIndex = 144
        '
        'CMDCADASTRO
        '
        Me.CMDCADASTRO.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.CMDCADASTRO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDCADASTRO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCADASTRO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCADASTRO.Location = New System.Drawing.Point(215, 357)
        Me.CMDCADASTRO.Name = "CMDCADASTRO"
        Me.CMDCADASTRO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCADASTRO.Size = New System.Drawing.Size(286, 35)
        Me.CMDCADASTRO.TabIndex = 35
        Me.CMDCADASTRO.Text = "CADASTRO"
        Me.CMDCADASTRO.UseVisualStyleBackColor = False
        '
        'CMDLOCALIZALOTE
        '
        Me.CMDLOCALIZALOTE.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.CMDLOCALIZALOTE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDLOCALIZALOTE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDLOCALIZALOTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDLOCALIZALOTE.Location = New System.Drawing.Point(8, 357)
        Me.CMDLOCALIZALOTE.Name = "CMDLOCALIZALOTE"
        Me.CMDLOCALIZALOTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDLOCALIZALOTE.Size = New System.Drawing.Size(196, 35)
        Me.CMDLOCALIZALOTE.TabIndex = 34
        Me.CMDLOCALIZALOTE.Text = "LOCALIZAR LOTE"
        Me.CMDLOCALIZALOTE.UseVisualStyleBackColor = False
        '
        'TXTUSO
        '
        Me.TXTUSO.AcceptsReturn = True
        Me.TXTUSO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTUSO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUSO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUSO.Location = New System.Drawing.Point(8, 160)
        Me.TXTUSO.MaxLength = 0
        Me.TXTUSO.Name = "TXTUSO"
        Me.TXTUSO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUSO.Size = New System.Drawing.Size(493, 24)
        Me.TXTUSO.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(5, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(150, 16)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Uso:"
        '
        'TXTCPFCNPJ
        '
        Me.TXTCPFCNPJ.AcceptsReturn = True
        Me.TXTCPFCNPJ.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCPFCNPJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCPFCNPJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCPFCNPJ.Location = New System.Drawing.Point(346, 71)
        Me.TXTCPFCNPJ.MaxLength = 0
        Me.TXTCPFCNPJ.Name = "TXTCPFCNPJ"
        Me.TXTCPFCNPJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCPFCNPJ.Size = New System.Drawing.Size(155, 24)
        Me.TXTCPFCNPJ.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(346, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "CPF/CNPJ:"
        '
        'TXTDESENHISTA
        '
        Me.TXTDESENHISTA.AcceptsReturn = True
        Me.TXTDESENHISTA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTDESENHISTA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTDESENHISTA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTDESENHISTA.Location = New System.Drawing.Point(8, 321)
        Me.TXTDESENHISTA.MaxLength = 0
        Me.TXTDESENHISTA.Name = "TXTDESENHISTA"
        Me.TXTDESENHISTA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTDESENHISTA.Size = New System.Drawing.Size(196, 24)
        Me.TXTDESENHISTA.TabIndex = 28
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(5, 298)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(132, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Desenhista:"
        '
        'TXTLTDATA
        '
        Me.TXTLTDATA.AcceptsReturn = True
        Me.TXTLTDATA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLTDATA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLTDATA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLTDATA.Location = New System.Drawing.Point(212, 321)
        Me.TXTLTDATA.MaxLength = 0
        Me.TXTLTDATA.Name = "TXTLTDATA"
        Me.TXTLTDATA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLTDATA.Size = New System.Drawing.Size(99, 24)
        Me.TXTLTDATA.TabIndex = 12
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(212, 301)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(97, 16)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "Data:"
        '
        'TXTLTAREAHA
        '
        Me.TXTLTAREAHA.AcceptsReturn = True
        Me.TXTLTAREAHA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLTAREAHA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLTAREAHA.Enabled = False
        Me.TXTLTAREAHA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLTAREAHA.Location = New System.Drawing.Point(412, 321)
        Me.TXTLTAREAHA.MaxLength = 0
        Me.TXTLTAREAHA.Name = "TXTLTAREAHA"
        Me.TXTLTAREAHA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLTAREAHA.Size = New System.Drawing.Size(89, 24)
        Me.TXTLTAREAHA.TabIndex = 11
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(414, 301)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(87, 16)
        Me.Label24.TabIndex = 25
        Me.Label24.Text = "Area (ha):"
        '
        'TXTLTAREAM2
        '
        Me.TXTLTAREAM2.AcceptsReturn = True
        Me.TXTLTAREAM2.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLTAREAM2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLTAREAM2.Enabled = False
        Me.TXTLTAREAM2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLTAREAM2.Location = New System.Drawing.Point(315, 321)
        Me.TXTLTAREAM2.MaxLength = 0
        Me.TXTLTAREAM2.Name = "TXTLTAREAM2"
        Me.TXTLTAREAM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLTAREAM2.Size = New System.Drawing.Size(88, 24)
        Me.TXTLTAREAM2.TabIndex = 10
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(314, 301)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(75, 16)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "Area (m²):"
        '
        'TXTCREATECNICO
        '
        Me.TXTCREATECNICO.AcceptsReturn = True
        Me.TXTCREATECNICO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCREATECNICO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCREATECNICO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCREATECNICO.Location = New System.Drawing.Point(372, 267)
        Me.TXTCREATECNICO.MaxLength = 0
        Me.TXTCREATECNICO.Name = "TXTCREATECNICO"
        Me.TXTCREATECNICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCREATECNICO.Size = New System.Drawing.Size(129, 24)
        Me.TXTCREATECNICO.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(298, 243)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(203, 16)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "CREA/CRT/CFT/CFTA/CAU/RRT"
        '
        'TXTTITUTECNICO
        '
        Me.TXTTITUTECNICO.AcceptsReturn = True
        Me.TXTTITUTECNICO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTTITUTECNICO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTTITUTECNICO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTTITUTECNICO.Location = New System.Drawing.Point(150, 267)
        Me.TXTTITUTECNICO.MaxLength = 0
        Me.TXTTITUTECNICO.Name = "TXTTITUTECNICO"
        Me.TXTTITUTECNICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTTITUTECNICO.Size = New System.Drawing.Size(140, 24)
        Me.TXTTITUTECNICO.TabIndex = 8
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(144, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(146, 16)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Titulo do Responsável:"
        '
        'TXTRESPTECNICO
        '
        Me.TXTRESPTECNICO.AcceptsReturn = True
        Me.TXTRESPTECNICO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTRESPTECNICO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTRESPTECNICO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTRESPTECNICO.Location = New System.Drawing.Point(8, 267)
        Me.TXTRESPTECNICO.MaxLength = 0
        Me.TXTRESPTECNICO.Name = "TXTRESPTECNICO"
        Me.TXTRESPTECNICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTRESPTECNICO.Size = New System.Drawing.Size(131, 24)
        Me.TXTRESPTECNICO.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(5, 243)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(150, 16)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Responsável Técnico:"
        '
        'TXTCOMARCA
        '
        Me.TXTCOMARCA.AcceptsReturn = True
        Me.TXTCOMARCA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCOMARCA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCOMARCA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCOMARCA.Location = New System.Drawing.Point(369, 210)
        Me.TXTCOMARCA.MaxLength = 0
        Me.TXTCOMARCA.Name = "TXTCOMARCA"
        Me.TXTCOMARCA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCOMARCA.Size = New System.Drawing.Size(132, 24)
        Me.TXTCOMARCA.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(366, 192)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(84, 16)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Comarca:"
        '
        'TXTMATRICULA
        '
        Me.TXTMATRICULA.AcceptsReturn = True
        Me.TXTMATRICULA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTMATRICULA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTMATRICULA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTMATRICULA.Location = New System.Drawing.Point(254, 210)
        Me.TXTMATRICULA.MaxLength = 0
        Me.TXTMATRICULA.Name = "TXTMATRICULA"
        Me.TXTMATRICULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTMATRICULA.Size = New System.Drawing.Size(105, 24)
        Me.TXTMATRICULA.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(256, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(103, 16)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Matricula:"
        '
        'TXTUF
        '
        Me.TXTUF.AcceptsReturn = True
        Me.TXTUF.BackColor = System.Drawing.SystemColors.Window
        Me.TXTUF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUF.Location = New System.Drawing.Point(210, 210)
        Me.TXTUF.MaxLength = 2
        Me.TXTUF.Name = "TXTUF"
        Me.TXTUF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUF.Size = New System.Drawing.Size(40, 24)
        Me.TXTUF.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(210, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(44, 16)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "U.F.:"
        '
        'TXTMUNICIPIO
        '
        Me.TXTMUNICIPIO.AcceptsReturn = True
        Me.TXTMUNICIPIO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTMUNICIPIO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTMUNICIPIO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTMUNICIPIO.Location = New System.Drawing.Point(8, 210)
        Me.TXTMUNICIPIO.MaxLength = 0
        Me.TXTMUNICIPIO.Name = "TXTMUNICIPIO"
        Me.TXTMUNICIPIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTMUNICIPIO.Size = New System.Drawing.Size(196, 24)
        Me.TXTMUNICIPIO.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(5, 192)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(134, 16)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Municipio:"
        '
        'TXTPROPRIETARIO
        '
        Me.TXTPROPRIETARIO.AcceptsReturn = True
        Me.TXTPROPRIETARIO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTPROPRIETARIO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTPROPRIETARIO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTPROPRIETARIO.Location = New System.Drawing.Point(8, 70)
        Me.TXTPROPRIETARIO.MaxLength = 0
        Me.TXTPROPRIETARIO.Name = "TXTPROPRIETARIO"
        Me.TXTPROPRIETARIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTPROPRIETARIO.Size = New System.Drawing.Size(332, 24)
        Me.TXTPROPRIETARIO.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(5, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(150, 16)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Proprietário:"
        '
        'TXTLOCAL
        '
        Me.TXTLOCAL.AcceptsReturn = True
        Me.TXTLOCAL.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLOCAL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLOCAL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLOCAL.Location = New System.Drawing.Point(8, 115)
        Me.TXTLOCAL.MaxLength = 0
        Me.TXTLOCAL.Name = "TXTLOCAL"
        Me.TXTLOCAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLOCAL.Size = New System.Drawing.Size(493, 24)
        Me.TXTLOCAL.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(5, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(150, 16)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Local:"
        '
        'TXTDESCRICAO
        '
        Me.TXTDESCRICAO.AcceptsReturn = True
        Me.TXTDESCRICAO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTDESCRICAO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTDESCRICAO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTDESCRICAO.Location = New System.Drawing.Point(6, 27)
        Me.TXTDESCRICAO.MaxLength = 0
        Me.TXTDESCRICAO.Name = "TXTDESCRICAO"
        Me.TXTDESCRICAO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTDESCRICAO.Size = New System.Drawing.Size(495, 24)
        Me.TXTDESCRICAO.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(150, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Descrição:"
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSAIR.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(819, 484)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(222, 51)
        Me.CMDSAIR.TabIndex = 37
        Me.CMDSAIR.Text = "S A I R"
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'CMDVIDEO
        '
        Me.CMDVIDEO.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.CMDVIDEO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDVIDEO.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDVIDEO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDVIDEO.Location = New System.Drawing.Point(551, 486)
        Me.CMDVIDEO.Name = "CMDVIDEO"
        Me.CMDVIDEO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDVIDEO.Size = New System.Drawing.Size(214, 51)
        Me.CMDVIDEO.TabIndex = 36
        Me.CMDVIDEO.Text = "VIDEO AULAS (8)"
        Me.CMDVIDEO.UseVisualStyleBackColor = False
        '
        'FRMLOTEAR
        '
        Me.FRMLOTEAR.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FRMLOTEAR.Controls.Add(Me.CHKOBSERVA)
        Me.FRMLOTEAR.Controls.Add(Me.CMDLOTES2)
        Me.FRMLOTEAR.Controls.Add(Me.CMDIDLOTES1)
        Me.FRMLOTEAR.Controls.Add(Me.CMDEDITALOTES)
        Me.FRMLOTEAR.Controls.Add(Me.CMDCONFRONTANTES)
        Me.FRMLOTEAR.Controls.Add(Me.CMDATUESCALA)
        Me.FRMLOTEAR.Controls.Add(Me.Label10)
        Me.FRMLOTEAR.Controls.Add(Me.ComboBox1)
        Me.FRMLOTEAR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRMLOTEAR.Location = New System.Drawing.Point(12, 12)
        Me.FRMLOTEAR.Name = "FRMLOTEAR"
        Me.FRMLOTEAR.Padding = New System.Windows.Forms.Padding(0)
        Me.FRMLOTEAR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRMLOTEAR.Size = New System.Drawing.Size(499, 218)
        Me.FRMLOTEAR.TabIndex = 7
        Me.FRMLOTEAR.TabStop = False
        '
        'CHKOBSERVA
        '
        Me.CHKOBSERVA.AutoSize = True
        Me.CHKOBSERVA.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CHKOBSERVA.Location = New System.Drawing.Point(15, 62)
        Me.CHKOBSERVA.Name = "CHKOBSERVA"
        Me.CHKOBSERVA.Size = New System.Drawing.Size(189, 21)
        Me.CHKOBSERVA.TabIndex = 29
        Me.CHKOBSERVA.Text = "Observador Lado Externo"
        Me.CHKOBSERVA.UseVisualStyleBackColor = False
        '
        'CMDLOTES2
        '
        Me.CMDLOTES2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDLOTES2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDLOTES2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDLOTES2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDLOTES2.Location = New System.Drawing.Point(10, 129)
        Me.CMDLOTES2.Name = "CMDLOTES2"
        Me.CMDLOTES2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDLOTES2.Size = New System.Drawing.Size(420, 40)
        Me.CMDLOTES2.TabIndex = 28
        Me.CMDLOTES2.Text = "1-IDENTIFICAR LOTES: >INDICAR PONTO INTERNO"
        Me.CMDLOTES2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDLOTES2.UseVisualStyleBackColor = False
        '
        'CMDIDLOTES1
        '
        Me.CMDIDLOTES1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDIDLOTES1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDIDLOTES1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDIDLOTES1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDIDLOTES1.Location = New System.Drawing.Point(10, 85)
        Me.CMDIDLOTES1.Name = "CMDIDLOTES1"
        Me.CMDIDLOTES1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDIDLOTES1.Size = New System.Drawing.Size(420, 40)
        Me.CMDIDLOTES1.TabIndex = 27
        Me.CMDIDLOTES1.Text = "1-DENTIFICAR LOTES: >INDICAR PONTOS DOS LADOS"
        Me.CMDIDLOTES1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDIDLOTES1.UseVisualStyleBackColor = False
        '
        'CMDEDITALOTES
        '
        Me.CMDEDITALOTES.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDEDITALOTES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITALOTES.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDEDITALOTES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITALOTES.Location = New System.Drawing.Point(230, 173)
        Me.CMDEDITALOTES.Name = "CMDEDITALOTES"
        Me.CMDEDITALOTES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITALOTES.Size = New System.Drawing.Size(200, 40)
        Me.CMDEDITALOTES.TabIndex = 19
        Me.CMDEDITALOTES.Text = "3-EDITAR LOTES"
        Me.CMDEDITALOTES.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDEDITALOTES.UseVisualStyleBackColor = False
        '
        'CMDCONFRONTANTES
        '
        Me.CMDCONFRONTANTES.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDCONFRONTANTES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDCONFRONTANTES.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCONFRONTANTES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCONFRONTANTES.Location = New System.Drawing.Point(10, 173)
        Me.CMDCONFRONTANTES.Name = "CMDCONFRONTANTES"
        Me.CMDCONFRONTANTES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCONFRONTANTES.Size = New System.Drawing.Size(200, 40)
        Me.CMDCONFRONTANTES.TabIndex = 14
        Me.CMDCONFRONTANTES.Text = "2-CONFRONTANTES"
        Me.CMDCONFRONTANTES.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDCONFRONTANTES.UseVisualStyleBackColor = False
        '
        'CMDATUESCALA
        '
        Me.CMDATUESCALA.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDATUESCALA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDATUESCALA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDATUESCALA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDATUESCALA.Location = New System.Drawing.Point(105, 29)
        Me.CMDATUESCALA.Name = "CMDATUESCALA"
        Me.CMDATUESCALA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDATUESCALA.Size = New System.Drawing.Size(140, 25)
        Me.CMDATUESCALA.TabIndex = 12
        Me.CMDATUESCALA.Text = "Atualizar"
        Me.CMDATUESCALA.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(12, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(150, 19)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Escala Loteamento=> 1:"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox1.Location = New System.Drawing.Point(12, 29)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(79, 27)
        Me.ComboBox1.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ComboBox13)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.ComboBox17)
        Me.GroupBox1.Controls.Add(Me.ComboBox14)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(540, 418)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(514, 62)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(231, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(24, 24)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "W"
        '
        'ComboBox13
        '
        Me.ComboBox13.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox13.Location = New System.Drawing.Point(279, 30)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox13.Size = New System.Drawing.Size(59, 27)
        Me.ComboBox13.TabIndex = 52
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(145, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(96, 16)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "Meridiano Central"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(64, 16)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "DATUM"
        '
        'ComboBox17
        '
        Me.ComboBox17.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox17.Location = New System.Drawing.Point(13, 29)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox17.Size = New System.Drawing.Size(118, 25)
        Me.ComboBox17.TabIndex = 50
        '
        'ComboBox14
        '
        Me.ComboBox14.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox14.Location = New System.Drawing.Point(145, 29)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox14.Size = New System.Drawing.Size(80, 27)
        Me.ComboBox14.TabIndex = 51
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(276, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 53
        Me.Label26.Text = "Hemisferio"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GroupBox2.Controls.Add(Me.CMDEDITAPAG)
        Me.GroupBox2.Controls.Add(Me.RBCSV)
        Me.GroupBox2.Controls.Add(Me.RBDWG)
        Me.GroupBox2.Controls.Add(Me.RBXLS)
        Me.GroupBox2.Controls.Add(Me.RBRTF)
        Me.GroupBox2.Controls.Add(Me.RBDOC)
        Me.GroupBox2.Controls.Add(Me.RBTXT)
        Me.GroupBox2.Controls.Add(Me.CMDMODELOS)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.ComboBox5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ComboBox4)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.ComboBox3)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(12, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(499, 228)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        '
        'CMDEDITAPAG
        '
        Me.CMDEDITAPAG.BackColor = System.Drawing.SystemColors.Control
        Me.CMDEDITAPAG.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEDITAPAG.Font = New System.Drawing.Font("TechnicBold", 8.999999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.CMDEDITAPAG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEDITAPAG.Location = New System.Drawing.Point(9, 187)
        Me.CMDEDITAPAG.Name = "CMDEDITAPAG"
        Me.CMDEDITAPAG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDEDITAPAG.Size = New System.Drawing.Size(416, 27)
        Me.CMDEDITAPAG.TabIndex = 62
        Me.CMDEDITAPAG.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"
        Me.CMDEDITAPAG.UseVisualStyleBackColor = False
        '
        'RBCSV
        '
        Me.RBCSV.AutoSize = True
        Me.RBCSV.Location = New System.Drawing.Point(289, 50)
        Me.RBCSV.Name = "RBCSV"
        Me.RBCSV.Size = New System.Drawing.Size(54, 21)
        Me.RBCSV.TabIndex = 54
        Me.RBCSV.Text = "CSV"
        Me.RBCSV.UseVisualStyleBackColor = True
        '
        'RBDWG
        '
        Me.RBDWG.AutoSize = True
        Me.RBDWG.Location = New System.Drawing.Point(362, 50)
        Me.RBDWG.Name = "RBDWG"
        Me.RBDWG.Size = New System.Drawing.Size(62, 21)
        Me.RBDWG.TabIndex = 53
        Me.RBDWG.Text = "DWG"
        Me.RBDWG.UseVisualStyleBackColor = True
        '
        'RBXLS
        '
        Me.RBXLS.AutoSize = True
        Me.RBXLS.Location = New System.Drawing.Point(215, 50)
        Me.RBXLS.Name = "RBXLS"
        Me.RBXLS.Size = New System.Drawing.Size(52, 21)
        Me.RBXLS.TabIndex = 52
        Me.RBXLS.Text = "XLS"
        Me.RBXLS.UseVisualStyleBackColor = True
        '
        'RBRTF
        '
        Me.RBRTF.AutoSize = True
        Me.RBRTF.Location = New System.Drawing.Point(85, 50)
        Me.RBRTF.Name = "RBRTF"
        Me.RBRTF.Size = New System.Drawing.Size(53, 21)
        Me.RBRTF.TabIndex = 51
        Me.RBRTF.Text = "RTF"
        Me.RBRTF.UseVisualStyleBackColor = True
        '
        'RBDOC
        '
        Me.RBDOC.AutoSize = True
        Me.RBDOC.Location = New System.Drawing.Point(15, 50)
        Me.RBDOC.Name = "RBDOC"
        Me.RBDOC.Size = New System.Drawing.Size(58, 21)
        Me.RBDOC.TabIndex = 50
        Me.RBDOC.Text = "DOC"
        Me.RBDOC.UseVisualStyleBackColor = True
        '
        'RBTXT
        '
        Me.RBTXT.AutoSize = True
        Me.RBTXT.Location = New System.Drawing.Point(144, 50)
        Me.RBTXT.Name = "RBTXT"
        Me.RBTXT.Size = New System.Drawing.Size(53, 21)
        Me.RBTXT.TabIndex = 49
        Me.RBTXT.Text = "TXT"
        Me.RBTXT.UseVisualStyleBackColor = True
        '
        'CMDMODELOS
        '
        Me.CMDMODELOS.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDMODELOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDMODELOS.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDMODELOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDMODELOS.Location = New System.Drawing.Point(340, 6)
        Me.CMDMODELOS.Name = "CMDMODELOS"
        Me.CMDMODELOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDMODELOS.Size = New System.Drawing.Size(156, 38)
        Me.CMDMODELOS.TabIndex = 48
        Me.CMDMODELOS.Text = "VISUALIZAR MODELOS"
        Me.CMDMODELOS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDMODELOS.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(343, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(51, 21)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Altura"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(210, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(51, 21)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Fonte"
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox6.Location = New System.Drawing.Point(346, 144)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(79, 27)
        Me.ComboBox6.TabIndex = 45
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox5.Location = New System.Drawing.Point(213, 144)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(124, 27)
        Me.ComboBox5.TabIndex = 44
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(85, 21)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Quadra:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(239, 17)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "4-MODELOS DE MEMORIAL:"
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox4.Location = New System.Drawing.Point(10, 144)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(94, 27)
        Me.ComboBox4.TabIndex = 43
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox2.Location = New System.Drawing.Point(12, 78)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(484, 29)
        Me.ComboBox2.TabIndex = 38
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboBox3.Location = New System.Drawing.Point(110, 144)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(94, 27)
        Me.ComboBox3.TabIndex = 41
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(107, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(85, 22)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Escala A4=> 1:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RBGM2)
        Me.GroupBox3.Controls.Add(Me.RBGM1)
        Me.GroupBox3.Controls.Add(Me.CMDMEMORIAL)
        Me.GroupBox3.Controls.Add(Me.CMDMEMOPDF)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 484)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(496, 63)
        Me.GroupBox3.TabIndex = 50
        Me.GroupBox3.TabStop = False
        '
        'RBGM2
        '
        Me.RBGM2.AutoSize = True
        Me.RBGM2.Location = New System.Drawing.Point(15, 32)
        Me.RBGM2.Name = "RBGM2"
        Me.RBGM2.Size = New System.Drawing.Size(87, 21)
        Me.RBGM2.TabIndex = 69
        Me.RBGM2.Text = "LAYOUTS"
        Me.RBGM2.UseVisualStyleBackColor = True
        '
        'RBGM1
        '
        Me.RBGM1.AutoSize = True
        Me.RBGM1.Checked = True
        Me.RBGM1.Location = New System.Drawing.Point(15, 5)
        Me.RBGM1.Name = "RBGM1"
        Me.RBGM1.Size = New System.Drawing.Size(74, 21)
        Me.RBGM1.TabIndex = 68
        Me.RBGM1.TabStop = True
        Me.RBGM1.Text = "MODEL"
        Me.RBGM1.UseVisualStyleBackColor = True
        '
        'CMDMEMORIAL
        '
        Me.CMDMEMORIAL.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDMEMORIAL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDMEMORIAL.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDMEMORIAL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDMEMORIAL.Location = New System.Drawing.Point(132, 7)
        Me.CMDMEMORIAL.Name = "CMDMEMORIAL"
        Me.CMDMEMORIAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDMEMORIAL.Size = New System.Drawing.Size(215, 41)
        Me.CMDMEMORIAL.TabIndex = 67
        Me.CMDMEMORIAL.Text = "5-GERAR MEMORIAL"
        Me.CMDMEMORIAL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDMEMORIAL.UseVisualStyleBackColor = False
        '
        'CMDMEMOPDF
        '
        Me.CMDMEMOPDF.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.CMDMEMOPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDMEMOPDF.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDMEMOPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDMEMOPDF.Location = New System.Drawing.Point(356, 5)
        Me.CMDMEMOPDF.Name = "CMDMEMOPDF"
        Me.CMDMEMOPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDMEMOPDF.Size = New System.Drawing.Size(143, 41)
        Me.CMDMEMOPDF.TabIndex = 66
        Me.CMDMEMOPDF.Text = "5-GERAR PDF"
        Me.CMDMEMOPDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDMEMOPDF.UseVisualStyleBackColor = False
        '
        'FormMEMORIALLOTES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1070, 549)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CMDSAIR)
        Me.Controls.Add(Me.FRMLOTEAR)
        Me.Controls.Add(Me.CMDVIDEO)
        Me.Controls.Add(Me.FRMLOTEAMENTO)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1086, 587)
        Me.Name = "FormMEMORIALLOTES"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = ""
        Me.Text = "MEMORIAL DE LOTEAMENTOS"
        Me.TopMost = True
        Me.FRMLOTEAMENTO.ResumeLayout(False)
        Me.FRMLOTEAMENTO.PerformLayout()
        Me.FRMLOTEAR.ResumeLayout(False)
        Me.FRMLOTEAR.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents FRMLOTEAMENTO As System.Windows.Forms.GroupBox
    Public WithEvents TXTDESCRICAO As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TXTLOCAL As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TXTUF As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents TXTMUNICIPIO As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents TXTPROPRIETARIO As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents TXTCREATECNICO As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents TXTTITUTECNICO As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TXTRESPTECNICO As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents TXTCOMARCA As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents TXTMATRICULA As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TXTLTAREAM2 As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents TXTLTAREAHA As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents TXTLTDATA As System.Windows.Forms.TextBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents FRMLOTEAR As System.Windows.Forms.GroupBox
    Public WithEvents CMDATUESCALA As System.Windows.Forms.Button
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents CMDCONFRONTANTES As System.Windows.Forms.Button
    Public WithEvents CMDEDITALOTES As System.Windows.Forms.Button
    Public WithEvents TXTUSO As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents TXTCPFCNPJ As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TXTDESENHISTA As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents CMDSAIR As System.Windows.Forms.Button
    Public WithEvents CMDVIDEO As System.Windows.Forms.Button
    Public WithEvents CMDCADASTRO As System.Windows.Forms.Button
    Public WithEvents CMDLOCALIZALOTE As System.Windows.Forms.Button
    Public WithEvents CMDLOTES2 As System.Windows.Forms.Button
    Public WithEvents CMDIDLOTES1 As System.Windows.Forms.Button
    Friend WithEvents CHKOBSERVA As System.Windows.Forms.CheckBox
    Public WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CMDMODELOS As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RBDOC As System.Windows.Forms.RadioButton
    Friend WithEvents RBTXT As System.Windows.Forms.RadioButton
    Friend WithEvents RBDWG As System.Windows.Forms.RadioButton
    Friend WithEvents RBXLS As System.Windows.Forms.RadioButton
    Friend WithEvents RBRTF As System.Windows.Forms.RadioButton
    Friend WithEvents RBCSV As System.Windows.Forms.RadioButton
    Public WithEvents CMDEDITAPAG As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RBGM2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBGM1 As System.Windows.Forms.RadioButton
    Public WithEvents CMDMEMORIAL As System.Windows.Forms.Button
    Public WithEvents CMDMEMOPDF As System.Windows.Forms.Button
End Class
