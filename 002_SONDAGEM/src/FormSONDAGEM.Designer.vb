<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormSONDAGEM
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
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents CMDFR1 As System.Windows.Forms.Button
    Public WithEvents CMDFR2 As System.Windows.Forms.Button
    Public WithEvents CMDFR3 As System.Windows.Forms.Button
    Public WithEvents FRMSONDAGEM As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents Label58 As System.Windows.Forms.Label
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents TXTPROF1S As System.Windows.Forms.TextBox
    Public WithEvents TXTELC1 As System.Windows.Forms.TextBox
    Public WithEvents TXTELC2 As System.Windows.Forms.TextBox
    Public WithEvents TXTELC3 As System.Windows.Forms.TextBox
    Public WithEvents TXTDATAFS As System.Windows.Forms.TextBox
    Public WithEvents TXTHOFS1 As System.Windows.Forms.TextBox
    Public WithEvents TXTHOFS2 As System.Windows.Forms.TextBox
    Public WithEvents TXTHOFS3 As System.Windows.Forms.TextBox
    Public WithEvents TXTHOFS4 As System.Windows.Forms.TextBox
    Public WithEvents TXTNAFS1 As System.Windows.Forms.TextBox
    Public WithEvents TXTNAFS2 As System.Windows.Forms.TextBox
    Public WithEvents TXTNAFS3 As System.Windows.Forms.TextBox
    Public WithEvents TXTNAFS4 As System.Windows.Forms.TextBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
