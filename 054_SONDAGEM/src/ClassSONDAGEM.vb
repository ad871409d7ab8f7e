Imports System.Windows.Forms
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.Windows


Public Class ClassSONDAGEM
    Implements Gssoft.Gscad.Runtime.IExtensionApplication

    Private Sub Initialize() Implements Gssoft.Gscad.Runtime.IExtensionApplication.Initialize
        ' Сюда добавьте код инициализации для этого приложения. Этот раздел используется, когда программа компилируется и загружается.
    End Sub

    Private Sub Terminate() Implements Gssoft.Gscad.Runtime.IExtensionApplication.Terminate
        ' Сюда добавьте код прекращения для этого приложения. Этот раздел используется, когда программа разгружается.
    End Sub

    <CommandMethod("SONDAGEM")>                  ' Назначение команде метода сеанса: "SONDAGEM".
    Public Sub NewCmd1()

        ' A new form on every run, so nothing carries over between calls.
        Dim sondagemForm As New FormSONDAGEM

        ' Shown through the host rather than ShowDialog, so the drawing window owns it; the
        ' command waits here until the form closes.
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(sondagemForm)
        sondagemForm.Dispose()

    End Sub
End Class
