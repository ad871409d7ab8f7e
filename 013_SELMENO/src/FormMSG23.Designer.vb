<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG23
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG23))
        Me.LBLCONFIGURA2 = New System.Windows.Forms.Label()
        Me.LBLCONFIGURA1 = New System.Windows.Forms.Label()
        Me.BTN5 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBLCONFIGURA2
        '
        Me.LBLCONFIGURA2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBLCONFIGURA2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLCONFIGURA2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LBLCONFIGURA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONFIGURA2.ForeColor = System.Drawing.Color.Black
        Me.LBLCONFIGURA2.Location = New System.Drawing.Point(12, 238)
        Me.LBLCONFIGURA2.Name = "LBLCONFIGURA2"
        Me.LBLCONFIGURA2.Size = New System.Drawing.Size(958, 308)
        Me.LBLCONFIGURA2.TabIndex = 11
        Me.LBLCONFIGURA2.Text = resources.GetString("LBLCONFIGURA2.Text")
        Me.LBLCONFIGURA2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBLCONFIGURA1
        '
        Me.LBLCONFIGURA1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBLCONFIGURA1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLCONFIGURA1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LBLCONFIGURA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLCONFIGURA1.ForeColor = System.Drawing.Color.Black
        Me.LBLCONFIGURA1.Location = New System.Drawing.Point(12, 9)
        Me.LBLCONFIGURA1.Name = "LBLCONFIGURA1"
        Me.LBLCONFIGURA1.Size = New System.Drawing.Size(958, 199)
        Me.LBLCONFIGURA1.TabIndex = 10
        Me.LBLCONFIGURA1.Text = resources.GetString("LBLCONFIGURA1.Text")
        Me.LBLCONFIGURA1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BTN5
        '
        Me.BTN5.BackColor = System.Drawing.Color.Crimson
        Me.BTN5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN5.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN5.Location = New System.Drawing.Point(421, 561)
        Me.BTN5.Name = "BTN5"
        Me.BTN5.Size = New System.Drawing.Size(174, 60)
        Me.BTN5.TabIndex = 9
        Me.BTN5.Text = "OK"
        Me.BTN5.UseVisualStyleBackColor = False
        '
        'FormMSG23
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(985, 633)
        Me.Controls.Add(Me.LBLCONFIGURA2)
        Me.Controls.Add(Me.LBLCONFIGURA1)
        Me.Controls.Add(Me.BTN5)
        Me.Name = "FormMSG23"
        Me.Text = "FormMSG23"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBLCONFIGURA2 As Label
    Friend WithEvents LBLCONFIGURA1 As Label
    Friend WithEvents BTN5 As Button
End Class
