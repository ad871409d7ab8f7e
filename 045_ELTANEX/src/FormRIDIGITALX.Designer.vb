<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormRIDIGITALX
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LBLSICAR = New System.Windows.Forms.Label()
        Me.BTSAIR = New System.Windows.Forms.Button()
        Me.BTCONSULTAR = New System.Windows.Forms.Button()
        Me.BTCOLAR = New System.Windows.Forms.Button()
        Me.TXTCODSICAR = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'LBLSICAR
        '
        Me.LBLSICAR.AutoSize = True
        Me.LBLSICAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLSICAR.Location = New System.Drawing.Point(12, 9)
        Me.LBLSICAR.Name = "LBLSICAR"
        Me.LBLSICAR.Size = New System.Drawing.Size(200, 20)
        Me.LBLSICAR.TabIndex = 22
        Me.LBLSICAR.Text = "CODIGO IMOVEL SICAR"
        '
        'BTSAIR
        '
        Me.BTSAIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTSAIR.Location = New System.Drawing.Point(411, 97)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(164, 35)
        Me.BTSAIR.TabIndex = 18
        Me.BTSAIR.Text = "SAIR"
        Me.BTSAIR.UseVisualStyleBackColor = True
        '
        'BTCONSULTAR
        '
        Me.BTCONSULTAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONSULTAR.Location = New System.Drawing.Point(16, 97)
        Me.BTCONSULTAR.Name = "BTCONSULTAR"
        Me.BTCONSULTAR.Size = New System.Drawing.Size(164, 35)
        Me.BTCONSULTAR.TabIndex = 17
        Me.BTCONSULTAR.Text = "CONSULTAR"
        Me.BTCONSULTAR.UseVisualStyleBackColor = True
        '
        'BTCOLAR
        '
        Me.BTCOLAR.Location = New System.Drawing.Point(595, 44)
        Me.BTCOLAR.Name = "BTCOLAR"
        Me.BTCOLAR.Size = New System.Drawing.Size(82, 36)
        Me.BTCOLAR.TabIndex = 16
        Me.BTCOLAR.Text = "< COLAR"
        Me.BTCOLAR.UseVisualStyleBackColor = True
        '
        'TXTCODSICAR
        '
        Me.TXTCODSICAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCODSICAR.Location = New System.Drawing.Point(16, 44)
        Me.TXTCODSICAR.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.TXTCODSICAR.Name = "TXTCODSICAR"
        Me.TXTCODSICAR.Size = New System.Drawing.Size(559, 30)
        Me.TXTCODSICAR.TabIndex = 15
        Me.TXTCODSICAR.Text = "RJ-3300000-0123456789ABCDEF0123456789ABCDEF"
        '
        'FormRIDIGITALX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 161)
        Me.Controls.Add(Me.LBLSICAR)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BTCONSULTAR)
        Me.Controls.Add(Me.BTCOLAR)
        Me.Controls.Add(Me.TXTCODSICAR)
        Me.Name = "FormRIDIGITALX"
        Me.Text = "FormRIDIGITAL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBLSICAR As Label
    Friend WithEvents BTSAIR As Button
    Friend WithEvents BTCONSULTAR As Button
    Friend WithEvents BTCOLAR As Button
    Friend WithEvents TXTCODSICAR As TextBox
End Class
