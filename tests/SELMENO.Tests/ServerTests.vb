Imports System.IO
Imports Gssoft.Gscad.DatabaseServices
Imports Microsoft.Win32
Imports Xunit

' Every call to the licence and installation API reaches the stand-in
' (stubs/web/RoutesSelmeno.cs) with the arguments given, and its refusal comes back as the
' function's own refused result. Nothing is activated or registered.
Public Class ServerTests
    ''' <summary>
    ''' Every test starts with empty request and message logs and message boxes answered OK. It also
    ''' sets the registry values the functions read: serial, user and machine names, and the
    ''' product.
    ''' </summary>
    Public Sub New()
        Limpa()
        Dialogs.Answer = "OK"
        SetValnero("IDVE", "ID77", "UNAME", "ana", "CNAME", "PC-ANA", "NSERIE", "T191234", "IDEV", "TOPOCAD2000")
    End Sub

    <Fact>
    Public Sub Solicita_SendsTheCpfAndIsRefused()
        ' The watcher fills the form, asks for the key and then presses BTSAIR. The modal call
        ' returns only once the form is closed.
        WithForm(Of SOLICITACHAVE.FormSOLICITA, Object)(
            Sub(f)
                f.TXTCGC.Text = "01234567890"
                f.TXTEMAIL.Text = "ana@exemplo.example"
                f.BTSOLICITAR.PerformClick()
                f.BTSAIR.PerformClick()
            End Sub, Function()
                         Sel.NewCmdAPISOLICITA()
                         Return Nothing
                     End Function)
        ' The CPF is sent as a path segment, exactly as it was typed.
        Assert.Equal({"GET registro.example/apilisregistro/01234567890"}, Pedidos())
        Assert.Equal({"NÃO ENCONTRADO NENHUM REGISTRO"}, Dialogs.Seen.ToArray())
    End Sub

    <Fact>
    Public Sub ServerChecks_SelmenoTesteApiFirewallAndSelmenoExe()
        ' Set to 9 first, so the assertion shows that NewCmdAPI itself wrote 2 (refused).
        SELMENO.Module1.RETCOD = 9
        Sel.NewCmdAPI()
        Assert.Equal(2, SELMENO.Module1.RETCOD)
        Sel.NewCmdATESTEAPI()
        Dim texto As String = Nothing, mnemonico As Boolean
        WithForm(Of SELMENO.FormFireWall, Object)(
            Sub(f)
                texto = f.LBLRESULTADO.Text
                mnemonico = f.LBLRESULTADO.UseMnemonic
                f.BTOK.PerformClick()
            End Sub, Function()
                         Sel.NewfirewallAPI()
                         Return Nothing
                     End Function)
        Assert.False(mnemonico) ' the label shows "&" as typed, not as a mnemonic mark
        ' Serial, user and machine are joined by "&", the same way as in the API path. The label
        ' then shows the server's answer after a blank line.
        Assert.StartsWith("T191234&ana&PC-ANA" & vbCrLf & vbCrLf & "O SERVIDOR RESPONDEU: ""nao registrado: T191234&ana&PC-ANA""", texto)
        ' SELMENOEXE answers OK even though the server refused.
        Assert.Equal({"OK"}, Values(Sel.SELMENOEXE(RB("PAR1"))))
        ' Pedidos keeps arrival order, so this list also fixes the order in which the four calls
        ' reach the API.
        Assert.Equal({"GET servidor-api.example/apivalnero/T191234&ana&PC-ANA", "GET servidor-api.example/",
                      "GET servidor-api.example/apivalnero/T191234&ana&PC-ANA", "GET servidor-api.example/"}, Pedidos())
        ' Across the four calls, only one message box is recorded.
        Assert.Equal({"API servidor-api.example: nenhuma licenca registrada"}, Dialogs.Seen.ToArray())
    End Sub

    <Fact>
    Public Sub SelmenoExe_WithTheServerUnreachable_RunsApiExeAndOpensTheFirewallHelp()
        Dim log = Path.Combine(Host.Bin, "APIEXE.log")
        Dim antes = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        ' the stand-in stops listening while the call runs, then serves again
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim escuta = CType(GetType(WebStandIn.Server).GetField("_listener", flags).GetValue(Nothing), Net.HttpListener)
        escuta.Stop()
        Try
            ' The call goes through the host runner, the same path the host takes.
            Dim r = HostRunner.Program.Run(GetType(SELMENO.SELMENO).Assembly.Location, "SELMENOEXE", {"s:P9"}, New String() {})
            Assert.Equal("((5005,OK))", HostRunner.Program.Format(r))
        Finally
            escuta.Start()
            Dim serve = GetType(WebStandIn.Server).GetMethod("Serve", flags)
            Dim t As New Threading.Thread(Sub() serve.Invoke(Nothing, Nothing)) With {.IsBackground = True}
            t.Start()
        End Try
        Assert.Equal({"P9"}, File.ReadAllLines(log).Skip(antes).ToArray())
        ' Single requires that exactly one message was shown.
        Dim msg = Dialogs.Seen.Single()
        Assert.StartsWith("NÃO FOI POSSIVEL CONECTAR AO SERVIDOR." & vbCrLf & "COMANDO PODE NÃO FUNCIONAR CORRETAMENTE." & vbCrLf & "T191234 * ana * PC-ANA * P9", msg)
        ' The firewall help starts its programs without waiting for them, so this polls up to
        ' about 5 seconds (50 × 100 ms) for both logs.
        For n = 1 To 50
            If File.Exists(Path.Combine(Host.Bin, "WF.log")) AndAlso File.Exists(Path.Combine(Host.Temp, "browser.log")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Contains("https://youtu.be/LBevKeeV-6o", File.ReadAllLines(Path.Combine(Host.Temp, "browser.log")))
        Assert.True(File.Exists(Path.Combine(Host.Bin, "WF.log")))
    End Sub

    <Fact>
    Public Sub ChaveVirtual_ActivationRefusedLeavesNothingActivated()
        ' These are the values the activation form reads. ITIPOPROT is removed so that its absence
        ' afterwards shows nothing was activated.
        Using k = Registry.CurrentUser.CreateSubKey("Software\Valnero\TOPOCAD2000")
            k.SetValue("NSERIE", "T191234")
            k.SetValue("NTIPO", "A")
            k.SetValue("NEMAIL", "ana@exemplo.example")
            k.SetValue("NCGC", "01234567890")
            k.DeleteValue("ITIPOPROT", False)
        End Using
        ' BTHABILITAR attempts activation and BTSAIR closes the form. The function then answers
        ' seven empty strings.
        Dim r = WithForm(Of SELMENO.FormCHAVEVIRTUAL, ResultBuffer)(
            Sub(f)
                f.BTHABILITAR.PerformClick()
                f.BTSAIR.PerformClick()
            End Sub, Function() Sel.SELMENOCHAVEVIRTUAL(RB("T01", "V19", "BR")))
        Assert.Equal(Enumerable.Repeat(CObj(""), 7).ToArray(), Values(r))
        ' The licence total is asked for serial plus type (T191234A), and the registration lookups
        ' for the serial alone.
        Assert.Equal({"GET servidor-licencas.example/apitotins/T191234A", "GET servidor-licencas.example/apiconregistro/T191234",
                      "GET servidor-api.example/apiconregistrova/T191234"}, Pedidos())
        Assert.Equal("NUMERO DE SERIE NÃO ENCONTRADO!", Dialogs.Seen.First())
        Using k = Registry.CurrentUser.OpenSubKey("Software\Valnero\TOPOCAD2000")
            Assert.Null(k.GetValue("ITIPOPROT"))
        End Using
        ' Both logs are emptied so that the next Pedidos and Seen show only SELMENOVERINSE's work.
        Limpa()
        Dim v = Values(Sel.SELMENOVERINSE(RB("T191234")))
        ' Code 2 (refused) is followed by eleven empty fields.
        Assert.Equal(2, v(0))
        Assert.Equal(Enumerable.Repeat(CObj(""), 11).ToArray(), v.Skip(1).ToArray())
        Assert.Equal({"GET servidor-api.example/apiconregistro/T191234", "GET servidor-api.example/apiconregistrova/T191234"}, Pedidos())
    End Sub

    <Fact>
    Public Sub InstallationRegistry_EveryCallIsRefused()
        ' Most functions answer code 2 and echo their arguments. Exceptions are TOTINS's single 0,
        ' NREG's OK and DELINS's "0" string.
        Assert.Equal({2, "NAO REGISTRADO: T191234A * ana * PC-ANA"}, Values(Sel.SELMENOUSU(RB("T191234A", "ana", "PC-ANA"))))
        Assert.Equal(2, Values(Sel.SELMENODTH(RB("T191234A", "ana", "PC-ANA")))(0))
        Assert.Equal({2, "T191234A", "ana", "PC-ANA", "", Nothing, Nothing}, Values(Sel.SELMENOINS(RB("T191234A", "ana", "PC-ANA", "A", "NV1", "CAD1"))))
        Assert.Equal({0}, Values(Sel.SELMENOTOTINS(RB("T191234A"))))
        Assert.Equal({2, "V19", "ana", "PC-ANA", "", "", Nothing, "NV1", "CAD1"}, Values(Sel.SELMENOINS000(RB("V19", "ana", "PC-ANA", "NV1", "CAD1"))))
        Assert.Equal({2, "", ""}, Values(Sel.SELMENOTXT(RB("CMD1", "T191234A"))))
        Assert.Equal({2, "V19", "", "", ""}, Values(Sel.SELMENOATU(RB("V19"))))
        Assert.Equal({"OK"}, Values(Sel.SELMENONREG(RB("T191234A", "ana", "PC-ANA", "A"))))
        Assert.Equal({2}, Values(Sel.SELMENOLISINS(RB("T191234A"))))
        Assert.Equal("0", Values(Sel.SELMENODELINS(RB("T191234A", "ana", "PC-ANA")))(0))
        ' Each p(i) below is checked against the i-th call above, in order.
        Dim p = Pedidos()
        ' Today's date in yyMMdd goes into the dth path and the ndata body field. apiupdtxt sends
        ' only its first two characters.
        Dim hoje = Date.Now.ToString("yyMMdd")
        Assert.Equal("GET servidor-api.example/apivalnerousu?nserie0=T191234A&uname=ana&cname=PC-ANA", p(0))
        Assert.StartsWith("GET servidor-api.example/apiupddth/T191234A&ana&PC-ANA&" & hoje & "&", p(1))
        ' PUT calls log their JSON body after the path. Asserting only the start and end leaves
        ' the time-dependent middle unchecked.
        Assert.StartsWith("PUT servidor-api.example/apiupdins {""nserie0"": ""T191234A"",""uname"": ""ana"",""cname"": ""PC-ANA"",""ndata"": """ & hoje, p(2))
        Assert.EndsWith("""chave"": ""A"",""nvyy"": ""NV1"",""cadv"": ""CAD1""}", p(2))
        Assert.Equal("GET servidor-api.example/apitotins/T191234A", p(3))
        Assert.StartsWith("PUT servidor-api.example/apiupdins000 {""nvxx"": ""V19"",""uname"": ""ana""", p(4))
        Assert.Equal("GET servidor-api.example/apiupdtxt/CMD1&T191234A&" & hoje.Substring(0, 2), p(5))
        Assert.Equal("GET servidor-api.example/apiconatu/V19", p(6))
        Assert.EndsWith("""ntipo"": ""A""}", p(7))
        Assert.Equal("GET servidor-api.example/apilisins/T191234A", p(8))
        Assert.Equal("PUT servidor-api.example/apidelins {""nserie0"": ""T191234A"",""uname"": ""ana"",""cname"": ""PC-ANA""}", p(9))
        ' Only the messages recorded from these calls, in the order they were shown.
        Assert.Equal({"T191234A", "0"}, Dialogs.Seen.ToArray())
    End Sub

    <Fact>
    Public Sub GerIns_ListsNoInstallationAndCannotRemove()
        ' The starting values are the opposite of what is expected, so the assertions prove the
        ' watcher really read the form.
        Dim lista As Integer = -1, remover As Boolean = True
        Dim r = WithForm(Of SELMENO.FormGERINS, ResultBuffer)(
            Sub(f)
                lista = f.LSTLISTAINS.Items.Count
                remover = f.BTREMOVE.Enabled
                f.BTSAIR.PerformClick()
            End Sub, Function() Sel.VALNEROFTPGERINS(RB("T191234A", "BR")))
        Assert.Equal({"OKX"}, Values(r))
        Assert.Equal(0, lista)
        Assert.False(remover)
        ' The refused listing leaves RETCOD at 2 and asks the licensing host once.
        Assert.Equal(2, SELMENO.Module1.RETCOD)
        Assert.Equal({"GET licensing.example/apilisins/T191234A"}, Pedidos())
    End Sub

    <Fact>
    Public Sub ElevatedPrograms_HandTheRefusalBackThroughTheRegistry()
        ' Preset to 1 so the calls run from a known state.
        SELMENO.Module1.RETCOD = 1
        ' Each elevated call answers 2 and echoes its arguments. The data fields stay empty.
        Assert.Equal({2, "ID77", "ana", "PC-ANA", "", "", ""}, Values(Sel.VALNEROEXEINS000(RB("ID77", "ana", "PC-ANA"))))
        Assert.Equal({2, "T191234A", "ana", "PC-ANA"}, Values(Sel.VALNEROEXEDTH(RB("T191234A", "ana", "PC-ANA"))))
        Assert.Equal({2, "T191234A", "ana", "PC-ANA", "B", ""}, Values(Sel.VALNEROEXEINS(RB("T191234A", "ana", "PC-ANA", "B"))))
    End Sub
End Class
