' Declares the shared state of a partial Windows Forms form marked as designer-generated: a
' component container, two event-bound panels, and private fields that the rest of the class reads
' and writes. Most fields are strings; a few are integers, doubles or booleans, and each starts at
' its type's default.
Imports System
Imports System.Math
Imports System.Array

Imports Newtonsoft.Json

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds designer-created components; it stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle the panel's events through Handles clauses.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    'VARIÁVEIS DA CLASSE

    Dim ILBP As Integer
    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this class can reach them.
    ''' </summary>
    Dim X00 As String
    Dim XARQD As String
    Dim XARQM As String
    Dim XARQDOC As String
    Dim XARQRTF As String
    Dim XARQTXT As String

    Dim XSGL As Int32
    Dim XNPT As Int32

    Dim VUTMX As String
    Dim VUTMY As String
    Dim VUTMZ As String

    Dim VLA As String
    Dim VLO As String
    Dim VLADEC As String
    Dim VLODEC As String
    Dim VLAD As Double
    Dim VLOD As Double
    Dim VLR As String
    Dim VLACM As Double
    Dim VLOCM As Double

    Dim VCM As String
    Dim VFATORESCALA As String

    Dim XAREALOCM2 As String
    Dim XAREALOCHA As String
    Dim XPERILOCAL As String

    Dim XDATA As String
    Dim XAREAM2 As String
    Dim XAREAHA As String
    Dim XPERIMETRO As String
    Dim XPONTO1 As String
    Dim XLONGIT As String
    Dim XLATITU As String
    Dim XFATORK As String
    Dim XCONVER As String
    Dim XDATUM As String

    ''' <summary>
    ''' Starts False, like FLAGNOVO, until code in the class sets it.
    ''' </summary>
    Dim XFLAGVERIFICA As Boolean
    Dim XFLAGC As String
    Dim XFLAGV As String
    Dim XFLAGIMP As String
    Dim IDATUM As Int32

    Dim NCDA As Int32
    Dim NCDD As Int32
    Dim NCDC As Int32
    Dim NCDG As Int32
    Dim NCDS As Int32

    Dim FLAGNOVO As Boolean

    Dim VSXNFONTE As String

    ''' <summary>
    ''' Declared without a size, so the array is Nothing until assigned, and indexing it before then
    ''' throws.
    ''' </summary>
    Dim CtrlPos() As ControlPlaces

End Class
