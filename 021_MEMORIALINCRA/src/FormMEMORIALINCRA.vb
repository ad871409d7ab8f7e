' Holds the state of an AutoCAD Windows form: about eighteen parallel string arrays with 100000
' slots, smaller arrays with 10000 slots, short fixed lists, and flags. A maintainer must keep
' these arrays aligned by index. Field initializers bind the form to the AutoCAD document that is
' active when the form is built. Dispose releases the designer component container.
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Runtime

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new FORMBD instance is created with each instance of this form.
    ''' </summary>
    Dim FRM As New FORMBD
    'DECLARAÇÃO DE VARIÁVEIS
    Dim FLAGFECHOU As Boolean = False
    ''' <summary>
    ''' This is a fixed literal, not Math.PI, and it matches Math.PI to about 14 decimal places.
    ''' </summary>
    Dim PI As Double = 3.14159265358979
    ''' <summary>
    ''' Dim X(99999) gives 100000 elements, indexed 0 to 99999, so one index can address the same
    ''' entry across all these parallel arrays.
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
    ''' This group has 10000 elements each, indexed 0 to 9999, so its indexes cannot go as high as
    ''' the group above.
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
    ''' Dim X(n) holds n+1 entries, so XLPONTO(4) has five slots and XLESC(19) has twenty.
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
    'DECLARA AMBIENTE DO AUTOCAD
    Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
    ''' <summary>
    ''' Field initializers run before the constructor body, so a document must be active when the
    ''' form is created; otherwise doc is Nothing and reading doc.Editor throws.
    ''' </summary>
    Dim ed As Editor = doc.Editor

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so components are released just
        ' then, and the base class is disposed in every case.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
