<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRIDIGITAL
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
        Me.BTCONSULTAR1 = New System.Windows.Forms.Button()
        Me.BTCOLAR1 = New System.Windows.Forms.Button()
        Me.TXTCODSNCI = New System.Windows.Forms.TextBox()
        Me.BTCONSULTAR2 = New System.Windows.Forms.Button()
        Me.BTCOLAR2 = New System.Windows.Forms.Button()
        Me.TXTCODSIGEF = New System.Windows.Forms.TextBox()
        Me.LBLSNCI = New System.Windows.Forms.Label()
        Me.LBLSIGEF = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BTSAIR
        '
        Me.BTSAIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTSAIR.Location = New System.Drawing.Point(581, 207)
        Me.BTSAIR.Name = "BTSAIR"
        Me.BTSAIR.Size = New System.Drawing.Size(164, 35)
        Me.BTSAIR.TabIndex = 9
        Me.BTSAIR.Text = "SAIR"
        Me.BTSAIR.UseVisualStyleBackColor = True
        '
        'BTCONSULTAR1
        '
        Me.BTCONSULTAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONSULTAR1.Location = New System.Drawing.Point(336, 52)
        Me.BTCONSULTAR1.Name = "BTCONSULTAR1"
        Me.BTCONSULTAR1.Size = New System.Drawing.Size(164, 35)
        Me.BTCONSULTAR1.TabIndex = 8
        Me.BTCONSULTAR1.Text = "CONSULTAR"
        Me.BTCONSULTAR1.UseVisualStyleBackColor = True
        '
        'BTCOLAR1
        '
        Me.BTCOLAR1.Location = New System.Drawing.Point(248, 51)
        Me.BTCOLAR1.Name = "BTCOLAR1"
        Me.BTCOLAR1.Size = New System.Drawing.Size(82, 36)
        Me.BTCOLAR1.TabIndex = 7
        Me.BTCOLAR1.Text = "< COLAR"
        Me.BTCOLAR1.UseVisualStyleBackColor = True
        '
        'TXTCODSNCI
        '
        Me.TXTCODSNCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCODSNCI.Location = New System.Drawing.Point(16, 57)
        Me.TXTCODSNCI.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.TXTCODSNCI.Name = "TXTCODSNCI"
        Me.TXTCODSNCI.Size = New System.Drawing.Size(222, 30)
        Me.TXTCODSNCI.TabIndex = 6
        Me.TXTCODSNCI.Text = "081008000136-89"
        '
        'BTCONSULTAR2
        '
        Me.BTCONSULTAR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTCONSULTAR2.Location = New System.Drawing.Point(581, 143)
        Me.BTCONSULTAR2.Name = "BTCONSULTAR2"
        Me.BTCONSULTAR2.Size = New System.Drawing.Size(164, 35)
        Me.BTCONSULTAR2.TabIndex = 12
        Me.BTCONSULTAR2.Text = "CONSULTAR"
        Me.BTCONSULTAR2.UseVisualStyleBackColor = True
        '
        'BTCOLAR2
        '
        Me.BTCOLAR2.Location = New System.Drawing.Point(494, 142)
        Me.BTCOLAR2.Name = "BTCOLAR2"
        Me.BTCOLAR2.Size = New System.Drawing.Size(81, 36)
        Me.BTCOLAR2.TabIndex = 11
        Me.BTCOLAR2.Text = "< COLAR"
        Me.BTCOLAR2.UseVisualStyleBackColor = True
        '
        'TXTCODSIGEF
        '
        Me.TXTCODSIGEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCODSIGEF.Location = New System.Drawing.Point(16, 148)
        Me.TXTCODSIGEF.Margin = New System.Windows.Forms.Padding(7, 5, 7, 5)
        Me.TXTCODSIGEF.Name = "TXTCODSIGEF"
        Me.TXTCODSIGEF.Size = New System.Drawing.Size(468, 30)
        Me.TXTCODSIGEF.TabIndex = 10
        Me.TXTCODSIGEF.Text = "0573e447-f2e0-40e8-ab64-0d7c11cf5746"
        '
        'LBLSNCI
        '
        Me.LBLSNCI.AutoSize = True
        Me.LBLSNCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLSNCI.Location = New System.Drawing.Point(12, 22)
        Me.LBLSNCI.Name = "LBLSNCI"
        Me.LBLSNCI.Size = New System.Drawing.Size(338, 20)
        Me.LBLSNCI.TabIndex = 13
        Me.LBLSNCI.Text = "CODIGO IMOVEL SNCI (1a. E 2a. NORMA)"
        '
        'LBLSIGEF
        '
        Me.LBLSIGEF.AutoSize = True
        Me.LBLSIGEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLSIGEF.Location = New System.Drawing.Point(12, 123)
        Me.LBLSIGEF.Name = "LBLSIGEF"
        Me.LBLSIGEF.Size = New System.Drawing.Size(305, 20)
        Me.LBLSIGEF.TabIndex = 14
        Me.LBLSIGEF.Text = "CODIGO IMOVEL SIGEF (3a. NORMA)"
        '
        'FormRIDIGITAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 257)
        Me.Controls.Add(Me.LBLSIGEF)
        Me.Controls.Add(Me.LBLSNCI)
        Me.Controls.Add(Me.BTCONSULTAR2)
        Me.Controls.Add(Me.BTCOLAR2)
        Me.Controls.Add(Me.TXTCODSIGEF)
        Me.Controls.Add(Me.BTSAIR)
        Me.Controls.Add(Me.BTCONSULTAR1)
        Me.Controls.Add(Me.BTCOLAR1)
        Me.Controls.Add(Me.TXTCODSNCI)
        Me.Name = "FormRIDIGITAL"
        Me.Text = "ACESSO REGISTRO DE IMOVEIS DIGITAL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BTSAIR As System.Windows.Forms.Button
    Friend WithEvents BTCONSULTAR1 As System.Windows.Forms.Button
    Friend WithEvents BTCOLAR1 As System.Windows.Forms.Button
    Friend WithEvents TXTCODSNCI As System.Windows.Forms.TextBox
    Friend WithEvents BTCONSULTAR2 As System.Windows.Forms.Button
    Friend WithEvents BTCOLAR2 As System.Windows.Forms.Button
    Friend WithEvents TXTCODSIGEF As System.Windows.Forms.TextBox
    Friend WithEvents LBLSNCI As System.Windows.Forms.Label
    Friend WithEvents LBLSIGEF As System.Windows.Forms.Label
End Class
