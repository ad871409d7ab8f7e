<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG22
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG22))
        PictureBox1 = New PictureBox()
        LBLCONFIGURA = New Label()
        BTNOK = New Button()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(503, 9)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(467, 508)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 11
        PictureBox1.TabStop = False
        ' 
        ' LBLCONFIGURA
        ' 
        LBLCONFIGURA.BackColor = SystemColors.HighlightText
        LBLCONFIGURA.BorderStyle = BorderStyle.Fixed3D
        LBLCONFIGURA.FlatStyle = FlatStyle.Flat
        LBLCONFIGURA.Font = New Drawing.Font("Microsoft Sans Serif", 10.2F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        LBLCONFIGURA.ForeColor = Color.Black
        LBLCONFIGURA.Location = New Point(12, 9)
        LBLCONFIGURA.Name = "LBLCONFIGURA"
        LBLCONFIGURA.Size = New Size(485, 508)
        LBLCONFIGURA.TabIndex = 10
        LBLCONFIGURA.Text = resources.GetString("LBLCONFIGURA.Text")
        LBLCONFIGURA.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' BTNOK
        ' 
        BTNOK.BackColor = Color.Chartreuse
        BTNOK.FlatStyle = FlatStyle.Flat
        BTNOK.Font = New Drawing.Font("Microsoft Sans Serif", 19.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        BTNOK.Location = New Point(503, 544)
        BTNOK.Name = "BTNOK"
        BTNOK.Size = New Size(275, 60)
        BTNOK.TabIndex = 9
        BTNOK.Text = "OK"
        BTNOK.UseVisualStyleBackColor = False
        ' 
        ' FormMSG22
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(979, 618)
        Controls.Add(PictureBox1)
        Controls.Add(LBLCONFIGURA)
        Controls.Add(BTNOK)
        Name = "FormMSG22"
        Text = "FormMSG22"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LBLCONFIGURA As Label
    Friend WithEvents BTNOK As Button
End Class
