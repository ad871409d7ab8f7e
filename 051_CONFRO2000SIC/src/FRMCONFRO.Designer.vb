<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMCONFRO
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BTCONFRO32 = New System.Windows.Forms.Button()
        Me.BTCONFRO6 = New System.Windows.Forms.Button()
        Me.BTCONFRO5 = New System.Windows.Forms.Button()
        Me.BTCONFRO4 = New System.Windows.Forms.Button()
        Me.BTCONFRO31 = New System.Windows.Forms.Button()
        Me.BTCONFRO11 = New System.Windows.Forms.Button()
        Me.BTCONFRO1 = New System.Windows.Forms.Button()
        Me.BRVIDEOAULA = New System.Windows.Forms.Button()
        Me.BTSAIR = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BTCONFRO32)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO6)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO5)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO4)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO31)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(437, 317)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CONSULTA CONFRONTANTES SICAR"
        '
        'BTCONFRO32
        '
        Me.BTCONFRO32.BackColor = System.Drawing.Color.LightSalmon
        Me.BTCONFRO32.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO32.Location = New System.Drawing.Point(9, 100)
        Me.BTCONFRO32.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO32.Name = "BTCONFRO32"
        Me.BTCONFRO32.Size = New System.Drawing.Size(419, 38)
        Me.BTCONFRO32.TabIndex = 12
        Me.BTCONFRO32.Text = "      ONR - RI DIGITAL"
        Me.BTCONFRO32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTCONFRO32.UseVisualStyleBackColor = False
        '
        'BTCONFRO6
        '
        Me.BTCONFRO6.BackColor = System.Drawing.Color.Khaki
        Me.BTCONFRO6.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO6.Location = New System.Drawing.Point(11, 259)
        Me.BTCONFRO6.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO6.Name = "BTCONFRO6"
        Me.BTCONFRO6.Size = New System.Drawing.Size(417, 38)
        Me.BTCONFRO6.TabIndex = 11
        Me.BTCONFRO6.Text = "BR-IRT-VOVKA IMPORTA POLIGONOS"
        Me.BTCONFRO6.UseVisualStyleBackColor = False
        '
        'BTCONFRO5
        '
        Me.BTCONFRO5.BackColor = System.Drawing.Color.Khaki
        Me.BTCONFRO5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO5.Location = New System.Drawing.Point(9, 208)
        Me.BTCONFRO5.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO5.Name = "BTCONFRO5"
        Me.BTCONFRO5.Size = New System.Drawing.Size(419, 38)
        Me.BTCONFRO5.TabIndex = 10
        Me.BTCONFRO5.Text = "VOVKA-IDENTIFICAR AREAS CADASTRADAS"
        Me.BTCONFRO5.UseVisualStyleBackColor = False
        '
        'BTCONFRO4
        '
        Me.BTCONFRO4.BackColor = System.Drawing.Color.Khaki
        Me.BTCONFRO4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO4.Location = New System.Drawing.Point(11, 162)
        Me.BTCONFRO4.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO4.Name = "BTCONFRO4"
        Me.BTCONFRO4.Size = New System.Drawing.Size(419, 38)
        Me.BTCONFRO4.TabIndex = 9
        Me.BTCONFRO4.Text = "BR-IRT-VOVKA VISUALIZA COMO IMAGENS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.BTCONFRO4.UseVisualStyleBackColor = False
        '
        'BTCONFRO31
        '
        Me.BTCONFRO31.BackColor = System.Drawing.Color.Aqua
        Me.BTCONFRO31.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO31.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO31.Location = New System.Drawing.Point(11, 40)
        Me.BTCONFRO31.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO31.Name = "BTCONFRO31"
        Me.BTCONFRO31.Size = New System.Drawing.Size(419, 38)
        Me.BTCONFRO31.TabIndex = 2
        Me.BTCONFRO31.Text = "      UMAP-UMBRELLA"
        Me.BTCONFRO31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTCONFRO31.UseVisualStyleBackColor = False
        '
        'BTCONFRO11
        '
        Me.BTCONFRO11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTCONFRO11.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO11.Location = New System.Drawing.Point(345, 532)
        Me.BTCONFRO11.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO11.Name = "BTCONFRO11"
        Me.BTCONFRO11.Size = New System.Drawing.Size(85, 38)
        Me.BTCONFRO11.TabIndex = 7
        Me.BTCONFRO11.Text = "GERAL"
        Me.BTCONFRO11.UseVisualStyleBackColor = False
        '
        'BTCONFRO1
        '
        Me.BTCONFRO1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTCONFRO1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO1.Location = New System.Drawing.Point(13, 532)
        Me.BTCONFRO1.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO1.Name = "BTCONFRO1"
        Me.BTCONFRO1.Size = New System.Drawing.Size(328, 38)
        Me.BTCONFRO1.TabIndex = 1
        Me.BTCONFRO1.Text = " CONFROMAP - VALNERO"
        Me.BTCONFRO1.UseVisualStyleBackColor = False
        '
        'BRVIDEOAULA
        '
        Me.BRVIDEOAULA.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BRVIDEOAULA.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BRVIDEOAULA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BRVIDEOAULA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRVIDEOAULA.Location = New System.Drawing.Point(17, 398)
        Me.BRVIDEOAULA.Margin = New System.Windows.Forms.Padding(4)
        Me.BRVIDEOAULA.Name = "BRVIDEOAULA"
        Me.BRVIDEOAULA.Size = New System.Drawing.Size(200, 44)
        Me.BRVIDEOAULA.TabIndex = 5
        Me.BRVIDEOAULA.Text = "VIDEO AULAS (7)"
        Me.BRVIDEOAULA.UseVisualStyleBackColor = False
        '
        'BTSAIR
        '
        Me.BTSAIR.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BTSAIR.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTSAIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTSAIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTSAIR.Location = New System.Drawing.Point(235, 398)
        Me.BTSAIR.Margin = New System.Windows.Forms.Padding(4)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(200, 44)
        Me.BTSAIR.TabIndex = 6
        Me.BTSAIR.Text = "S A I R"
        Me.BTSAIR.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(17, 347)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(417, 30)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "IMPORTAR E BAIXAR ARQUIVOS SICAR"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FRMCONFRO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.OldLace
        Me.ClientSize = New System.Drawing.Size(453, 460)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BRVIDEOAULA)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BTCONFRO11)
        Me.Controls.Add(Me.BTCONFRO1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "FRMCONFRO"
        Me.Text = "CONFRO2000 - CONSULTA CONFRONTANTES SICAR"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BTCONFRO31 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO1 As System.Windows.Forms.Button
    Friend WithEvents BRVIDEOAULA As System.Windows.Forms.Button
    Friend WithEvents BTSAIR As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO11 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO6 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO5 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO4 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO32 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
