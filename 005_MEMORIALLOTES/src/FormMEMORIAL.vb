' Declares the form's fields: a public tooltip, an unsized control-position array, and private
' numeric and text fields, with no code that reads or sets them.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows
Imports System.Text.Encodings.Web
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMEMORIAL
  Inherits System.Windows.Forms.Form

  'Requerido pelo Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until it is sized with ReDim, and indexing it
    ''' before then throws.
    ''' </summary>
    Dim CtrlPos() As ControlPlaces

    ''' <summary>
    ''' Starts at 0 like every numeric field here, so it needs a value before any angle math uses
    ''' it.
    ''' </summary>
    Dim PI As Double

    'VARIAVEL INTEIRA
    Dim ILBP As Short

    'VARIAVEL STRING
    Dim XARQD As String
    Dim XARQM As String
    Dim XARQDOC As String

    Dim VIXTIPO As Short
    Dim XNPT As Short

    Dim VUTMX As String
    Dim VUTMY As String
    Dim VLA As String
    Dim VLO As String
    Dim VLACM As Double
    Dim VLOCM As Double
    Dim VCM As String

    Dim VFATORESCALA As String

    ''' <summary>
    ''' These String fields start as Nothing, not as empty text.
    ''' </summary>
    Dim XDATA As String
    Dim XAREAM2 As String
    Dim XAREAHA As String
    Dim XPERIMETRO As String

    Dim XPONTOX As String
    Dim XLONGIT As String
    Dim XLATITU As String
    Dim XFATORK As String
    Dim XCONVER As String
    Dim XDATUM As String

    'VARIAVEL BOOLEANA
    Dim XFLAGVERIFICA As Boolean
    'VARIAVEL ARRAY

    Dim XFLAGC As String
    Dim XFLAGV As String
    Dim IDATUM As Integer

    Dim NCDD As Integer
    Dim NCDC As Integer
    Dim XMC As String

End Class
