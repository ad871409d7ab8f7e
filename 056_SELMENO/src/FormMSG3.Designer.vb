<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMSG3
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LBLCONFIGURA As System.Windows.Forms.Label
    Friend WithEvents BTN3 As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG3))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBLCONFIGURA = New System.Windows.Forms.Label()
        Me.BTN3 = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(503, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(467, 508)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 11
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
        Me.LBLCONFIGURA.Size = New System.Drawing.Size(485, 553)
        Me.LBLCONFIGURA.TabIndex = 10
        Me.LBLCONFIGURA.Text = resources.GetString("LBLCONFIGURA.Text")
        Me.LBLCONFIGURA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN3
        '
        Me.BTN3.BackColor = System.Drawing.Color.Chartreuse
        Me.BTN3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN3.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN3.Location = New System.Drawing.Point(170, 578)
        Me.BTN3.Name = "BTN3"
        Me.BTN3.Size = New System.Drawing.Size(600, 60)
        Me.BTN3.TabIndex = 9
        Me.BTN3.Text = "3/5 OK > PROXIMO >>>"
        Me.BTN3.UseVisualStyleBackColor = False
        '
        'FormMSG3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(979, 658)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LBLCONFIGURA)
        Me.Controls.Add(Me.BTN3)
        Me.Name = "FormMSG3"
        Me.Text = "FormMSG3"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
