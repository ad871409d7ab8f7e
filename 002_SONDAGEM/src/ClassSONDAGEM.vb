' Registers an AutoCAD plug-in whose SONDAGEM command opens FormSONDAGEM as a modal dialog; the
' load and unload hooks are empty.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Public Class ClassSONDAGEM
    Implements IExtensionApplication

    Sub Initialize() Implements IExtensionApplication.Initialize

    End Sub

    Sub Terminate() Implements IExtensionApplication.Terminate

    End Sub

    <CommandMethod("SONDAGEM")>
    Sub NewCmd1()
        ' Each command run builds a new form, and Using disposes it once the modal dialog returns.
        Using NOVaFORM As FormSONDAGEM = New FormSONDAGEM
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(NOVaFORM)
        End Using
    End Sub
End Class
