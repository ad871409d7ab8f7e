<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMSG23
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMSG23))
        LBLCONFIGURA2 = New Label()
        LBLCONFIGURA1 = New Label()
        BTN5 = New Button()
        SuspendLayout()
        ' 
        ' LBLCONFIGURA2
        ' 
        LBLCONFIGURA2.BackColor = SystemColors.HighlightText
        LBLCONFIGURA2.BorderStyle = BorderStyle.Fixed3D
        LBLCONFIGURA2.FlatStyle = FlatStyle.Flat
        LBLCONFIGURA2.Font = New Drawing.Font("Microsoft Sans Serif", 10.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        LBLCONFIGURA2.ForeColor = Color.Black
        LBLCONFIGURA2.Location = New Point(12, 238)
        LBLCONFIGURA2.Name = "LBLCONFIGURA2"
        LBLCONFIGURA2.Size = New Size(958, 308)
        LBLCONFIGURA2.TabIndex = 11
        LBLCONFIGURA2.Text = resources.GetString("LBLCONFIGURA2.Text")
        LBLCONFIGURA2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' LBLCONFIGURA1
        ' 
        LBLCONFIGURA1.BackColor = SystemColors.HighlightText
        LBLCONFIGURA1.BorderStyle = BorderStyle.Fixed3D
        LBLCONFIGURA1.FlatStyle = FlatStyle.Flat
        LBLCONFIGURA1.Font = New Drawing.Font("Microsoft Sans Serif", 13.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        LBLCONFIGURA1.ForeColor = Color.Black
        LBLCONFIGURA1.Location = New Point(12, 9)
        LBLCONFIGURA1.Name = "LBLCONFIGURA1"
        LBLCONFIGURA1.Size = New Size(958, 199)
        LBLCONFIGURA1.TabIndex = 10
        LBLCONFIGURA1.Text = resources.GetString("LBLCONFIGURA1.Text")
        LBLCONFIGURA1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' BTN5
        ' 
        BTN5.BackColor = Color.Crimson
        BTN5.FlatStyle = FlatStyle.Flat
        BTN5.Font = New Drawing.Font("Microsoft Sans Serif", 19.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        BTN5.Location = New Point(421, 561)
        BTN5.Name = "BTN5"
        BTN5.Size = New Size(174, 60)
        BTN5.TabIndex = 9
        BTN5.Text = "OK"
        BTN5.UseVisualStyleBackColor = False
        ' 
        ' FormMSG23
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(985, 633)
        Controls.Add(LBLCONFIGURA2)
        Controls.Add(LBLCONFIGURA1)
        Controls.Add(BTN5)
        Name = "FormMSG23"
        Text = "FormMSG23"
        ResumeLayout(False)
    End Sub

    Friend WithEvents LBLCONFIGURA2 As Label
    Friend WithEvents LBLCONFIGURA1 As Label
    Friend WithEvents BTN5 As Button
End Class
