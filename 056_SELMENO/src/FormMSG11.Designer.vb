<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG11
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG11))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBLCONFIGURA = New System.Windows.Forms.Label()
        Me.BTNOK = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(545, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(425, 537)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'LBLCONFIGURA
        '
        Me.LBLCONFIGURA.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBLCONFIGURA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLCONFIGURA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LBLCONFIGURA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONFIGURA.ForeColor = System.Drawing.Color.Black
        Me.LBLCONFIGURA.Location = New System.Drawing.Point(12, 9)
        Me.LBLCONFIGURA.Name = "LBLCONFIGURA"
        Me.LBLCONFIGURA.Size = New System.Drawing.Size(527, 537)
        Me.LBLCONFIGURA.TabIndex = 7
        Me.LBLCONFIGURA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTNOK
        '
        Me.BTNOK.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BTNOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTNOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNOK.Location = New System.Drawing.Point(545, 581)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(421, 60)
        Me.BTNOK.TabIndex = 6
        Me.BTNOK.Text = "OK"
        Me.BTNOK.UseVisualStyleBackColor = False
        '
        'FormMSG11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 649)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LBLCONFIGURA)
        Me.Controls.Add(Me.BTNOK)
        Me.Name = "FormMSG11"
        Me.Text = "FormMSG11"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LBLCONFIGURA As Label
    Friend WithEvents BTNOK As Button
End Class
