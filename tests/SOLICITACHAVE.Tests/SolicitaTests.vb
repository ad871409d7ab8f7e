Imports Xunit

' APISOLICITACHAVE.EXE's form (016 FormSOLICITA) as the user drives it, against the licence API
' stand-in (stubs/web/RoutesSelmeno.cs), which holds no registration and so finds none.
Public Class SolicitaTests
    Implements IDisposable

    Private Shared ReadOnly Web As String = IniciaWeb()

    Private Shared Function IniciaWeb() As String
        Dim url = WebStandIn.Server.Start()
        WebStandIn.Redirect.Install(url)
        Dialogs.Start()
        Return url
    End Function

    ''' <summary>
    ''' xUnit makes a new instance per test, so each test gets a fresh form, which Dispose frees.
    ''' </summary>
    Private ReadOnly Form As New SOLICITACHAVE.FormSOLICITA()

    Public Sub New()
        ' The form is shown non-modally so the test thread can drive it directly, and PerformClick
        ' runs the handler before returning. Seen is cleared after Show so that messages from
        ' opening the form are not counted.
        Form.Show()
        SyncLock Dialogs.Seen
            Dialogs.Seen.Clear()
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    ' Types the CPF/CNPJ and e-mail, presses RECEBER and gives back the path the API was asked for.
    Private Function Solicita(cgc As String, email As String) As String
        ' The log count is taken before the click so that only this click's request is selected.
        ' Single fails if the click sent none, or more than one, to the registration host.
        Dim antes As Integer
        SyncLock WebStandIn.Server.Log
            antes = WebStandIn.Server.Log.Count
        End SyncLock
        Form.TXTCGC.Text = cgc
        Form.TXTEMAIL.Text = email
        Form.BTSOLICITAR.PerformClick()
        SyncLock WebStandIn.Server.Log
            Return WebStandIn.Server.Log.Skip(antes).Where(Function(r) r.Host = "registro.example").Select(Function(r) r.Path).Single()
        End SyncLock
    End Function

    <Fact>
    Public Sub WellFormedCpf_IsMaskedSentAsDigitsAndRefused()
        ' Eleven digits go out as typed and come back in the box masked as a CPF.
        Assert.Equal("/apilisregistro/01234567890", Solicita("01234567890", "cliente@exemplo.example"))
        Assert.Equal("012.345.678-90", Form.TXTCGC.Text)
        Assert.Equal(2, CHAVEVIRTUAL.Module1.RETCOD)
        Assert.Equal({"NÃO ENCONTRADO NENHUM REGISTRO"}, Dialogs.Seen.ToArray())
    End Sub

    <Fact>
    Public Sub CnpjEmptyOrMalformedInput_AreRefusedWithoutAnyMail()
        ' The CNPJ's punctuation is stripped in the path but kept in the box. Five digits are sent
        ' and left unmasked. Empty input leaves an empty path segment.
        Assert.Equal("/apilisregistro/12345678000190", Solicita("12.345.678/0001-90", "empresa@exemplo.example"))
        Assert.Equal("12.345.678/0001-90", Form.TXTCGC.Text)
        Assert.Equal("/apilisregistro/12345", Solicita("12345", "sem-arroba"))
        Assert.Equal("12345", Form.TXTCGC.Text)
        Assert.Equal("/apilisregistro/", Solicita("", ""))
        Assert.Equal(2, CHAVEVIRTUAL.Module1.RETCOD)
        ' Each of the three attempts shows the same refusal.
        Assert.Equal(Enumerable.Repeat("NÃO ENCONTRADO NENHUM REGISTRO", 3), Dialogs.Seen.ToArray())
    End Sub
End Class
