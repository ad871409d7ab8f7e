<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG1))
        Me.LBLCONFIGURA = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BTNOK1 = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBLCONFIGURA
        '
        Me.LBLCONFIGURA.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBLCONFIGURA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLCONFIGURA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LBLCONFIGURA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONFIGURA.ForeColor = System.Drawing.Color.Maroon
        Me.LBLCONFIGURA.Location = New System.Drawing.Point(12, 9)
        Me.LBLCONFIGURA.Name = "LBLCONFIGURA"
        Me.LBLCONFIGURA.Size = New System.Drawing.Size(582, 234)
        Me.LBLCONFIGURA.TabIndex = 10
        Me.LBLCONFIGURA.Text = resources.GetString("LBLCONFIGURA.Text")
        Me.LBLCONFIGURA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(367, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(603, 563)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'BTNOK1
        '
        Me.BTNOK1.BackColor = System.Drawing.Color.Aqua
        Me.BTNOK1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNOK1.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNOK1.Location = New System.Drawing.Point(367, 578)
        Me.BTNOK1.Name = "BTNOK1"
        Me.BTNOK1.Size = New System.Drawing.Size(198, 60)
        Me.BTNOK1.TabIndex = 9
        Me.BTNOK1.Text = "OK"
        Me.BTNOK1.UseVisualStyleBackColor = False
        '
        'FormMSG1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(977, 650)
        Me.Controls.Add(Me.LBLCONFIGURA)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BTNOK1)
        Me.Name = "FormMSG1"
        Me.Text = "FormMSG1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBLCONFIGURA As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents BTNOK1 As Button
End Class
