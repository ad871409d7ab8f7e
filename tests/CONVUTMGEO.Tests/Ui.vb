' Test helper: finds the forms' controls by name (designer controls and the fields the code
' builds at run time) and answers the file dialogs the code opens, with the path in FileToOpen.
Imports System.Reflection
Imports System.Threading

Public NotInheritable Class Ui
    ''' <summary>
    ''' Shared by the test thread, which sets it, and the watcher, which reads it. Set it before the
    ''' click that opens a file dialog.
    ''' </summary>
    Public Shared FileToOpen As String = ""
    Private Shared _watcher As Thread

    ''' <summary>
    ''' The recursive search of the control tree comes first. The fallback reads a non-public
    ''' instance field of that name, ignoring case; if no such field exists, fi is Nothing and
    ''' GetValue throws.
    ''' </summary>
    Public Shared Function C(Of T As Control)(f As Form, name As String) As T
        Dim found = f.Controls.Find(name, True)
        If found.Length > 0 Then Return CType(found(0), T)
        Dim fi = f.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        Return CType(fi.GetValue(f), T)
    End Function

    Public Shared Sub Start()
        If _watcher IsNot Nothing Then Return
        _watcher = New Thread(AddressOf Watch) With {.IsBackground = True}
        _watcher.Start()
    End Sub

    ''' <summary>
    ''' Polls every 100 ms. OpenForms is copied to a list because forms open and close while it is
    ''' read. Every exception is swallowed, so a dialog closing mid-check never ends the loop.
    ''' </summary>
    Private Shared Sub Watch()
        Do
            Thread.Sleep(100)
            Try
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    If f.GetType().Name = "DialogForm" AndAlso Dialogs.Drivable(f) Then
                        ' Invoke runs Answer on the dialog's own UI thread, the only thread
                        ' allowed to touch its controls.
                        f.Invoke(New MethodInvoker(Sub() Answer(f)))
                    End If
                Next
            Catch ex As Exception
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Reaches through the dialog form's private "owner" field to the FileDialog. It then writes
    ''' the path into the file-name combo and clicks open, so the calling code's ShowDialog returns
    ''' with that path.
    ''' </summary>
    Private Shared Sub Answer(f As Form)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim owner = f.GetType().GetField("owner", flags).GetValue(f)
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner), ComboBox).Text = FileToOpen
        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(owner), Button).PerformClick()
    End Sub
End Class
