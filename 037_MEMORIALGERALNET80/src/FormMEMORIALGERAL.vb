' Holds the form's private working state as integer, short, double, string and boolean fields,
' plus a ControlPlaces array and a user32 import for raising a window. Nothing is initialized
' here, so numbers start at zero, strings and the array at Nothing and the Boolean at False until
' other members set them.
Imports System.Diagnostics.Process

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public, like most of this form's controls, so code outside this assembly can reach it too.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Private ILBP As Integer
    Private XARQD As String
    Private XARQM As String
    Private XARQDOC As String
    Private VIXTIPO As Short
    Private XNPT As Integer
    Private VUTMX As String
    Private VUTMY As String
    Private VLA As String
    Private VLO As String
    Private VLADEC As String
    Private VLODEC As String
    Private VLAD As Double
    Private VLOD As Double
    Private VLACM As Double
    Private VLOCM As Double
    Private VCM As String
    Private VFATORESCALA As String

    Private XDATA As String
    Private XAREAM2 As String
    Private XAREAHA As String
    Private XPERIMETRO As String
    Private XPONTOX As String
    Private XLONGIT As String
    Private XLATITU As String
    Private XFATORK As String
    Private XCONVER As String
    Private XDATUM As String
    Private XFLAGVERIFICA As Boolean
    Private XFLAGC As String
    Private XFLAGV As String
    Private IDATUM As Integer
    Private NCDA As Integer
    Private NCDD As Integer
    Private NCDC As Integer
    Private NCDG As Integer

    Private XMC As String
    Private XHE As String
    Private VSXNFONTE As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim or assignment; indexing it
    ''' before then throws.
    ''' </summary>
    Private CtrlPos() As ControlPlaces

    ''' <summary>
    ''' Takes a window handle such as Me.Handle and returns nonzero when the window came to the
    ''' front, zero otherwise.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Integer

End Class
