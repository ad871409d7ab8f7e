' Test helper (VB test projects include it by <Compile Include="..\Shared\Dialogs.vb" />):
' answers the message boxes that the code under test opens while a test drives it, so that no
' window waits for a person. Each box's text is recorded in Seen; the button whose caption is in
' Answer is pressed (for example "Yes", "No", "OK"), otherwise the box is closed (Cancel).
Imports System.Reflection
Imports System.Threading

Public NotInheritable Class Dialogs
    Public Shared ReadOnly Seen As New List(Of String)
    Public Shared Answer As String = ""
    Private Shared _watcher As Thread

    Public Shared Sub Start()
        SyncLock Seen
            If _watcher IsNot Nothing Then Return
            _watcher = New Thread(AddressOf Watch) With {.IsBackground = True}
            _watcher.Start()
        End SyncLock
    End Sub

    Private Shared Sub Watch()
        Do
            Thread.Sleep(100)
            Dim forms As List(Of Form)
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As Exception
                Continue Do
            End Try
            For Each f In forms
                If f.GetType().Name <> "MessageBoxForm" OrElse Not Drivable(f) Then Continue For
                Try
                    f.Invoke(New MethodInvoker(Sub() Reply(f)))
                Catch ex As Exception
                End Try
            Next
        Loop
    End Sub

    ''' <summary>Whether a watcher thread may drive f: shown, and owned by its UI thread. Until Mono sets the
    ''' owner, InvokeRequired is False and Invoke runs the action on the watcher, beside the form's Load.</summary>
    Public Shared Function Drivable(f As Form) As Boolean
        Return f.Visible AndAlso f.IsHandleCreated AndAlso f.InvokeRequired
    End Function

    Private Shared Sub Reply(f As Form)
        If f.IsDisposed OrElse Not f.Visible Then Return
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim text = CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f))
        SyncLock Seen
            Seen.Add(text)
        End SyncLock
        Dim buttons = TryCast(f.GetType().GetField("buttons", flags).GetValue(f), Button())
        If buttons IsNot Nothing Then
            For Each b In buttons
                If b IsNot Nothing AndAlso b.Visible AndAlso String.Equals(b.Text.Replace("&", ""), Answer, StringComparison.OrdinalIgnoreCase) Then
                    b.PerformClick()
                    Return
                End If
            Next
        End If
        f.Close()
    End Sub
End Class
