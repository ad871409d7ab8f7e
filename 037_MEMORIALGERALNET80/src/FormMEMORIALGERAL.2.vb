' Declares a Windows Forms window's controls as WithEvents fields, plus a set of String arrays
' that hold parsed data, and handles the form's creation and disposal. The constructor hands all
' control setup to InitializeComponent, so the control fields stay Nothing until that call
' returns. The arrays are allocated as field initializers when an instance is created, before
' InitializeComponent runs, and stay alive for the form's lifetime. Dispose frees the components
' container only on an explicit dispose, then always passes on to the base Form.
Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public WithEvents LBL02 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets any method with a matching Handles clause receive this control's events, and
    ''' assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Public WithEvents TXT02 As System.Windows.Forms.TextBox
    Public WithEvents TXT03 As System.Windows.Forms.TextBox
    Public WithEvents LBL03 As System.Windows.Forms.Label
    Public WithEvents TXT04 As System.Windows.Forms.TextBox
    Public WithEvents LBL04 As System.Windows.Forms.Label
    Public WithEvents TXT05 As System.Windows.Forms.TextBox
    Public WithEvents LBL05 As System.Windows.Forms.Label
    Public WithEvents TXT07 As System.Windows.Forms.TextBox
    Public WithEvents LBL07 As System.Windows.Forms.Label
    Public WithEvents GRBOX_GERAL As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Public WithEvents GRBOX2 As System.Windows.Forms.GroupBox
    Public WithEvents LBPONTOS As ListBox
    Public WithEvents TXTPONTO As TextBox
    Public WithEvents TXTCONFRONTANTE As TextBox
    Public WithEvents TXTSITUACAO As TextBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox33 As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents GRBOX3 As System.Windows.Forms.GroupBox
    Public WithEvents CMDSAIR As System.Windows.Forms.Button
    Public WithEvents CMDINSERIRFORMATO As System.Windows.Forms.Button
    Public WithEvents CMDGERARMEMORIALDOC As System.Windows.Forms.Button
    Public WithEvents CMDQUADROANALITICO As System.Windows.Forms.Button
    Public WithEvents CMDSALVARDADOS As System.Windows.Forms.Button
    Public WithEvents CMDSELECIONARPOLILINHA As System.Windows.Forms.Button
    Public WithEvents CMDABRIRDADOS As System.Windows.Forms.Button
    Public WithEvents GRBOX4 As System.Windows.Forms.GroupBox

    ' DIMENSIONAMENTO DAS VARIÁVEIS DE LEITURA DO BLOCO XDADOSGERAIS (FORMATO ASCII DO ARQUIVO 3MEMORIAL.TXT)
    Dim PI As Double = 3.14159265358979
    ''' <summary>
    ''' An upper bound of 99999 gives each of these arrays 100000 slots, indexed 0 to 99999. Values
    ''' are kept as text, so they must be converted before any arithmetic.
    ''' </summary>
    Dim XVERTICE(99999) As String
    Dim XPONTO(99999) As String
    Dim XDISTANCIA(99999) As String
    Dim XAZIMUTE(99999) As String
    Dim XCOORDX(99999) As String
    Dim XCOORDY(99999) As String
    Dim XSITUACAO(99999) As String
    Dim XCONFRONTA(99999) As String
    Dim XFESCALA(99999) As String
    Dim XLATITUDE(99999) As String
    Dim XLONGITUDE(99999) As String
    Dim XLATDEC(99999) As String
    Dim XLONDEC(99999) As String
    Dim XCOORDZ(99999) As String
    Dim XRAIO(99999) As String
    Dim XCOMP(99999) As String
    ''' <summary>
    ''' The number here is also the upper bound, so XLPONTO(4) holds five entries and XLHE(1) holds
    ''' two.
    ''' </summary>
    Dim XLPONTO(4) As String
    Dim XLSITUA(5) As String
    Dim XLCONFRO(4) As String
    Dim XLSITUAX(5) As String
    Dim XLCONFROX(4) As String
    Dim XLMC(7) As String
    Dim XLESC(19) As String
    Dim XLHE(1) As String
    Dim XLFOR(5) As String
    Dim XLDATUM(3) As String
    Dim XLNCDA(5) As String
    Dim XLNCDD(4) As String
    Dim XLNCDC(6) As String
    Dim XLNCDG(8) As String

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True on an explicit Dispose call. On a finalizer pass it is False, and the
        ' components container is left alone.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' This runs in both cases, so the base Form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub
End Class
