Imports System.IO
Imports System.Threading
Imports Gssoft.Gscad.DatabaseServices

' What the tests share: a temp folder, ProgramData pointed at it (a setting that must not move the trial
' file) and the programs' folder on PATH, set once
' before SELMENO is first touched; Lisp arguments as a ResultBuffer; a watcher that drives the modal
' window a call opens.
Public Module Host
    Public ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "selmeno-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Bin As String = Path.GetDirectoryName(New Uri(GetType(Host).Assembly.CodeBase).LocalPath)
    Public ReadOnly Sel As SELMENO.SELMENO
    Public ReadOnly Web As String

    Sub New()
        Directory.CreateDirectory(Temp)
        Environment.SetEnvironmentVariable("ProgramData", Temp)
        Environment.SetEnvironmentVariable("PATH", Bin & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("BROWSER_LOG", Path.Combine(Temp, "browser.log"))
        Web = WebStandIn.Server.Start()
        WebStandIn.Redirect.Install(Web)
        Dialogs.Start()
        Sel = New SELMENO.SELMENO()
    End Sub

    Public Function RB(ParamArray args() As Object) As ResultBuffer
        Dim r As New ResultBuffer()
        For Each a In args
            r.Add(New TypedValue(If(TypeOf a Is String, 5005, 5003), a))
        Next
        Return r
    End Function

    ' The values of a returned list, without its list begin/end marks.
    Public Function Values(r As ResultBuffer) As Object()
        Return r.AsArray().Where(Function(tv) tv.TypeCode <> 5016 AndAlso tv.TypeCode <> 5017).Select(Function(tv) tv.Value).ToArray()
    End Function

    ' Makes the call on this thread while a watcher waits for the form T to show and runs act on it
    ' (act closes it).
    Public Function WithForm(Of T As Form, R)(act As Action(Of T), call_ As Func(Of R)) As R
        Dim w As New Thread(
            Sub()
                Dim f As T = Nothing
                For n = 1 To 100
                    Thread.Sleep(100)
                    f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) Dialogs.Drivable(x))
                    If f IsNot Nothing Then Exit For
                Next
                If f IsNot Nothing Then f.Invoke(New MethodInvoker(Sub() act(f)))
            End Sub) With {.IsBackground = True}
        w.Start()
        Dim result = call_()
        w.Join()
        Return result
    End Function

    Public Sub Limpa()
        SyncLock Dialogs.Seen
            Dialogs.Seen.Clear()
        End SyncLock
        SyncLock WebStandIn.Server.Log
            WebStandIn.Server.Log.Clear()
        End SyncLock
    End Sub

    ' The requests that reached the licence API stand-in since Limpa: "METHOD host/path?query body".
    Public Function Pedidos() As String()
        SyncLock WebStandIn.Server.Log
            Return WebStandIn.Server.Log.Select(Function(r) (r.Method & " " & r.Host & Uri.UnescapeDataString(r.Path) & If(r.Query.Count > 0, "?" & r.Query.ToString(), "") & " " & r.Body).Trim()).ToArray()
        End SyncLock
    End Function

    Public Sub SetValnero(ParamArray pares() As String)
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\VALNERO")
            For i = 0 To pares.Length - 1 Step 2
                k.SetValue(pares(i), pares(i + 1))
            Next
        End Using
    End Sub
End Module
