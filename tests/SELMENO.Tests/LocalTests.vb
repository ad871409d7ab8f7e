Imports System.IO
Imports System.Threading
Imports Xunit

' The trial file, help windows, pendrive key, utilities, captcha and
' progress bar, called as the host calls them (Lisp functions with a ResultBuffer, or the runner).
Public Class LocalTests
    Implements IDisposable
    ''' <summary>
    ''' Full paths of the trial files this test instance creates through NovoId. Dispose deletes
    ''' each one, so no trial file outlives its test, even when an assertion fails partway through.
    ''' </summary>
    Private ReadOnly Feitos As New List(Of String)

    ' The trial file of id: in the machine's common data folder (/usr/share/Valnero under Mono), not in ProgramData.
    Private Shared Function Arq(id As String) As String
        ' For an id such as "abc12345", the result is the common data folder, then its vendor
        ' subfolder, then TC2K-abc12345.DAT.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Valnero", "TC2K-" & id & ".DAT")
    End Function

    ' A new trial id; its file is removed after the test.
    Private Function NovoId() As String
        ' Eight hex characters from a fresh GUID keep ids from clashing across tests and earlier
        ' runs. The path is recorded before any call is made, so cleanup covers it.
        Dim id = Guid.NewGuid().ToString("N").Substring(0, 8)
        Feitos.Add(Arq(id))
        Return id
    End Function

    ''' <summary>
    ''' Attributes are reset first so that a read-only flag on the file cannot make File.Delete
    ''' fail. The Directory branch removes the folder that the IO-error test puts where the file
    ''' should be.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each arquivo In Feitos
            If File.Exists(arquivo) Then File.SetAttributes(arquivo, FileAttributes.Normal) : File.Delete(arquivo)
            If Directory.Exists(arquivo) Then Directory.Delete(arquivo)
        Next
    End Sub

    ''' <summary>
    ''' Rewrites one KEY=value line in place and keeps every other line in its order; for example,
    ''' chave "TOTD" turns "TOTD=5" into "TOTD=0". The match needs the key followed by "=", so
    ''' "TOTDX=1" is left alone. Attributes are cleared so the write is allowed.
    ''' </summary>
    Private Shared Sub Troca(id As String, chave As String, valor As String)
        Dim arquivo = Arq(id)
        File.SetAttributes(arquivo, FileAttributes.Normal)
        File.WriteAllLines(arquivo, File.ReadAllLines(arquivo).Select(Function(l) If(l.StartsWith(chave & "="), chave & "=" & valor, l)).ToArray())
    End Sub

    <Fact>
    Public Sub TrialFile_CreatedCountedOnANewDayAndPastItsDays()
        Dim id = NovoId()
        ' Built in the same yyMMdd form the check function returns its dates in.
        Dim hoje = Date.Now.ToString("yyMMdd")
        Assert.Equal(New Object() {1, "CRIADO"}, Values(Sel.VALNEROTC2KGRAVA(RB(id))))
        Assert.Equal(New Object() {2, "JA-EXISTE"}, Values(Sel.VALNEROTC2KGRAVA(RB(id))))
        Assert.Contains("CNAME=" & Environment.MachineName, File.ReadAllLines(Arq(id)))
        ' The fields are a code, two dates, the days used and a status. A file created today
        ' reports day 1.
        Assert.Equal(New Object() {1, hoje, hoje, 1, "OK"}, Values(Sel.VALNEROTC2K(RB(id))))
        ' last use yesterday (UDATA is outside the hash): today counts as one more day
        Troca(id, "UDATA", Date.Now.AddDays(-1).ToString("yyMMdd"))
        ' With UDATA moved one day back, the next check counts today as a new day (1 becomes 2).
        ' The repeat on the same day stays at 2, so each day is counted once.
        Assert.Equal(2, Values(Sel.VALNEROTC2K(RB(id)))(3))
        Assert.Equal(2, Values(Sel.VALNEROTC2K(RB(id)))(3))
        ' The second argument is a Short day count. After setting it to 31, the next check reports
        ' 31 days used.
        Assert.Equal(New Object() {1, "TESTE-31-DIAS"}, Values(Sel.VALNEROTC2KTESTE(RB(id, CShort(31)))))
        Assert.Equal(31, Values(Sel.VALNEROTC2K(RB(id)))(3))
        ' An id with no file answers code 2, today's dates, zero days and AUSENTE.
        Assert.Equal(New Object() {2, hoje, hoje, 0, "AUSENTE"}, Values(Sel.VALNEROTC2K(RB(id & "X"))))
    End Sub

    <Fact>
    Public Sub TrialFile_TamperedOrFromAnotherMachineIsRefused()
        Dim id = NovoId()
        Sel.VALNEROTC2KGRAVA(RB(id))
        ' TOTD is covered by the hash, unlike UDATA, so this edit makes the check refuse the file
        ' with code 9. Only positions 0 and 4 (code and status) are compared.
        Troca(id, "TOTD", "0")
        Assert.Equal(New Object() {9, "INVALIDO-HASH"}, Values(Sel.VALNEROTC2K(RB(id))).Where(Function(v, i) i = 0 OrElse i = 4).ToArray())
        ' The refused file keeps the edited value; the check does not rewrite it.
        Assert.Contains("TOTD=0", File.ReadAllLines(Arq(id)))
        ' The rest of the test relies on TESTE rewriting the file into an accepted state, so the
        ' next refusal comes from the changed machine name alone.
        Sel.VALNEROTC2KTESTE(RB(id, CShort(1)))
        Troca(id, "CNAME", "OUTRO-PC")
        Assert.Equal(New Object() {9, "INVALIDO-CNAME"}, Values(Sel.VALNEROTC2K(RB(id))).Where(Function(v, i) i = 0 OrElse i = 4).ToArray())
    End Sub

    <Fact>
    Public Sub TrialFile_AnIOErrorComesBackAsCode0()
        Dim id = NovoId()
        ' A folder at the file's path makes the create fail with an IO error. That error comes
        ' back as code 0 with a message starting "ERRO:", not as an exception.
        Directory.CreateDirectory(Arq(id))
        Dim r = Values(Sel.VALNEROTC2KGRAVA(RB(id)))
        Assert.Equal(0, r(0))
        Assert.StartsWith("ERRO:", CStr(r(1)))
    End Sub

    <Fact>
    Public Sub TopocadMsg_OpensTheHelpWindowOfItsNumber()
        ' IDE holds the name that the help label shows, as the assertion below checks.
        SetValnero("IDEV", "TOPOCAD2000", "IDE", "TOPOCAD2000V19")
        Dim texto As String = Nothing
        ' The watcher reads the label and presses OK while TOPOCAD2000MSG waits on the modal
        ' window. The call then returns {"OKX"}.
        Dim r = WithForm(Of SELMENO.FormMSG11, Object)(
            Sub(f)
                texto = f.LBLCONFIGURA.Text
                f.BTNOK.PerformClick()
            End Sub, Function() Sel.TOPOCAD2000MSG(RB(CShort(11))))
        Assert.Equal(New Object() {"OKX"}, Values(r))
        Assert.Contains("Ative o TOPOCAD2000V19 com o Numero de Serie", texto)
        ' the older help set answers to its own numbers, and its OK button closes it
        Dim titulo As String = Nothing
        ' Number 4 opens another form type, and BTN5 is its closing button.
        WithForm(Of SELMENO.FormMSG4, Object)(
            Sub(f)
                titulo = f.LBLCONFIGURA1.Text
                f.BTN5.PerformClick()
            End Sub, Function() Sel.TOPOCAD2000MSG(RB(CShort(4))))
        Assert.StartsWith("TOPOCAD2000V19 Compatível com:", titulo)
    End Sub

    <Fact>
    Public Sub PendriveKey_FormatIsEightHexDigits()
        ' Cleared so that Contains sees only the message this call shows.
        SyncLock Dialogs.Seen
            Dialogs.Seen.Clear()
        End SyncLock
        ' no kernel32 here: the volume call fails as it does for a missing drive
        Assert.Equal(New Object() {"0000-0000"}, Values(Sel.VALNEROINFOCHAVEX(RB("Q"))))
        ' The failure is also shown to the user as a message box, which Dialogs.Seen records.
        Assert.Contains("Erro, não foi possivel conseguir dados para a chave.", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LfTeste1_ThroughTheRunner()
        ' The argument "s:ABC 1" arrives as the string ABC 1, as the formatted result shows.
        Dim r = HostRunner.Program.Run(GetType(SELMENO.SELMENO).Assembly.Location, "LFTESTE1", {"s:ABC 1"}, New String() {})
        ' The runner prints (type code,value) pairs: 5016 and 5017 begin and end the list, 5003 is
        ' a short and 5005 a string.
        Assert.Equal("((5016,) (5003,1) (5005,ABC 1) (5005,OK) (5017,))", HostRunner.Program.Format(r))
    End Sub

    <Fact>
    Public Sub ExecutaExe_RunsAProgramAndGivesItsCodeAndOutput()
        ' The arguments are the program, its argument line and a timeout of 10 seconds. The shell
        ' writes one line to each stream and exits with 3.
        Dim r = Sel.FC_EXECUTA_EXE(RB("/bin/sh", "-c ""echo saida; echo erro 1>&2; exit 3""", "10", "0"))
        ' The answer is the exit code, standard output and standard error, all as strings, without
        ' trailing newlines.
        Assert.Equal(New Object() {"3", "saida", "erro"}, Values(r))
    End Sub

    <Fact>
    Public Sub ExecutaExe_TimesOutAndReportsMissingPrograms()
        Dim t = Stopwatch.StartNew()
        ' A 20-second sleep under a 1-second limit. The stopwatch check proves the call stops
        ' waiting rather than letting the program finish.
        Dim r = Values(Sel.FC_EXECUTA_EXE(RB("/bin/sleep", "20", "1", "0")))
        Assert.True(t.Elapsed.TotalSeconds < 10)
        Assert.Equal("-1", r(0))
        Assert.Contains("TIMEOUT DE 1 SEGUNDOS EXCEDIDO", CStr(r(2)))
        ' Only the program name is passed here. A missing program gives -2 and an empty name gives
        ' -3, each with empty output.
        Assert.Equal(New Object() {"-2", "", "EXECUTAVEL NAO ENCONTRADO: NAOEXISTE.EXE"}, Values(Sel.FC_EXECUTA_EXE(RB("NAOEXISTE.EXE"))))
        Assert.Equal(New Object() {"-3", "", "EXECUTAVEL NAO INFORMADO."}, Values(Sel.FC_EXECUTA_EXE(RB(""))))
    End Sub

    <Fact>
    Public Sub GrhKeyLm_StartsTheProgramAndWaits()
        Dim log = Path.Combine(Host.Bin, "GRHKEYLM.log")
        Dim antes = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        Sel.NewCmdAPIGRHKEYLM()
        Assert.Equal(antes + 1, File.ReadAllLines(log).Length)
    End Sub

    <Fact>
    Public Sub Captcha_ShowsTheImageAndReturnsWhatWasTyped()
        Dim img = Path.Combine(Host.Temp, "captcha.png")
        ' A blank 40x20 PNG is enough, because the test only checks that the form loaded an image.
        Using b As New Bitmap(40, 20)
            b.Save(img, Imaging.ImageFormat.Png)
        End Using
        Dim temImagem As Boolean
        ' LFCAPTCHA returns the typed text as a plain String once OK closes the form.
        Dim r = WithForm(Of SELMENO.FormCAPTCHA, String)(
            Sub(f)
                temImagem = f.PICCAPTCHA.Image IsNot Nothing
                f.TXTCAPTCHA.Text = "x7Kp2"
                f.BTOK.PerformClick()
            End Sub, Function() Sel.LFCAPTCHA(RB(img)))
        Assert.True(temImagem)
        Assert.Equal("x7Kp2", r)
    End Sub

    <Fact>
    Public Sub ProgressBar_InitUpdateMessageClose()
        ' Init takes a title, a step count of 8 and "TL" and returns a Short 1. It leaves a
        ' non-modal FrmBarProg open, which is then found by its type name.
        Assert.Equal(New Object() {CShort(1)}, Values(Sel.BarProgInit(RB("GERANDO", CShort(8), "TL"))))
        Dim f = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.GetType().Name = "FrmBarProg")
        ' PbBarra, LbMsg and LbTitulo are read as public fields through reflection.
        Dim campo = Function(n As String) f.GetType().GetField(n).GetValue(f)
        Assert.Equal(New Object() {CShort(1)}, Values(Sel.BarProgUpd(RB(CShort(2)))))
        Assert.Equal(New Object() {CShort(1)}, Values(Sel.BarProgMsg(RB("LOTE 2 "))))
        Dim estado As String = Nothing
        ' The controls are read on the form's own thread through Invoke. Two of 8 steps shows 25%
        ' in the caption, and the message loses its trailing space.
        f.Invoke(New MethodInvoker(Sub() estado = f.Text & "|" & CType(campo("PbBarra"), ProgressBar).Value & "|" & CType(campo("LbMsg"), Label).Text & "|" & CType(campo("LbTitulo"), Label).Text))
        Assert.Equal("TOPOCAD2000  25%|2|LOTE 2|GERANDO", estado)
        Assert.Equal(New Object() {CShort(1)}, Values(Sel.BarProgClose(Nothing)))
        ' Close may either dispose the form or only hide it, and either one passes.
        Assert.True(f.IsDisposed OrElse Not f.Visible)
    End Sub
End Class
