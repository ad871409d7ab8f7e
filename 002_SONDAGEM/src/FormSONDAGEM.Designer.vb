Partial Class FormSONDAGEM
    Inherits System.Windows.Forms.Form

    Public WithEvents TXTPROF2S As System.Windows.Forms.TextBox
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents TXTTEXTO1 As System.Windows.Forms.TextBox
    Public WithEvents LBMATERIAL As System.Windows.Forms.ListBox
    Public WithEvents CMDDELM As System.Windows.Forms.Button
    Public WithEvents CMDOKM As System.Windows.Forms.Button
    Public WithEvents TXTTEXTO2 As System.Windows.Forms.TextBox
    Public WithEvents TXTTEXTO3 As System.Windows.Forms.TextBox
    Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents TXTTEXTO As System.Windows.Forms.TextBox
    Public WithEvents TXTCOMEN As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label64 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents TXTPROFS As System.Windows.Forms.TextBox
    Public WithEvents TXTCA1S As System.Windows.Forms.TextBox
    Public WithEvents TXTGO1S As System.Windows.Forms.TextBox
    Public WithEvents TXTCA2S As System.Windows.Forms.TextBox
    Public WithEvents TXTGO2S As System.Windows.Forms.TextBox
    Public WithEvents TXTCA3S As System.Windows.Forms.TextBox
    Public WithEvents TXTGO3S As System.Windows.Forms.TextBox
    Public WithEvents LBGOLPES As System.Windows.Forms.ListBox
    Public WithEvents CMDOK As System.Windows.Forms.Button
    Public WithEvents CMDDEL As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents CMDSAIR As System.Windows.Forms.Button
    Public WithEvents CMDDESENHAR As System.Windows.Forms.Button
    Public WithEvents CMDSALVARDADOS As System.Windows.Forms.Button
    Public WithEvents CMDABRIRDADOS As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
End Class
