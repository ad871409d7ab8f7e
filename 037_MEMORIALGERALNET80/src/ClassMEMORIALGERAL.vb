Imports Teigha.Runtime
Imports Bricscad.ApplicationServices

''' <summary>
''' The host loads this class as an extension application. Its command opens FormMEMORIALGERAL, which
''' hands its action code (VIXTIPO) and all its data back through HKCU\Software\Valnero\MEMORIALGERAL.
''' </summary>
Public Class ClassMEMORIALGERAL
    Implements IExtensionApplication
    Sub Initialize() Implements IExtensionApplication.Initialize
    End Sub

    Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub

    <CommandMethod("5MEMORIALGERAL")>
    Public Sub NewCmd1()
        Dim f1 As Form
        f1 = New FormMEMORIALGERAL
        ' Blocks until the form closes, so the drawing cannot be used meanwhile.
        Application.ShowModalDialog(f1)
    End Sub

End Class
