<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCONVUTMGEO
	Inherits System.Windows.Forms.Form
#Region "Código gerado pelo Windows Form Designer "

    'Form substitui Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
	Public WithEvents CMDSAIR As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
	Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
	Public WithEvents LBLHEMISFERIO As System.Windows.Forms.Label
	Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents CMDCALCULA As System.Windows.Forms.Button
	Public WithEvents BTINDIPT As System.Windows.Forms.Button
	Public WithEvents BTSELEPT As System.Windows.Forms.Button
	Public WithEvents TXTUTMX As System.Windows.Forms.TextBox
	Public WithEvents TXTUTMY As System.Windows.Forms.TextBox
	Public WithEvents LBLX As System.Windows.Forms.Label
	Public WithEvents LBLY As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents ComboBox7 As System.Windows.Forms.ComboBox
	Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox
	Public WithEvents CMDSELECIONA As System.Windows.Forms.Button
	Public WithEvents ComboBox8 As System.Windows.Forms.ComboBox
	Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
	Public WithEvents RTCONV As System.Windows.Forms.TextBox
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents CMDVIDEO2 As System.Windows.Forms.Button
    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CMDSAIR = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.LBLHEMISFERIO = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CMDCALCULA = New System.Windows.Forms.Button()
        Me.BTINDIPT = New System.Windows.Forms.Button()
        Me.BTSELEPT = New System.Windows.Forms.Button()
        Me.TXTUTMX = New System.Windows.Forms.TextBox()
        Me.TXTUTMY = New System.Windows.Forms.TextBox()
        Me.LBLX = New System.Windows.Forms.Label()
        Me.LBLY = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.CMDSELECIONA = New System.Windows.Forms.Button()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.RTCONV = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CMDVIDEO2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(25, 32)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(332, 36)
        Me.ComboBox1.TabIndex = 24
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSAIR.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(708, 589)
        Me.CMDSAIR.Margin = New System.Windows.Forms.Padding(4)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(166, 50)
        Me.CMDSAIR.TabIndex = 25
        Me.CMDSAIR.Text = "S A I R"
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(25, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(332, 28)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "TIPO DE CONVERSÃO"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(251, 76)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(119, 20)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "FUSO - MC"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(249, 100)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(108, 29)
        Me.ComboBox3.TabIndex = 59
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.Location = New System.Drawing.Point(381, 100)
        Me.ComboBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(55, 29)
        Me.ComboBox4.TabIndex = 57
        '
        'LBLHEMISFERIO
        '
        Me.LBLHEMISFERIO.BackColor = System.Drawing.SystemColors.Control
        Me.LBLHEMISFERIO.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLHEMISFERIO.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLHEMISFERIO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLHEMISFERIO.Location = New System.Drawing.Point(364, 76)
        Me.LBLHEMISFERIO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBLHEMISFERIO.Name = "LBLHEMISFERIO"
        Me.LBLHEMISFERIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLHEMISFERIO.Size = New System.Drawing.Size(83, 20)
        Me.LBLHEMISFERIO.TabIndex = 58
        Me.LBLHEMISFERIO.Text = "HEMISFERIO"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(25, 100)
        Me.ComboBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(185, 29)
        Me.ComboBox2.TabIndex = 55
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(27, 76)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(187, 20)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "DATUM / ELIPSOIDE"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CMDCALCULA)
        Me.GroupBox1.Controls.Add(Me.BTINDIPT)
        Me.GroupBox1.Controls.Add(Me.BTSELEPT)
        Me.GroupBox1.Controls.Add(Me.TXTUTMX)
        Me.GroupBox1.Controls.Add(Me.TXTUTMY)
        Me.GroupBox1.Controls.Add(Me.LBLX)
        Me.GroupBox1.Controls.Add(Me.LBLY)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 139)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(451, 203)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "COORDENADA"
        '
        'CMDCALCULA
        '
        Me.CMDCALCULA.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CMDCALCULA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDCALCULA.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCALCULA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCALCULA.Location = New System.Drawing.Point(15, 139)
        Me.CMDCALCULA.Margin = New System.Windows.Forms.Padding(4)
        Me.CMDCALCULA.Name = "CMDCALCULA"
        Me.CMDCALCULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCALCULA.Size = New System.Drawing.Size(417, 56)
        Me.CMDCALCULA.TabIndex = 48
        Me.CMDCALCULA.Text = "CALCULAR >>>"
        Me.CMDCALCULA.UseVisualStyleBackColor = False
        '
        'BTINDIPT
        '
        Me.BTINDIPT.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BTINDIPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTINDIPT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTINDIPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTINDIPT.Location = New System.Drawing.Point(240, 25)
        Me.BTINDIPT.Margin = New System.Windows.Forms.Padding(4)
        Me.BTINDIPT.Name = "BTINDIPT"
        Me.BTINDIPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTINDIPT.Size = New System.Drawing.Size(187, 55)
        Me.BTINDIPT.TabIndex = 41
        Me.BTINDIPT.Text = "Indicar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTINDIPT.UseVisualStyleBackColor = False
        '
        'BTSELEPT
        '
        Me.BTSELEPT.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BTSELEPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTSELEPT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTSELEPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTSELEPT.Location = New System.Drawing.Point(15, 25)
        Me.BTSELEPT.Margin = New System.Windows.Forms.Padding(4)
        Me.BTSELEPT.Name = "BTSELEPT"
        Me.BTSELEPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTSELEPT.Size = New System.Drawing.Size(186, 55)
        Me.BTSELEPT.TabIndex = 40
        Me.BTSELEPT.Text = "Selecionar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTSELEPT.UseVisualStyleBackColor = False
        '
        'TXTUTMX
        '
        Me.TXTUTMX.AcceptsReturn = True
        Me.TXTUTMX.BackColor = System.Drawing.SystemColors.Control
        Me.TXTUTMX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMX.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMX.Location = New System.Drawing.Point(15, 102)
        Me.TXTUTMX.Margin = New System.Windows.Forms.Padding(4)
        Me.TXTUTMX.MaxLength = 0
        Me.TXTUTMX.Name = "TXTUTMX"
        Me.TXTUTMX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMX.Size = New System.Drawing.Size(185, 28)
        Me.TXTUTMX.TabIndex = 18
        Me.TXTUTMX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTUTMY
        '
        Me.TXTUTMY.AcceptsReturn = True
        Me.TXTUTMY.BackColor = System.Drawing.SystemColors.Control
        Me.TXTUTMY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMY.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMY.Location = New System.Drawing.Point(240, 102)
        Me.TXTUTMY.Margin = New System.Windows.Forms.Padding(4)
        Me.TXTUTMY.MaxLength = 0
        Me.TXTUTMY.Name = "TXTUTMY"
        Me.TXTUTMY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMY.Size = New System.Drawing.Size(185, 28)
        Me.TXTUTMY.TabIndex = 19
        Me.TXTUTMY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LBLX
        '
        Me.LBLX.BackColor = System.Drawing.SystemColors.Control
        Me.LBLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLX.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLX.Location = New System.Drawing.Point(15, 84)
        Me.LBLX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBLX.Name = "LBLX"
        Me.LBLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLX.Size = New System.Drawing.Size(184, 22)
        Me.LBLX.TabIndex = 20
        Me.LBLX.Text = "UTM ESTE (X)"
        '
        'LBLY
        '
        Me.LBLY.BackColor = System.Drawing.SystemColors.Control
        Me.LBLY.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLY.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLY.Location = New System.Drawing.Point(240, 84)
        Me.LBLY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBLY.Name = "LBLY"
        Me.LBLY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLY.Size = New System.Drawing.Size(196, 22)
        Me.LBLY.TabIndex = 21
        Me.LBLY.Text = "UTM NORTE (Y)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ComboBox7)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.CMDSELECIONA)
        Me.GroupBox2.Controls.Add(Me.ComboBox8)
        Me.GroupBox2.Controls.Add(Me.ComboBox5)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 350)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(453, 308)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ARQUIVO"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(155, 166)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(223, 20)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "FORMATO GEO (SAIDA)"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(252, 97)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(187, 21)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "EXTENSÃO ARQUIVO"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 100)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(197, 21)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "SEPARADOR COLUNAS"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(169, 26)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(239, 20)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "FORMATO UTM (ENTRADA)"
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox7.Enabled = False
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(256, 121)
        Me.ComboBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox7.Size = New System.Drawing.Size(172, 29)
        Me.ComboBox7.TabIndex = 51
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox6.Enabled = False
        Me.ComboBox6.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox6.Location = New System.Drawing.Point(5, 121)
        Me.ComboBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(199, 29)
        Me.ComboBox6.TabIndex = 50
        '
        'CMDSELECIONA
        '
        Me.CMDSELECIONA.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CMDSELECIONA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONA.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONA.Location = New System.Drawing.Point(8, 236)
        Me.CMDSELECIONA.Margin = New System.Windows.Forms.Padding(4)
        Me.CMDSELECIONA.Name = "CMDSELECIONA"
        Me.CMDSELECIONA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONA.Size = New System.Drawing.Size(421, 58)
        Me.CMDSELECIONA.TabIndex = 49
        Me.CMDSELECIONA.Text = "SELECIONAR E CALCULAR >>>"
        Me.CMDSELECIONA.UseVisualStyleBackColor = False
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox8.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox8.Location = New System.Drawing.Point(8, 190)
        Me.ComboBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox8.Size = New System.Drawing.Size(420, 29)
        Me.ComboBox8.TabIndex = 2
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(5, 49)
        Me.ComboBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(423, 29)
        Me.ComboBox5.TabIndex = 1
        '
        'RTCONV
        '
        Me.RTCONV.AcceptsReturn = True
        Me.RTCONV.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RTCONV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RTCONV.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTCONV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RTCONV.Location = New System.Drawing.Point(470, 4)
        Me.RTCONV.Margin = New System.Windows.Forms.Padding(4)
        Me.RTCONV.MaxLength = 0
        Me.RTCONV.Multiline = True
        Me.RTCONV.Name = "RTCONV"
        Me.RTCONV.ReadOnly = True
        Me.RTCONV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RTCONV.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RTCONV.Size = New System.Drawing.Size(404, 544)
        Me.RTCONV.TabIndex = 63
        Me.RTCONV.WordWrap = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CMDVIDEO2
        '
        Me.CMDVIDEO2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CMDVIDEO2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDVIDEO2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDVIDEO2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDVIDEO2.Location = New System.Drawing.Point(470, 589)
        Me.CMDVIDEO2.Margin = New System.Windows.Forms.Padding(4)
        Me.CMDVIDEO2.Name = "CMDVIDEO2"
        Me.CMDVIDEO2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDVIDEO2.Size = New System.Drawing.Size(166, 50)
        Me.CMDVIDEO2.TabIndex = 64
        Me.CMDVIDEO2.Text = "VIDEO"
        Me.CMDVIDEO2.UseVisualStyleBackColor = False
        '
        'FormCONVUTMGEO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(898, 671)
        Me.Controls.Add(Me.CMDVIDEO2)
        Me.Controls.Add(Me.RTCONV)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.LBLHEMISFERIO)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CMDSAIR)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCONVUTMGEO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Converte UTM para GEO"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
