<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG21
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG21))
        LBLCONFIGURA = New Label()
        PictureBox1 = New PictureBox()
        BTNOK = New Button()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LBLCONFIGURA
        ' 
        LBLCONFIGURA.BackColor = SystemColors.HighlightText
        LBLCONFIGURA.BorderStyle = BorderStyle.Fixed3D
        LBLCONFIGURA.FlatStyle = FlatStyle.Flat
        LBLCONFIGURA.Font = New Drawing.Font("Microsoft Sans Serif", 24F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        LBLCONFIGURA.ForeColor = Color.Black
        LBLCONFIGURA.Location = New Point(12, 9)
        LBLCONFIGURA.Name = "LBLCONFIGURA"
        LBLCONFIGURA.Size = New Size(558, 520)
        LBLCONFIGURA.TabIndex = 7
        LBLCONFIGURA.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(576, 12)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(408, 517)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 8
        PictureBox1.TabStop = False
        ' 
        ' BTNOK
        ' 
        BTNOK.BackColor = Color.DarkGoldenrod
        BTNOK.FlatStyle = FlatStyle.Flat
        BTNOK.Font = New Drawing.Font("Microsoft Sans Serif", 19.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        BTNOK.Location = New Point(576, 557)
        BTNOK.Name = "BTNOK"
        BTNOK.Size = New Size(199, 60)
        BTNOK.TabIndex = 6
        BTNOK.Text = "OK"
        BTNOK.UseVisualStyleBackColor = False
        ' 
        ' FormMSG21
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(998, 635)
        Controls.Add(LBLCONFIGURA)
        Controls.Add(PictureBox1)
        Controls.Add(BTNOK)
        Name = "FormMSG21"
        Text = "FormMSG21"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LBLCONFIGURA As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents BTNOK As Button
End Class
