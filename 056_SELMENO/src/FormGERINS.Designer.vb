<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGERINS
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
        LBLNSE = New Label()
        LSTLISTAINS = New ListBox()
        BTSAIR = New Button()
        BTREMOVE = New Button()
        SuspendLayout()
        ' 
        ' LBLNSE
        ' 
        LBLNSE.AutoSize = True
        LBLNSE.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBLNSE.Location = New Point(12, 8)
        LBLNSE.Name = "LBLNSE"
        LBLNSE.Size = New Size(65, 16)
        LBLNSE.TabIndex = 7
        LBLNSE.Text = "LBLNSE"
        ' 
        ' LSTLISTAINS
        ' 
        LSTLISTAINS.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LSTLISTAINS.FormattingEnabled = True
        LSTLISTAINS.ItemHeight = 16
        LSTLISTAINS.Location = New Point(12, 40)
        LSTLISTAINS.Name = "LSTLISTAINS"
        LSTLISTAINS.Size = New Size(387, 116)
        LSTLISTAINS.TabIndex = 6
        ' 
        ' BTSAIR
        ' 
        BTSAIR.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        BTSAIR.Location = New Point(265, 173)
        BTSAIR.Name = "BTSAIR"
        BTSAIR.Size = New Size(134, 29)
        BTSAIR.TabIndex = 5
        BTSAIR.Text = "SAIR"
        BTSAIR.UseVisualStyleBackColor = True
        ' 
        ' BTREMOVE
        ' 
        BTREMOVE.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        BTREMOVE.Location = New Point(12, 173)
        BTREMOVE.Name = "BTREMOVE"
        BTREMOVE.Size = New Size(227, 29)
        BTREMOVE.TabIndex = 4
        BTREMOVE.Text = "REMOVER"
        BTREMOVE.UseVisualStyleBackColor = True
        ' 
        ' FormGERINS
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.MenuHighlight
        ClientSize = New Size(412, 214)
        Controls.Add(LBLNSE)
        Controls.Add(LSTLISTAINS)
        Controls.Add(BTSAIR)
        Controls.Add(BTREMOVE)
        Name = "FormGERINS"
        Text = "GERENCIAR INSTALAÇÕES"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents LBLNSE As Label
    Friend WithEvents LSTLISTAINS As ListBox
    Friend WithEvents BTSAIR As Button
    Friend WithEvents BTREMOVE As Button
End Class
