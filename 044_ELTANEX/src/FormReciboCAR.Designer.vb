<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReciboCAR
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BTSAIR = New System.Windows.Forms.Button()
        Me.BTBAIXAR = New System.Windows.Forms.Button()
        Me.TXTCODIGO = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BTSAIR
        '
        Me.BTSAIR.Location = New System.Drawing.Point(388, 64)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(191, 35)
        Me.BTSAIR.TabIndex = 9
        Me.BTSAIR.Text = "SAIR"
        Me.BTSAIR.UseVisualStyleBackColor = True
        '
        'BTBAIXAR
        '
        Me.BTBAIXAR.Location = New System.Drawing.Point(7, 64)
        Me.BTBAIXAR.Name = "BTBAIXAR"
        Me.BTBAIXAR.Size = New System.Drawing.Size(189, 35)
        Me.BTBAIXAR.TabIndex = 8
        Me.BTBAIXAR.Text = "CONSULTAR RECIBO"
        Me.BTBAIXAR.UseVisualStyleBackColor = True
        '
        'TXTCODIGO
        '
        Me.TXTCODIGO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCODIGO.Location = New System.Drawing.Point(7, 14)
        Me.TXTCODIGO.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.TXTCODIGO.Name = "TXTCODIGO"
        Me.TXTCODIGO.Size = New System.Drawing.Size(572, 30)
        Me.TXTCODIGO.TabIndex = 6
        '
        'FormReciboCAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 107)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BTBAIXAR)
        Me.Controls.Add(Me.TXTCODIGO)
        Me.Name = "FormReciboCAR"
        Me.Text = "FormReciboCAR"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BTSAIR As System.Windows.Forms.Button
    Friend WithEvents BTBAIXAR As System.Windows.Forms.Button
    Friend WithEvents TXTCODIGO As System.Windows.Forms.TextBox
End Class
