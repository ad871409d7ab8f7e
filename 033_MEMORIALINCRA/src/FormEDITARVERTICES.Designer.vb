Partial Class FormEDITARVERTICES
    Inherits System.Windows.Forms.Form

    Private WithEvents grd As DataGridView
    Private WithEvents pnlClip As Panel
    Private WithEvents hbar As HScrollBar
    Private WithEvents vbar As VScrollBar
    Private pnlGrid As Panel
    Private WithEvents btnOK As Button
    Private WithEvents btnVoltar As Button
    Private WithEvents pnlBase As Panel
    Private tip As ToolTip

End Class
