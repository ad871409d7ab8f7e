' Declares part of a Windows Forms dialog: its labels, group boxes, list box, text boxes, combo
' boxes and buttons as WithEvents fields, plus form-level string arrays kept as shared state for
' the form's methods. The constructor calls InitializeComponent so every control exists before the
' form is used. The Dispose override frees the components container only on an explicit dispose,
' then lets the base form release the rest.
Imports Teigha.Core
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.Geometry
Imports TIG = Teigha.DatabaseServices
Imports System.Math


Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public WithEvents Coordinates02Label As System.Windows.Forms.Label
    ''' <summary>
    ''' Because these controls are declared WithEvents, methods can attach to their events with
    ''' Handles clauses, and assigning a new control instance to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents Coordinates03Label As System.Windows.Forms.Label
    Public WithEvents Coordinates04Label As System.Windows.Forms.Label
    Public WithEvents Coordinates05Label As System.Windows.Forms.Label
    Public WithEvents Coordinates07Label As System.Windows.Forms.Label
    Public WithEvents GRBOX_GERAL As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents GRBOX2 As System.Windows.Forms.GroupBox
    Public WithEvents LBPONTOS As System.Windows.Forms.ListBox
    Public WithEvents TXTPONTO As System.Windows.Forms.TextBox
    Public WithEvents TXTCONFRONTANTE As System.Windows.Forms.TextBox
    Public WithEvents TXTSITUACAO As System.Windows.Forms.TextBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox33 As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents GRBOX3 As System.Windows.Forms.GroupBox
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents CMDINSERIRFORMATO As System.Windows.Forms.Button
    Public WithEvents CMDGERARMEMORIALDOC As System.Windows.Forms.Button
    Public WithEvents CMDQUADROANALITICO As System.Windows.Forms.Button
    Public WithEvents CMDSALVARDADOS As System.Windows.Forms.Button
    Public WithEvents CMDSELECIONARPOLILINHA As System.Windows.Forms.Button
    Public WithEvents CMDABRIRDADOS As System.Windows.Forms.Button
    Public WithEvents GRBOX4 As System.Windows.Forms.GroupBox

#Region "DECLARACAO DE VARIAVEIS GLOBAIS"

    ''' <summary>
    ''' In Visual Basic the number is the upper bound, so each of these thirteen arrays holds 100000
    ''' strings, indexes 0 through 99999. They share that bound, so one index reaches the matching
    ''' slot in every array. Slots start as Nothing, and writing at index 100000 or beyond throws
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
    ''' The same upper-bound rule applies here. XLPONTO(4) has five slots, 0 to 4,
    ''' _situationLabels(5) has six, and _heLabels(1) has two, so loops over these arrays must use
    ''' each one's own bound.
    ''' </summary>
    Dim XLPONTO(4) As String
    Dim _situationLabels(5) As String
    Dim XLCONFRO(4) As String
    Dim _situationLabelsExtra(5) As String
    Dim XLCONFROX(4) As String
    Dim _mcLabels(7) As String
    Dim XLESC(19) As String
    Dim _heLabels(1) As String
    Dim _formatLabels(4) As String
    Dim XLDATUM(3) As String
    Dim _cddList(4) As String
    Dim _cdcList(4) As String
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields stay Nothing until it
    ''' creates and assigns the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from a finalizer. Managed components are then skipped,
        ' since they may already be finalized.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
