' Registers a BricsCAD plugin whose SONDAGEM command shows FormSONDAGEM as a modal dialog, then
' disposes the form.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Public Class ClassSONDAGEM
Implements Teigha.Runtime.IExtensionApplication

    Private Sub Initialize() Implements Teigha.Runtime.IExtensionApplication.Initialize

    End Sub

    Private Sub Terminate() Implements Teigha.Runtime.IExtensionApplication.Terminate

    End Sub

    <CommandMethod("SONDAGEM")>
    Public Sub NewCmd1()
        Dim FormCoord As New FormSONDAGEM
        Bricscad.ApplicationServices.Application.ShowModalDialog(FormCoord)
        ' ShowModalDialog blocks until the dialog closes, so the form is disposed only after the
        ' user finishes with it.
        FormCoord.Dispose()
    End Sub

End Class
