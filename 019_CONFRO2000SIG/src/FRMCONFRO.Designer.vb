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
        Me.BTCONFRO5 = New System.Windows.Forms.Button()
        Me.BTCONFRO11 = New System.Windows.Forms.Button()
        Me.BTCONFRO6 = New System.Windows.Forms.Button()
        Me.BTCONFRO4 = New System.Windows.Forms.Button()
        Me.BTCONFRO3 = New System.Windows.Forms.Button()
        Me.BTCONFRO1 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.BTCONFRO21 = New System.Windows.Forms.Button()
        Me.BTCONFRO22 = New System.Windows.Forms.Button()
        Me.BRVIDEOAULA = New System.Windows.Forms.Button()
        Me.BTSAIR = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BTCONFRO5)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO11)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO6)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO4)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO3)
        Me.GroupBox1.Controls.Add(Me.BTCONFRO1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(441, 312)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CONSULTA CONFRONTANTES SIGEF / SNCI"
        '
        'BTCONFRO5
        '
        Me.BTCONFRO5.BackColor = System.Drawing.Color.Yellow
        Me.BTCONFRO5.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO5.Location = New System.Drawing.Point(11, 194)
        Me.BTCONFRO5.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO5.Name = "BTCONFRO5"
        Me.BTCONFRO5.Size = New System.Drawing.Size(418, 38)
        Me.BTCONFRO5.TabIndex = 9
        Me.BTCONFRO5.Text = "BR-IRT-VOVKA IMPORTA POLIGONOS"
        Me.BTCONFRO5.UseVisualStyleBackColor = False
        '
        'BTCONFRO11
        '
        Me.BTCONFRO11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTCONFRO11.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO11.Location = New System.Drawing.Point(343, 41)
        Me.BTCONFRO11.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO11.Name = "BTCONFRO11"
        Me.BTCONFRO11.Size = New System.Drawing.Size(86, 38)
        Me.BTCONFRO11.TabIndex = 7
        Me.BTCONFRO11.Text = "GERAL"
        Me.BTCONFRO11.UseVisualStyleBackColor = False
        '
        'BTCONFRO6
        '
        Me.BTCONFRO6.BackColor = System.Drawing.Color.Gold
        Me.BTCONFRO6.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO6.Location = New System.Drawing.Point(9, 252)
        Me.BTCONFRO6.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO6.Name = "BTCONFRO6"
        Me.BTCONFRO6.Size = New System.Drawing.Size(420, 38)
        Me.BTCONFRO6.TabIndex = 5
        Me.BTCONFRO6.Text = "GEOSERVER - UMAP"
        Me.BTCONFRO6.UseVisualStyleBackColor = False
        '
        'BTCONFRO4
        '
        Me.BTCONFRO4.BackColor = System.Drawing.Color.Yellow
        Me.BTCONFRO4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO4.Location = New System.Drawing.Point(9, 148)
        Me.BTCONFRO4.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO4.Name = "BTCONFRO4"
        Me.BTCONFRO4.Size = New System.Drawing.Size(420, 38)
        Me.BTCONFRO4.TabIndex = 3
        Me.BTCONFRO4.Text = "GEOSERVER-VOVKA"
        Me.BTCONFRO4.UseVisualStyleBackColor = False
        '
        'BTCONFRO3
        '
        Me.BTCONFRO3.BackColor = System.Drawing.Color.Aqua
        Me.BTCONFRO3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO3.Location = New System.Drawing.Point(8, 95)
        Me.BTCONFRO3.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO3.Name = "BTCONFRO3"
        Me.BTCONFRO3.Size = New System.Drawing.Size(421, 38)
        Me.BTCONFRO3.TabIndex = 2
        Me.BTCONFRO3.Text = "UMAP-UMBRELLA"
        Me.BTCONFRO3.UseVisualStyleBackColor = False
        '
        'BTCONFRO1
        '
        Me.BTCONFRO1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTCONFRO1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO1.Location = New System.Drawing.Point(9, 41)
        Me.BTCONFRO1.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO1.Name = "BTCONFRO1"
        Me.BTCONFRO1.Size = New System.Drawing.Size(326, 38)
        Me.BTCONFRO1.TabIndex = 1
        Me.BTCONFRO1.Text = " CONFROMAP - VALNERO"
        Me.BTCONFRO1.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.BTCONFRO21)
        Me.GroupBox3.Controls.Add(Me.BTCONFRO22)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 343)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(441, 102)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "IMPORTA PARCELAS (online)"
        '
        'BTCONFRO21
        '
        Me.BTCONFRO21.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.BTCONFRO21.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO21.Location = New System.Drawing.Point(11, 44)
        Me.BTCONFRO21.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO21.Name = "BTCONFRO21"
        Me.BTCONFRO21.Size = New System.Drawing.Size(205, 42)
        Me.BTCONFRO21.TabIndex = 5
        Me.BTCONFRO21.Text = "SIGEF (CSV)"
        Me.BTCONFRO21.UseVisualStyleBackColor = False
        '
        'BTCONFRO22
        '
        Me.BTCONFRO22.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.BTCONFRO22.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTCONFRO22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTCONFRO22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONFRO22.Location = New System.Drawing.Point(224, 44)
        Me.BTCONFRO22.Margin = New System.Windows.Forms.Padding(4)
        Me.BTCONFRO22.Name = "BTCONFRO22"
        Me.BTCONFRO22.Size = New System.Drawing.Size(205, 42)
        Me.BTCONFRO22.TabIndex = 4
        Me.BTCONFRO22.Text = "SNCI (CSV)"
        Me.BTCONFRO22.UseVisualStyleBackColor = False
        '
        'BRVIDEOAULA
        '
        Me.BRVIDEOAULA.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BRVIDEOAULA.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BRVIDEOAULA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BRVIDEOAULA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRVIDEOAULA.Location = New System.Drawing.Point(19, 464)
        Me.BRVIDEOAULA.Margin = New System.Windows.Forms.Padding(4)
        Me.BRVIDEOAULA.Name = "BRVIDEOAULA"
        Me.BRVIDEOAULA.Size = New System.Drawing.Size(205, 44)
        Me.BRVIDEOAULA.TabIndex = 5
        Me.BRVIDEOAULA.Text = "VIDEO AULAS (8)"
        Me.BRVIDEOAULA.UseVisualStyleBackColor = False
        '
        'BTSAIR
        '
        Me.BTSAIR.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BTSAIR.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BTSAIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTSAIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTSAIR.Location = New System.Drawing.Point(232, 464)
        Me.BTSAIR.Margin = New System.Windows.Forms.Padding(4)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(205, 44)
        Me.BTSAIR.TabIndex = 6
        Me.BTSAIR.Text = "S A I R"
        Me.BTSAIR.UseVisualStyleBackColor = False
        '
        'FRMCONFRO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(461, 526)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BRVIDEOAULA)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "FRMCONFRO"
        Me.Text = "CONFRO2000 - CONSULTA CONFRONTANTES"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BTCONFRO4 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO3 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BTCONFRO21 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO22 As System.Windows.Forms.Button
    Friend WithEvents BRVIDEOAULA As System.Windows.Forms.Button
    Friend WithEvents BTSAIR As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO6 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO11 As System.Windows.Forms.Button
    Friend WithEvents BTCONFRO5 As Button
End Class
