#Region "Namespaces"
Imports System
Imports System.Runtime.InteropServices
Imports ZwSoft.ZwCAD.ApplicationServices
Imports ZwSoft.ZwCAD.DatabaseServices
Imports ZwSoft.ZwCAD.EditorInput
Imports ZwSoft.ZwCAD.Geometry
Imports ZwSoft.ZwCAD.Runtime
#End Region ' Namespaces

''' <summary>
''' This class is instantiated by ZwCAD once the .NET 
''' module is loaded, and is constructed before any of the 
''' other registered types.
'''
''' You *must* have either a LISP file, an 'Initialize' 
''' method in this class or a ZwAppInit function in a C++ 
''' mixed-mode DLL, 
''' in order for your module to be correctly loaded and 
''' initialized. You can have both as well, in which case 
''' the .NET module will be initialized first.
''' 
''' Only one instance of this class is constructed for 
''' each .NET module loaded into ZwCAD.
''' </summary>
Public Class ClassSONDAGEM
    Implements IExtensionApplication

#Region "Mandatory interface implementations: IExtensionApplication"
    ''' <summary>
    ''' Kept empty: IExtensionApplication requires both members, but this plug-in has no
    ''' start-up or shut-down work.
    ''' </summary>
    Public Sub Initialize() Implements IExtensionApplication.Initialize

    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub
#End Region

    ''' <summary>
    ''' Typing SONDAGEM at the command line runs this method.
    ''' </summary>
    <CommandMethod("SONDAGEM")>
    Public Sub NewCmd1()
        ' A fresh form is created on every run.
        Using lMainForm As New FormSONDAGEM
            ' Blocks the command until the dialog closes; ZWCAD shows the form modally over its
            ' own main window.
            Application.ShowModalDialog(lMainForm)
        End Using
    End Sub
End Class
