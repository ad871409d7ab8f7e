' Holds the shared state of a BricsCAD form: parallel string arrays read by the same index, small
' fixed-size string tables, two integer flags, and the active document with its editor, captured
' when the form is built. The constructor only builds the designer controls, and Dispose releases
' the designer component container before the base form cleans up.
imports Bricscad.ApplicationServices 
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports System.Math
Imports System.Drawing.Font
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry


Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Dim FRM As New FORMBD
    Dim FLAGFECHOU As Boolean = False
    Dim PI As Double = 3.14159265358979
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these arrays holds 100000 slots, indices 0 to
    ''' 99999. Values are stored as strings, so numeric use needs conversion.
    ''' </summary>
    Dim XVERTICE(99999) As String
    Dim XPONTO(99999) As String
    Dim XDISTANCIA(99999) As String
    Dim XAZIMUTE(99999) As String
    Dim XCOORDX(99999) As String
    Dim XCOORDY(99999) As String
    Dim XCOORDZ(99999) As String
    Dim XSGX(99999) As String
    Dim XSGY(99999) As String
    Dim XSGZ(99999) As String
    Dim XSITUACAO(99999) As String
    Dim XCONFRONTA(99999) As String
    Dim XFESCALA(99999) As String
    Dim XLATITUDE(99999) As String
    Dim XLONGITUDE(99999) As String
    Dim XRAIO(99999) As String
    Dim XCOMP(99999) As String
    Dim XHANDLE(99999) As String
    ''' <summary>
    ''' This group holds 10000 slots each, indices 0 to 9999. An index above 9999 that still fits
    ''' the first group throws IndexOutOfRangeException here.
    ''' </summary>
    Dim XCOORDTLX(9999) As String
    Dim XCOORDTLY(9999) As String
    Dim XCOORDTLZ(9999) As String
    Dim XLATDEC(9999) As String
    Dim XLONDEC(9999) As String
    Dim XDISTUTM(9999) As String
    Dim XDISTTL(9999) As String
    Dim XAZMUTM(9999) As String
    Dim XAZMTL(9999) As String
    Dim XMETPOS(9999) As String
    Dim XTIPLIM(9999) As String
    Dim XCNS(9999) As String
    Dim XMATR(9999) As String
    Dim XDADOSPDF(9999) As String
    ''' <summary>
    ''' Each small table has one more slot than its declared bound; for example, XLESC(19) holds 20
    ''' entries.
    ''' </summary>
    Dim XLPONTO(4) As String
    Dim XLSITUA(5) As String
    Dim XLCONFRO(4) As String
    Dim XLSITUAX(5) As String
    Dim XLCONFROX(4) As String
    Dim XLMC(7) As String
    Dim XLHE(1) As String
    Dim XLCC(5) As String
    Dim XLESC(19) As String
    Dim XLFOR(9) As String
    Dim XLDATUM(3) As String
    Dim XLNCDA(5) As String
    Dim XLNCDD(4) As String
    Dim XLNCDC(12) As String
    Dim XLNCDG(12) As String
    Dim XLNCDS(4) As String
    Dim XFLAGNORMAU As Integer = 0
    Dim XFLAGNORMAS As Integer = 0
    'variáveis MEMORIAL 23/10/2025
    Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
    ''' <summary>
    ''' Field initializers run before New, so a document must be active when the form is created.
    ''' doc and ed stay bound to that document even if another becomes active later.
    ''' </summary>
    Dim ed As Bricscad.EditorInput.Editor = doc.Editor

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from the finalizer, so managed components are released
        ' only on an explicit Dispose.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Exigência do Windows Form Designer

End Class
