<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG0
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormMSG0))
        PictureBox1 = New PictureBox()
        LBLCONFIGURA = New Label()
        BTNOK0 = New Button()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(545, 12)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(425, 537)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 8
        PictureBox1.TabStop = False
        ' 
        ' LBLCONFIGURA
        ' 
        LBLCONFIGURA.BackColor = SystemColors.HighlightText
        LBLCONFIGURA.BorderStyle = BorderStyle.Fixed3D
        LBLCONFIGURA.FlatStyle = FlatStyle.Flat
        LBLCONFIGURA.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBLCONFIGURA.ForeColor = Color.Black
        LBLCONFIGURA.Location = New Point(12, 9)
        LBLCONFIGURA.Name = "LBLCONFIGURA"
        LBLCONFIGURA.Size = New Size(527, 537)
        LBLCONFIGURA.TabIndex = 7
        LBLCONFIGURA.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' BTNOK0
        ' 
        BTNOK0.BackColor = SystemColors.ActiveCaption
        BTNOK0.FlatStyle = FlatStyle.Flat
        BTNOK0.Font = New Font("Microsoft Sans Serif", 19.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        BTNOK0.Location = New Point(545, 581)
        BTNOK0.Name = "BTNOK0"
        BTNOK0.Size = New Size(421, 60)
        BTNOK0.TabIndex = 6
        BTNOK0.Text = "OK"
        BTNOK0.UseVisualStyleBackColor = False
        ' 
        ' FormMSG0
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(978, 649)
        Controls.Add(PictureBox1)
        Controls.Add(LBLCONFIGURA)
        Controls.Add(BTNOK0)
        Name = "FormMSG0"
        Text = "FormMSG0"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LBLCONFIGURA As Label
    Friend WithEvents BTNOK0 As Button
End Class
