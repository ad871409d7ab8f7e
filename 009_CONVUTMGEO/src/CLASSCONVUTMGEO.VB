Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices

Public Class ClassCONVUTMGEO
    Implements IExtensionApplication

    Private Sub Initialize() Implements IExtensionApplication.Initialize
    End Sub

    Private Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub

    <CommandMethod("CONVUTMGEO")>
    Public Sub NewCmd1()
        ICONV = 1
        Dim LX As New FormCONVUTMGEO
        Application.ShowModalDialog(LX)
    End Sub

End Class
