<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCONVUTMGEOX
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

    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents CMDSAIR As System.Windows.Forms.Button
    Public WithEvents RTCONV As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.CMDSAIR = New System.Windows.Forms.Button
        Me.RTCONV = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CMDCALCULA = New System.Windows.Forms.Button
        Me.BTINDIPT = New System.Windows.Forms.Button
        Me.BTSELEPT = New System.Windows.Forms.Button
        Me.TXTUTMX = New System.Windows.Forms.TextBox
        Me.TXTUTMY = New System.Windows.Forms.TextBox
        Me.LBLX = New System.Windows.Forms.Label
        Me.LBLY = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.CMDSELECIONA = New System.Windows.Forms.Button
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.LBLHEMISFERIO = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(12, 39)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(387, 48)
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(9, 140)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(183, 32)
        Me.ComboBox2.TabIndex = 1
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.SystemColors.Control
        Me.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSAIR.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(422, 39)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(372, 44)
        Me.CMDSAIR.TabIndex = 19
        Me.CMDSAIR.Text = "S A I R"
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'RTCONV
        '
        Me.RTCONV.AcceptsReturn = True
        Me.RTCONV.BackColor = System.Drawing.SystemColors.Control
        Me.RTCONV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RTCONV.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTCONV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RTCONV.Location = New System.Drawing.Point(422, 200)
        Me.RTCONV.MaxLength = 0
        Me.RTCONV.Multiline = True
        Me.RTCONV.Name = "RTCONV"
        Me.RTCONV.ReadOnly = True
        Me.RTCONV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RTCONV.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.RTCONV.Size = New System.Drawing.Size(392, 481)
        Me.RTCONV.TabIndex = 35
        Me.RTCONV.WordWrap = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(192, 27)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "TIPO DE CONVERSÃO"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(200, 26)
        Me.Label3.TabIndex = 24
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
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 191)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 245)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "COORDENADA"
        '
        'CMDCALCULA
        '
        Me.CMDCALCULA.BackColor = System.Drawing.SystemColors.Control
        Me.CMDCALCULA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDCALCULA.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCALCULA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCALCULA.Location = New System.Drawing.Point(7, 183)
        Me.CMDCALCULA.Name = "CMDCALCULA"
        Me.CMDCALCULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCALCULA.Size = New System.Drawing.Size(333, 44)
        Me.CMDCALCULA.TabIndex = 48
        Me.CMDCALCULA.Text = "CALCULAR >>>"
        Me.CMDCALCULA.UseVisualStyleBackColor = False
        '
        'BTINDIPT
        '
        Me.BTINDIPT.BackColor = System.Drawing.SystemColors.Control
        Me.BTINDIPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTINDIPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTINDIPT.Location = New System.Drawing.Point(193, 38)
        Me.BTINDIPT.Name = "BTINDIPT"
        Me.BTINDIPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTINDIPT.Size = New System.Drawing.Size(150, 50)
        Me.BTINDIPT.TabIndex = 41
        Me.BTINDIPT.Text = "Indicar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTINDIPT.UseVisualStyleBackColor = False
        '
        'BTSELEPT
        '
        Me.BTSELEPT.BackColor = System.Drawing.SystemColors.Control
        Me.BTSELEPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTSELEPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTSELEPT.Location = New System.Drawing.Point(11, 38)
        Me.BTSELEPT.Name = "BTSELEPT"
        Me.BTSELEPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTSELEPT.Size = New System.Drawing.Size(150, 50)
        Me.BTSELEPT.TabIndex = 40
        Me.BTSELEPT.Text = "Selecionar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ponto UTM"
        Me.BTSELEPT.UseVisualStyleBackColor = False
        '
        'TXTUTMX
        '
        Me.TXTUTMX.AcceptsReturn = True
        Me.TXTUTMX.BackColor = System.Drawing.SystemColors.Control
        Me.TXTUTMX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMX.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMX.Location = New System.Drawing.Point(11, 132)
        Me.TXTUTMX.MaxLength = 0
        Me.TXTUTMX.Name = "TXTUTMX"
        Me.TXTUTMX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMX.Size = New System.Drawing.Size(150, 35)
        Me.TXTUTMX.TabIndex = 18
        Me.TXTUTMX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXTUTMY
        '
        Me.TXTUTMY.AcceptsReturn = True
        Me.TXTUTMY.BackColor = System.Drawing.SystemColors.Control
        Me.TXTUTMY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTUTMY.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTUTMY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTUTMY.Location = New System.Drawing.Point(193, 132)
        Me.TXTUTMY.MaxLength = 0
        Me.TXTUTMY.Name = "TXTUTMY"
        Me.TXTUTMY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTUTMY.Size = New System.Drawing.Size(150, 35)
        Me.TXTUTMY.TabIndex = 19
        Me.TXTUTMY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LBLX
        '
        Me.LBLX.BackColor = System.Drawing.SystemColors.Control
        Me.LBLX.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLX.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLX.Location = New System.Drawing.Point(11, 102)
        Me.LBLX.Name = "LBLX"
        Me.LBLX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLX.Size = New System.Drawing.Size(138, 27)
        Me.LBLX.TabIndex = 20
        Me.LBLX.Text = "UTM ESTE (X)"
        '
        'LBLY
        '
        Me.LBLY.BackColor = System.Drawing.SystemColors.Control
        Me.LBLY.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLY.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLY.Location = New System.Drawing.Point(193, 102)
        Me.LBLY.Name = "LBLY"
        Me.LBLY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLY.Size = New System.Drawing.Size(147, 23)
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
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(16, 442)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(383, 255)
        Me.GroupBox2.TabIndex = 41
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ARQUIVO"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(116, 137)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(167, 16)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "FORMATO GEO (SAIDA)"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(210, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(150, 16)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "EXTENSÃO ARQUIVO"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(6, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(148, 16)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "SEPARADOR COLUNAS"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(127, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(179, 16)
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
        Me.ComboBox7.Location = New System.Drawing.Point(197, 99)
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
        Me.ComboBox6.Location = New System.Drawing.Point(4, 99)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(172, 29)
        Me.ComboBox6.TabIndex = 50
        '
        'CMDSELECIONA
        '
        Me.CMDSELECIONA.BackColor = System.Drawing.SystemColors.Control
        Me.CMDSELECIONA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONA.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONA.Location = New System.Drawing.Point(6, 195)
        Me.CMDSELECIONA.Name = "CMDSELECIONA"
        Me.CMDSELECIONA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSELECIONA.Size = New System.Drawing.Size(363, 44)
        Me.CMDSELECIONA.TabIndex = 49
        Me.CMDSELECIONA.Text = "SELECIONAR E CALCULAR >>>"
        Me.CMDSELECIONA.UseVisualStyleBackColor = False
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox8.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox8.Location = New System.Drawing.Point(6, 156)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox8.Size = New System.Drawing.Size(363, 24)
        Me.ComboBox8.TabIndex = 2
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(4, 46)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(365, 29)
        Me.ComboBox5.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(207, 111)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(101, 26)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "FUSO - MC"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(210, 140)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(112, 32)
        Me.ComboBox3.TabIndex = 53
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Control
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.Location = New System.Drawing.Point(338, 140)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(61, 32)
        Me.ComboBox4.TabIndex = 51
        '
        'LBLHEMISFERIO
        '
        Me.LBLHEMISFERIO.BackColor = System.Drawing.SystemColors.Control
        Me.LBLHEMISFERIO.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBLHEMISFERIO.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLHEMISFERIO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBLHEMISFERIO.Location = New System.Drawing.Point(325, 115)
        Me.LBLHEMISFERIO.Name = "LBLHEMISFERIO"
        Me.LBLHEMISFERIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBLHEMISFERIO.Size = New System.Drawing.Size(88, 16)
        Me.LBLHEMISFERIO.TabIndex = 52
        Me.LBLHEMISFERIO.Text = "HEMISFERIO"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormCONVUTMGEO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(817, 709)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.LBLHEMISFERIO)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.CMDSAIR)
        Me.Controls.Add(Me.RTCONV)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCONVUTMGEO"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONVERTE UTM > GEO"
        Me.TransparencyKey = System.Drawing.Color.White
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents BTINDIPT As System.Windows.Forms.Button
    Public WithEvents BTSELEPT As System.Windows.Forms.Button
    Public WithEvents TXTUTMX As System.Windows.Forms.TextBox
    Public WithEvents TXTUTMY As System.Windows.Forms.TextBox
    Public WithEvents LBLX As System.Windows.Forms.Label
    Public WithEvents LBLY As System.Windows.Forms.Label
    Public WithEvents CMDCALCULA As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents LBLHEMISFERIO As System.Windows.Forms.Label
    Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Public WithEvents CMDSELECIONA As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
End Class
