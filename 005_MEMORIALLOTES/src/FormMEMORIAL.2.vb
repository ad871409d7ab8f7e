' Declares the form's controls, its private field storage and its construction and disposal.
' Controls are declared WithEvents so their events can be handled with Handles clauses. The
' constructor runs InitializeComponent, and Dispose releases the components container before
' deferring to the base Form.
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public WithEvents LBL02 As Label
    Public WithEvents TXT02 As TextBox
    Public WithEvents TXT03 As TextBox
    Public WithEvents LBL03 As Label
    Public WithEvents TXT04 As TextBox
    Public WithEvents LBL04 As Label
    Public WithEvents TXT05 As TextBox
    Public WithEvents LBL05 As Label
    Public WithEvents TXT07 As TextBox
    Public WithEvents LBL07 As Label
    Public WithEvents GRBOX_GERAL As GroupBox
    Public WithEvents Label10 As Label
    Public WithEvents Label11 As Label
    Public WithEvents ComboBox5 As ComboBox
    Public WithEvents ComboBox6 As ComboBox
    Public WithEvents GRBOX2 As GroupBox
    Public WithEvents LBPONTOS As ListBox
    Public WithEvents TXTPONTO As TextBox
    Public WithEvents TXTCONFRONTANTE As TextBox
    Public WithEvents TXTSITUACAO As TextBox
    Public WithEvents ComboBox2 As ComboBox
    Public WithEvents ComboBox33 As ComboBox
    Public WithEvents Label12 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label18 As Label
    Public WithEvents Label19 As Label
    Public WithEvents Label20 As Label
    Public WithEvents Label22 As Label
    Public WithEvents ComboBox1 As ComboBox
    Public WithEvents GRBOX3 As GroupBox
    Public WithEvents CMDSAIR As Button
    Public WithEvents CMDINSERIRFORMATO As Button
    Public WithEvents CMDGERARMEMORIALDOC As Button
    Public WithEvents CMDQUADROANALITICO As Button
    Public WithEvents CMDSALVARDADOS As Button
    Public WithEvents CMDSELECIONARPOLILINHA As Button
    Public WithEvents CMDABRIRDADOS As Button
    Public WithEvents GRBOX4 As GroupBox

    ''' <summary>
    ''' Class-level Dim makes these private fields. Each of these thirteen string arrays has bounds
    ''' 0 to 99999, giving 100,000 slots, so any index of 100000 or more throws
    ''' IndexOutOfRangeException.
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
    Dim XRAIO(99999) As String
    Dim XCOMP(99999) As String
    ''' <summary>
    ''' These smaller arrays use inclusive bounds. For example, (0 To 4) gives five elements, (0 To
    ''' 19) gives twenty and (0 To 1) gives two.
    ''' </summary>
    Dim XLPONTO(0 To 4) As String
    Dim XLSITUA(0 To 5) As String
    Dim XLCONFRO(0 To 4) As String
    Dim XLSITUAX(0 To 5) As String
    Dim XLCONFROX(0 To 4) As String
    Dim XLMC(0 To 7) As String
    Dim XLESC(0 To 19) As String
    Dim XLHE(0 To 1) As String
    Dim XLFOR(0 To 4) As String
    Dim XLDATUM(0 To 3) As String
    Dim XLNCDD(0 To 4) As String
    Dim XLNCDC(0 To 4) As String

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True for an explicit Dispose call and False from the finalizer. Managed
        ' components are released only in the first case, because during finalization they may
        ' already have been collected.
        If Disposing Then
            ' This check avoids a NullReferenceException when no container was ever assigned to
            ' components.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the Form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
