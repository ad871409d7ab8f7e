Imports System.Drawing.Text
Imports Teigha.Runtime
Imports Teigha.TD
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem
Imports Teigha.BoundaryRepresentation
Imports Teigha.LayerManagement
Imports Teigha.PlaneSurface

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This is declared without WithEvents, so no Handles clause can bind to its events. Handlers
    ''' must be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As ToolTip

#Region "variaveis publicas do formulario"

    ''' <summary>
    ''' An unsized array: Nothing until ReDim, so it must be sized before any element is read.
    ''' </summary>
    Dim CtrlPos() As ControlPlaces
    ''' <summary>
    ''' Int16 holds at most 32767, and Visual Basic checks overflow by default, so incrementing past
    ''' that throws OverflowException rather than wrapping.
    ''' </summary>
    Dim ILBP As Int16
    Dim XARQD As String
    Dim XARQM As String
    Dim XARQDOC As String
    Dim VIXTIPO As Int16
    ''' <summary>
    ''' This is Int16 like ILBP, so a count above 32767 raises OverflowException. Widen both
    ''' together if larger boundaries must load.
    ''' </summary>
    Dim _pointCount As Int16
    ''' <summary>
    ''' Both are Strings and start as Nothing.
    ''' </summary>
    Dim _latitude As String
    Dim _longitude As String


    '     DADOS GRAVADOS
    ''' <summary>
    ''' All ten names here are Strings and start as Nothing, not as an empty string.
    ''' </summary>
    Dim XDATA, XAREAM2, XAREAHA, XPERIMETRO, XPONTOX, XLONGIT, XLATITU, XFATORK, XCONVER, XDATUM As String
    ''' <summary>
    ''' A Boolean field starts as False until it is assigned.
    ''' </summary>
    Dim XFLAGVERIFICA As Boolean
    Dim _flagC, _flagV As String
    Dim _cddIndex, _cdcIndex As Int32


#End Region

End Class
