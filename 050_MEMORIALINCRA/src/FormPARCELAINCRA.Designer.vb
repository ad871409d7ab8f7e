<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPARCELAINCRA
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
        Me.TXTCODIGO = New System.Windows.Forms.TextBox()
        Me.BTCOLAR = New System.Windows.Forms.Button()
        Me.BTCONSULTAR = New System.Windows.Forms.Button()
        Me.BTSAIR = New System.Windows.Forms.Button()
        Me.BTIMPORTAR = New System.Windows.Forms.Button()
        Me.BTVISUALIZAR = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TXTCODIGO
        '
        Me.TXTCODIGO.Location = New System.Drawing.Point(16, 14)
        Me.TXTCODIGO.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.TXTCODIGO.Name = "TXTCODIGO"
        Me.TXTCODIGO.Size = New System.Drawing.Size(516, 34)
        Me.TXTCODIGO.TabIndex = 0
        '
        'BTCOLAR
        '
        Me.BTCOLAR.Location = New System.Drawing.Point(542, 12)
        Me.BTCOLAR.Name = "BTCOLAR"
        Me.BTCOLAR.Size = New System.Drawing.Size(135, 36)
        Me.BTCOLAR.TabIndex = 1
        Me.BTCOLAR.Text = "< COLAR"
        Me.BTCOLAR.UseVisualStyleBackColor = True
        '
        'BTCONSULTAR
        '
        Me.BTCONSULTAR.Enabled = False
        Me.BTCONSULTAR.Location = New System.Drawing.Point(16, 64)
        Me.BTCONSULTAR.Name = "BTCONSULTAR"
        Me.BTCONSULTAR.Size = New System.Drawing.Size(164, 35)
        Me.BTCONSULTAR.TabIndex = 2
        Me.BTCONSULTAR.Text = "CONSULTAR"
        Me.BTCONSULTAR.UseVisualStyleBackColor = True
        '
        'BTSAIR
        '
        Me.BTSAIR.Location = New System.Drawing.Point(542, 64)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(135, 35)
        Me.BTSAIR.TabIndex = 3
        Me.BTSAIR.Text = "SAIR"
        Me.BTSAIR.UseVisualStyleBackColor = True
        '
        'BTIMPORTAR
        '
        Me.BTIMPORTAR.Location = New System.Drawing.Point(374, 64)
        Me.BTIMPORTAR.Name = "BTIMPORTAR"
        Me.BTIMPORTAR.Size = New System.Drawing.Size(158, 35)
        Me.BTIMPORTAR.TabIndex = 4
        Me.BTIMPORTAR.Text = "IMPORTAR"
        Me.BTIMPORTAR.UseVisualStyleBackColor = True
        '
        'BTVISUALIZAR
        '
        Me.BTVISUALIZAR.Enabled = False
        Me.BTVISUALIZAR.Location = New System.Drawing.Point(186, 64)
        Me.BTVISUALIZAR.Name = "BTVISUALIZAR"
        Me.BTVISUALIZAR.Size = New System.Drawing.Size(182, 35)
        Me.BTVISUALIZAR.TabIndex = 5
        Me.BTVISUALIZAR.Text = "VISUALIZAR"
        Me.BTVISUALIZAR.UseVisualStyleBackColor = True
        Me.BTVISUALIZAR.Visible = False
        '
        'FormPARCELAINCRA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(16.0!, 26.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(692, 111)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTVISUALIZAR)
        Me.Controls.Add(Me.BTIMPORTAR)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BTCONSULTAR)
        Me.Controls.Add(Me.BTCOLAR)
        Me.Controls.Add(Me.TXTCODIGO)
        Me.Font = New System.Drawing.Font("Lucida Console", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPARCELAINCRA"
        Me.Text = "PARCELA DO INCRA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TXTCODIGO As System.Windows.Forms.TextBox
    Friend WithEvents BTCOLAR As System.Windows.Forms.Button
    Friend WithEvents BTCONSULTAR As System.Windows.Forms.Button
    Friend WithEvents BTSAIR As System.Windows.Forms.Button
    Friend WithEvents BTIMPORTAR As System.Windows.Forms.Button
    Friend WithEvents BTVISUALIZAR As System.Windows.Forms.Button
End Class
