<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTOPOSOLI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTOPOSOLI))
        Me.LBLCONFIGURA = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BTOK = New System.Windows.Forms.Button()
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
        Me.LBLCONFIGURA.Location = New System.Drawing.Point(9, 12)
        Me.LBLCONFIGURA.Name = "LBLCONFIGURA"
        Me.LBLCONFIGURA.Size = New System.Drawing.Size(582, 234)
        Me.LBLCONFIGURA.TabIndex = 10
        Me.LBLCONFIGURA.Text = resources.GetString("LBLCONFIGURA.Text")
        Me.LBLCONFIGURA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(364, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(603, 563)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'BTOK
        '
        Me.BTOK.BackColor = System.Drawing.Color.Aqua
        Me.BTOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTOK.Location = New System.Drawing.Point(364, 587)
        Me.BTOK.Name = "BTOK"
        Me.BTOK.Size = New System.Drawing.Size(171, 60)
        Me.BTOK.TabIndex = 9
        Me.BTOK.Text = "OK"
        Me.BTOK.UseVisualStyleBackColor = False
        '
        'FormTOPOSOLI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 659)
        Me.Controls.Add(Me.LBLCONFIGURA)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BTOK)
        Me.Name = "FormTOPOSOLI"
        Me.Text = "FormTOPOSOLI"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBLCONFIGURA As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BTOK As System.Windows.Forms.Button
End Class
