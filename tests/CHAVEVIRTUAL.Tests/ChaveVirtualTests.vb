Imports Microsoft.Win32
Imports Xunit

' The virtual-key activation program (053 FormCHAVEVIRTUAL) against the licence API stand-in
' (stubs/web/RoutesSelmeno.cs), which holds no licence: activation is refused and nothing marks the
' program as licensed (ITIPOPROT stays unset).
Public Class ChaveVirtualTests
    Implements IDisposable

    Private Shared ReadOnly Web As String = IniciaWeb()

    Private Shared Function IniciaWeb() As String
        Dim url = WebStandIn.Server.Start()
        WebStandIn.Redirect.Install(url)
        Dialogs.Start()
        Return url
    End Function

    ''' <summary>
    ''' Each test instance gets a new subkey name, which keeps each test's registry data apart;
    ''' Dispose deletes that subkey again.
    ''' </summary>
    Private ReadOnly Idev As String = "CVTESTE" & Guid.NewGuid().ToString("N").Substring(0, 6)
    Private Form As CHAVEVIRTUAL.FormCHAVEVIRTUAL

    Public Sub New()
        ' The form reads these values: the first test shows TXTVERSAO filled from IVE and TXTNSE
        ' from the NSERIE stored under the IDEV subkey.
        Using k = Registry.CurrentUser.CreateSubKey("Software\Valnero")
            k.SetValue("IDEV", Idev)
            k.SetValue("IVE", "V19")
        End Using
        Using k = Registry.CurrentUser.CreateSubKey("Software\Valnero\" & Idev)
            k.SetValue("NSERIE", "T191234")
            k.SetValue("NTIPO", "A")
            k.SetValue("NEMAIL", "cliente@exemplo.example")
            k.SetValue("NCGC", "01234567890")
        End Using
        ' Seen is cleared under its lock, so each test's asserts see only the messages its own
        ' clicks raised.
        SyncLock Dialogs.Seen
            Dialogs.Seen.Clear()
        End SyncLock
        Form = New CHAVEVIRTUAL.FormCHAVEVIRTUAL()
        ' The form is shown without blocking, so the test can fill fields and press buttons on it
        ' directly.
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Registry.CurrentUser.DeleteSubKeyTree("Software\Valnero\" & Idev)
    End Sub

    Private Function Pedidos() As String()
        ' Only requests to registro.example are kept, and only their paths are returned, for
        ' example "/apiconregistro/T191234".
        SyncLock WebStandIn.Server.Log
            Return WebStandIn.Server.Log.Where(Function(r) r.Host = "registro.example").Select(Function(r) r.Path).ToArray()
        End SyncLock
    End Function

    <Fact>
    Public Sub Activation_IsRefusedAndLeavesItipoprotUnset()
        Assert.Equal("V19", Form.TXTVERSAO.Text)
        Assert.Equal("T191234", Form.TXTNSE.Text)
        Form.BTHABILITAR.PerformClick()
        Assert.Contains("/apiconregistro/T191234", Pedidos())
        Assert.Equal({"NUMERO DE SERIE NÃO ENCONTRADO!"}, Dialogs.Seen.ToArray())
        Assert.Equal("", CHAVEVIRTUAL.Module1.VNSERIE)
        Using k = Registry.CurrentUser.OpenSubKey("Software\Valnero\" & Idev)
            Assert.Null(k.GetValue("ITIPOPROT"))
            Assert.Null(k.GetValue("XCHAVEV"))
        End Using
        ' A refused activation leaves the window open for another try.
        Assert.False(Form.IsDisposed)
    End Sub

    <Fact>
    Public Sub MissingEmailOrCpf_StopsBeforeAsking()
        ' Requests made before this test are counted, so the last assert proves that neither click
        ' reached the server.
        Dim antes = Pedidos().Length
        Form.TXTEMAIL.Text = "a"
        Form.BTHABILITAR.PerformClick()
        Form.TXTEMAIL.Text = "cliente@exemplo.example"
        ' An e-mail of "a" and then a CPF/CNPJ of "123" are each refused in turn, one message
        ' apiece, in that order.
        Form.TXTCGC.Text = "123"
        Form.BTHABILITAR.PerformClick()
        Assert.Equal({"Informe o Email!", "Informe o CPF ou CNPJ!"}, Dialogs.Seen.ToArray())
        Assert.Equal(antes, Pedidos().Length)
    End Sub
End Class
