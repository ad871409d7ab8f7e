<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCONVGEOUTM
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents BTMARCAPT As System.Windows.Forms.Button
    Public WithEvents BTINDIPT As System.Windows.Forms.Button
    Public WithEvents BTSELEPT As System.Windows.Forms.Button
    Public WithEvents TXTFUSO As System.Windows.Forms.TextBox
    Public WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Public WithEvents CMDCALCULA As System.Windows.Forms.Button
    Public WithEvents TXTUTMX As System.Windows.Forms.TextBox
    Public WithEvents TXTUTMY As System.Windows.Forms.TextBox
	Public WithEvents TXTLOG As System.Windows.Forms.TextBox
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Public WithEvents CMDSAIR As System.Windows.Forms.Button
    Public WithEvents TXTLOM As System.Windows.Forms.TextBox
    Public WithEvents TXTLOS As System.Windows.Forms.TextBox
    Public WithEvents TXTLAG As System.Windows.Forms.TextBox
    Public WithEvents TXTLAM As System.Windows.Forms.TextBox
    Public WithEvents TXTLAS As System.Windows.Forms.TextBox
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents RTCONV As System.Windows.Forms.TextBox
    Public WithEvents LBLX As System.Windows.Forms.Label
    Public WithEvents LBLY As System.Windows.Forms.Label
    Public WithEvents LBLHEMISFERIO As System.Windows.Forms.Label
    Public WithEvents LBLMERIDIANO As System.Windows.Forms.Label
    Public WithEvents LBLLONGITUDE As System.Windows.Forms.Label
    Public WithEvents LBLLATITUDE As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents LBLCONV0A As System.Windows.Forms.Label
    Public WithEvents LBLCONV0B As System.Windows.Forms.Label
    Public WithEvents LBLCONV1A As System.Windows.Forms.Label
    Public WithEvents LBLCONV1B As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CMDVIDEO1 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BTMARCAPT = New System.Windows.Forms.Button()
        Me.BTINDIPT = New System.Windows.Forms.Button()
        Me.BTSELEPT = New System.Windows.Forms.Button()
        Me.TXTFUSO = New System.Windows.Forms.TextBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.CMDCALCULA = New System.Windows.Forms.Button()
        Me.TXTUTMX = New System.Windows.Forms.TextBox()
        Me.TXTUTMY = New System.Windows.Forms.TextBox()
        Me.TXTLOG = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.CMDSAIR = New System.Windows.Forms.Button()
        Me.TXTLOM = New System.Windows.Forms.TextBox()
        Me.TXTLOS = New System.Windows.Forms.TextBox()
        Me.TXTLAG = New System.Windows.Forms.TextBox()
        Me.TXTLAM = New System.Windows.Forms.TextBox()
        Me.TXTLAS = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.RTCONV = New System.Windows.Forms.TextBox()
        Me.LBLX = New System.Windows.Forms.Label()
        Me.LBLY = New System.Windows.Forms.Label()
        Me.LBLHEMISFERIO = New System.Windows.Forms.Label()
        Me.LBLMERIDIANO = New System.Windows.Forms.Label()
        Me.LBLLONGITUDE = New System.Windows.Forms.Label()
        Me.LBLLATITUDE = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBLCONV0A = New System.Windows.Forms.Label()
        Me.LBLCONV0B = New System.Windows.Forms.Label()
        Me.LBLCONV1A = New System.Windows.Forms.Label()
        Me.LBLCONV1B = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMDVIDEO1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BTMARCAPT
        '
        Me.BTMARCAPT.BackColor = System.Drawing.SystemColors.Control
        Me.BTMARCAPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTMARCAPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTMARCAPT.Location = New System.Drawing.Point(258, 389)
        Me.BTMARCAPT.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BTMARCAPT.Name = "BTMARCAPT"
        Me.BTMARCAPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTMARCAPT.Size = New System.Drawing.Size(138, 72)
        Me.BTMARCAPT.TabIndex = 80
        Me.BTMARCAPT.Text = "Marcar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTMARCAPT.UseVisualStyleBackColor = False
        '
        'BTINDIPT
        '
        Me.BTINDIPT.BackColor = System.Drawing.SystemColors.Control
        Me.BTINDIPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTINDIPT.Location = New System.Drawing.Point(148, 312)
        Me.BTINDIPT.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BTINDIPT.Name = "BTINDIPT"
        Me.BTINDIPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTINDIPT.Size = New System.Drawing.Size(115, 45)
        Me.BTINDIPT.TabIndex = 79
        Me.BTINDIPT.Text = "Indicar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTINDIPT.UseVisualStyleBackColor = False
        Me.BTINDIPT.Visible = False
        '
        'BTSELEPT
        '
        Me.BTSELEPT.BackColor = System.Drawing.SystemColors.Control
        Me.BTSELEPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTSELEPT.Location = New System.Drawing.Point(9, 312)
        Me.BTSELEPT.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BTSELEPT.Name = "BTSELEPT"
        Me.BTSELEPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTSELEPT.Size = New System.Drawing.Size(125, 45)
        Me.BTSELEPT.TabIndex = 78
        Me.BTSELEPT.Text = "Selecionar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTSELEPT.UseVisualStyleBackColor = False
        Me.BTSELEPT.Visible = False
        '
        'TXTFUSO
        '
        Me.TXTFUSO.AcceptsReturn = True
        Me.TXTFUSO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTFUSO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTFUSO.Enabled = False
        Me.TXTFUSO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTFUSO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTFUSO.Location = New System.Drawing.Point(247, 112)
        Me.TXTFUSO.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTFUSO.MaxLength = 0
        Me.TXTFUSO.Name = "TXTFUSO"
        Me.TXTFUSO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTFUSO.Size = New System.Drawing.Size(33, 24)
        Me.TXTFUSO.TabIndex = 77
        Me.TXTFUSO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(287, 112)
        Me.ComboBox7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox7.Size = New System.Drawing.Size(47, 27)
        Me.ComboBox7.TabIndex = 76
        '
        'CMDCALCULA
        '
        Me.CMDCALCULA.BackColor = System.Drawing.SystemColors.Control
        Me.CMDCALCULA.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCALCULA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCALCULA.Location = New System.Drawing.Point(9, 389)
        Me.CMDCALCULA.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CMDCALCULA.Name = "CMDCALCULA"
        Me.CMDCALCULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCALCULA.Size = New System.Drawing.Size(138, 74)
        Me.CMDCALCULA.TabIndex = 55
        Me.CMDCALCULA.Text = "CALCULAR"
        Me.CMDCALCULA.UseVisualStyleBackColor = False
        '
        'TXTUTMX
        '
        Me.TXTUTMX.AcceptsReturn = True
        Me.TXTUTMX.BackColor = System.Drawing.SystemColors.Window
        Me.TXTUTMX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMX.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMX.Location = New System.Drawing.Point(9, 181)
        Me.TXTUTMX.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTUTMX.MaxLength = 0
        Me.TXTUTMX.Name = "TXTUTMX"
        Me.TXTUTMX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMX.Size = New System.Drawing.Size(127, 27)
        Me.TXTUTMX.TabIndex = 45
        Me.TXTUTMX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTUTMY
        '
        Me.TXTUTMY.AcceptsReturn = True
        Me.TXTUTMY.BackColor = System.Drawing.SystemColors.Window
        Me.TXTUTMY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMY.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMY.Location = New System.Drawing.Point(9, 248)
        Me.TXTUTMY.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTUTMY.MaxLength = 0
        Me.TXTUTMY.Name = "TXTUTMY"
        Me.TXTUTMY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMY.Size = New System.Drawing.Size(127, 27)
        Me.TXTUTMY.TabIndex = 46
        Me.TXTUTMY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTLOG
        '
        Me.TXTLOG.AcceptsReturn = True
        Me.TXTLOG.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLOG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLOG.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLOG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLOG.Location = New System.Drawing.Point(173, 181)
        Me.TXTLOG.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLOG.MaxLength = 0
        Me.TXTLOG.Name = "TXTLOG"
        Me.TXTLOG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLOG.Size = New System.Drawing.Size(47, 27)
        Me.TXTLOG.TabIndex = 47
        Me.TXTLOG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(9, 38)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(228, 32)
        Me.ComboBox1.TabIndex = 41
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(9, 112)
        Me.ComboBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(228, 25)
        Me.ComboBox2.TabIndex = 42
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.Location = New System.Drawing.Point(333, 40)
        Me.ComboBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(47, 32)
        Me.ComboBox4.TabIndex = 43
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(341, 181)
        Me.ComboBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(47, 28)
        Me.ComboBox5.TabIndex = 50
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox6.Location = New System.Drawing.Point(341, 246)
        Me.ComboBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(47, 28)
        Me.ComboBox6.TabIndex = 54
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.SystemColors.Control
        Me.CMDSAIR.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(258, 479)
        Me.CMDSAIR.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(138, 64)
        Me.CMDSAIR.TabIndex = 59
        Me.CMDSAIR.Text = "S A I R"
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'TXTLOM
        '
        Me.TXTLOM.AcceptsReturn = True
        Me.TXTLOM.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLOM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLOM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLOM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLOM.Location = New System.Drawing.Point(229, 181)
        Me.TXTLOM.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLOM.MaxLength = 0
        Me.TXTLOM.Name = "TXTLOM"
        Me.TXTLOM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLOM.Size = New System.Drawing.Size(33, 27)
        Me.TXTLOM.TabIndex = 48
        Me.TXTLOM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTLOS
        '
        Me.TXTLOS.AcceptsReturn = True
        Me.TXTLOS.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLOS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLOS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLOS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLOS.Location = New System.Drawing.Point(269, 181)
        Me.TXTLOS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLOS.MaxLength = 0
        Me.TXTLOS.Name = "TXTLOS"
        Me.TXTLOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLOS.Size = New System.Drawing.Size(65, 27)
        Me.TXTLOS.TabIndex = 49
        Me.TXTLOS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTLAG
        '
        Me.TXTLAG.AcceptsReturn = True
        Me.TXTLAG.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLAG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLAG.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLAG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLAG.Location = New System.Drawing.Point(173, 248)
        Me.TXTLAG.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLAG.MaxLength = 0
        Me.TXTLAG.Name = "TXTLAG"
        Me.TXTLAG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLAG.Size = New System.Drawing.Size(47, 27)
        Me.TXTLAG.TabIndex = 51
        Me.TXTLAG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTLAM
        '
        Me.TXTLAM.AcceptsReturn = True
        Me.TXTLAM.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLAM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLAM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLAM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLAM.Location = New System.Drawing.Point(229, 248)
        Me.TXTLAM.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLAM.MaxLength = 0
        Me.TXTLAM.Name = "TXTLAM"
        Me.TXTLAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLAM.Size = New System.Drawing.Size(33, 27)
        Me.TXTLAM.TabIndex = 52
        Me.TXTLAM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTLAS
        '
        Me.TXTLAS.AcceptsReturn = True
        Me.TXTLAS.BackColor = System.Drawing.SystemColors.Window
        Me.TXTLAS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTLAS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTLAS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTLAS.Location = New System.Drawing.Point(269, 248)
        Me.TXTLAS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TXTLAS.MaxLength = 0
        Me.TXTLAS.Name = "TXTLAS"
        Me.TXTLAS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTLAS.Size = New System.Drawing.Size(65, 27)
        Me.TXTLAS.TabIndex = 53
        Me.TXTLAS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(340, 112)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(37, 28)
        Me.ComboBox3.TabIndex = 44
        '
        'RTCONV
        '
        Me.RTCONV.AcceptsReturn = True
        Me.RTCONV.BackColor = System.Drawing.SystemColors.Window
        Me.RTCONV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RTCONV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTCONV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RTCONV.Location = New System.Drawing.Point(403, 15)
        Me.RTCONV.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RTCONV.MaxLength = 0
        Me.RTCONV.Multiline = True
        Me.RTCONV.Name = "RTCONV"
        Me.RTCONV.ReadOnly = True
        Me.RTCONV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RTCONV.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.RTCONV.Size = New System.Drawing.Size(517, 526)
        Me.RTCONV.TabIndex = 75
        Me.RTCONV.WordWrap = False
        '
        'LBLX
        '
        Me.LBLX.BackColor = System.Drawing.SystemColors.Control
        Me.LBLX.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLX.Location = New System.Drawing.Point(29, 161)
        Me.LBLX.Name = "LBLX"
        Me.LBLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLX.Size = New System.Drawing.Size(104, 18)
        Me.LBLX.TabIndex = 56
        Me.LBLX.Text = "UTM ESTE (X)"
        '
        'LBLY
        '
        Me.LBLY.BackColor = System.Drawing.SystemColors.Control
        Me.LBLY.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLY.Location = New System.Drawing.Point(29, 228)
        Me.LBLY.Name = "LBLY"
        Me.LBLY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLY.Size = New System.Drawing.Size(104, 18)
        Me.LBLY.TabIndex = 57
        Me.LBLY.Text = "UTM NORTE (Y)"
        '
        'LBLHEMISFERIO
        '
        Me.LBLHEMISFERIO.BackColor = System.Drawing.SystemColors.Control
        Me.LBLHEMISFERIO.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLHEMISFERIO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLHEMISFERIO.Location = New System.Drawing.Point(317, 20)
        Me.LBLHEMISFERIO.Name = "LBLHEMISFERIO"
        Me.LBLHEMISFERIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLHEMISFERIO.Size = New System.Drawing.Size(72, 20)
        Me.LBLHEMISFERIO.TabIndex = 58
        Me.LBLHEMISFERIO.Text = "HEMISFERIO"
        '
        'LBLMERIDIANO
        '
        Me.LBLMERIDIANO.BackColor = System.Drawing.SystemColors.Control
        Me.LBLMERIDIANO.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLMERIDIANO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLMERIDIANO.Location = New System.Drawing.Point(245, 92)
        Me.LBLMERIDIANO.Name = "LBLMERIDIANO"
        Me.LBLMERIDIANO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLMERIDIANO.Size = New System.Drawing.Size(151, 20)
        Me.LBLMERIDIANO.TabIndex = 60
        Me.LBLMERIDIANO.Text = "FUSO / MERIDIANO-CENTRAL"
        '
        'LBLLONGITUDE
        '
        Me.LBLLONGITUDE.BackColor = System.Drawing.SystemColors.Control
        Me.LBLLONGITUDE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLLONGITUDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLLONGITUDE.Location = New System.Drawing.Point(173, 161)
        Me.LBLLONGITUDE.Name = "LBLLONGITUDE"
        Me.LBLLONGITUDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLLONGITUDE.Size = New System.Drawing.Size(208, 18)
        Me.LBLLONGITUDE.TabIndex = 61
        Me.LBLLONGITUDE.Text = "LONGITUDE ...................................."
        '
        'LBLLATITUDE
        '
        Me.LBLLATITUDE.BackColor = System.Drawing.SystemColors.Control
        Me.LBLLATITUDE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLLATITUDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLLATITUDE.Location = New System.Drawing.Point(173, 228)
        Me.LBLLATITUDE.Name = "LBLLATITUDE"
        Me.LBLLATITUDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLLATITUDE.Size = New System.Drawing.Size(208, 18)
        Me.LBLLATITUDE.TabIndex = 62
        Me.LBLLATITUDE.Text = "LATITUDE ......................................"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(21, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(192, 18)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "TIPO DE CONVERSÃO"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(21, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(200, 18)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "DATUM / ELIPSOIDE"
        '
        'LBLCONV0A
        '
        Me.LBLCONV0A.BackColor = System.Drawing.SystemColors.Control
        Me.LBLCONV0A.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONV0A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLCONV0A.Location = New System.Drawing.Point(133, 181)
        Me.LBLCONV0A.Name = "LBLCONV0A"
        Me.LBLCONV0A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLCONV0A.Size = New System.Drawing.Size(40, 31)
        Me.LBLCONV0A.TabIndex = 65
        Me.LBLCONV0A.Text = "<---"
        Me.LBLCONV0A.Visible = False
        '
        'LBLCONV0B
        '
        Me.LBLCONV0B.BackColor = System.Drawing.SystemColors.Control
        Me.LBLCONV0B.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONV0B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLCONV0B.Location = New System.Drawing.Point(133, 248)
        Me.LBLCONV0B.Name = "LBLCONV0B"
        Me.LBLCONV0B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLCONV0B.Size = New System.Drawing.Size(40, 31)
        Me.LBLCONV0B.TabIndex = 66
        Me.LBLCONV0B.Text = "<---"
        Me.LBLCONV0B.Visible = False
        '
        'LBLCONV1A
        '
        Me.LBLCONV1A.BackColor = System.Drawing.SystemColors.Control
        Me.LBLCONV1A.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONV1A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLCONV1A.Location = New System.Drawing.Point(133, 181)
        Me.LBLCONV1A.Name = "LBLCONV1A"
        Me.LBLCONV1A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLCONV1A.Size = New System.Drawing.Size(40, 31)
        Me.LBLCONV1A.TabIndex = 67
        Me.LBLCONV1A.Text = "--->"
        Me.LBLCONV1A.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBLCONV1A.Visible = False
        '
        'LBLCONV1B
        '
        Me.LBLCONV1B.BackColor = System.Drawing.SystemColors.Control
        Me.LBLCONV1B.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONV1B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLCONV1B.Location = New System.Drawing.Point(133, 248)
        Me.LBLCONV1B.Name = "LBLCONV1B"
        Me.LBLCONV1B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLCONV1B.Size = New System.Drawing.Size(40, 31)
        Me.LBLCONV1B.TabIndex = 68
        Me.LBLCONV1B.Text = "--->"
        Me.LBLCONV1B.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBLCONV1B.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(216, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(11, 28)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "°"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(261, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(8, 28)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "'"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(331, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(8, 28)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = """"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(216, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(11, 28)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "°"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(261, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(8, 28)
        Me.Label8.TabIndex = 73
        Me.Label8.Text = "'"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(331, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(8, 28)
        Me.Label9.TabIndex = 74
        Me.Label9.Text = """"
        '
        'CMDVIDEO1
        '
        Me.CMDVIDEO1.BackColor = System.Drawing.SystemColors.Control
        Me.CMDVIDEO1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDVIDEO1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDVIDEO1.Location = New System.Drawing.Point(9, 479)
        Me.CMDVIDEO1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CMDVIDEO1.Name = "CMDVIDEO1"
        Me.CMDVIDEO1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDVIDEO1.Size = New System.Drawing.Size(138, 64)
        Me.CMDVIDEO1.TabIndex = 81
        Me.CMDVIDEO1.Text = "VIDEO"
        Me.CMDVIDEO1.UseVisualStyleBackColor = False
        '
        'FormCONVGEOUTM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(963, 556)
        Me.Controls.Add(Me.CMDVIDEO1)
        Me.Controls.Add(Me.BTMARCAPT)
        Me.Controls.Add(Me.BTINDIPT)
        Me.Controls.Add(Me.BTSELEPT)
        Me.Controls.Add(Me.TXTFUSO)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.CMDCALCULA)
        Me.Controls.Add(Me.TXTUTMX)
        Me.Controls.Add(Me.TXTUTMY)
        Me.Controls.Add(Me.TXTLOG)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.CMDSAIR)
        Me.Controls.Add(Me.TXTLOM)
        Me.Controls.Add(Me.TXTLOS)
        Me.Controls.Add(Me.TXTLAG)
        Me.Controls.Add(Me.TXTLAM)
        Me.Controls.Add(Me.TXTLAS)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.RTCONV)
        Me.Controls.Add(Me.LBLX)
        Me.Controls.Add(Me.LBLY)
        Me.Controls.Add(Me.LBLHEMISFERIO)
        Me.Controls.Add(Me.LBLMERIDIANO)
        Me.Controls.Add(Me.LBLLONGITUDE)
        Me.Controls.Add(Me.LBLLATITUDE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LBLCONV0A)
        Me.Controls.Add(Me.LBLCONV0B)
        Me.Controls.Add(Me.LBLCONV1A)
        Me.Controls.Add(Me.LBLCONV1B)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "FormCONVGEOUTM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONVERTE GEO > UTM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
