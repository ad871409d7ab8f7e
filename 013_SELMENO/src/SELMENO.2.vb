Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.DatabaseServices
Imports System.IO
Imports System.Reflection
Imports System.Diagnostics
Imports System.Text

Partial Public Class SELMENO

    ' ============================================================
    '   FC_EXECUTA_EXE - executa EXE externo
    '
    '   Leitura dos argumentos no array ordenado:
    '     XEXE XARGS TIMEOUT VISIVEL
    '
    '   Retorno sempre 3 elementos, nessa ordem:
    '     XCOD  XOUT  XERR
    '
    '   Codigos:
    '     >= 0  processo executado; XCOD eh ExitCode
    '     -1    timeout excedido (processo encerrado)
    '     -2    falha ao iniciar o EXE
    '     -3    args invalidos
    '
    '   XEXE existente -> aceito como esta. Senao procura no
    '     cwd -> diretorio do assembly -> diretorio atual -> PATH do sistema.
    ' ============================================================
    <LispFunction("FC_EXECUTA_EXE")>
    Public Function FC_EXECUTA_EXE(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' --- ARGUMENTOS EXTERNOS AO TRY ---
        Dim XEXE As String = ""
        Dim XARGS As String = ""
        Dim XTIMEOUT As Integer = 0
        Dim XVIS As Boolean = False

        ' Default explicito para caso de erro de parse
        Dim XCOD As Integer = -2
        Dim XOUT As String = ""
        Dim XERR As String = ""

        Try
            If rbfArgs IsNot Nothing Then
                Dim arglist As Array = rbfArgs.AsArray()

                If arglist.Length > 0 Then
                    XEXE = CStr(CType(arglist.GetValue(0), TypedValue).Value)
                End If
                If arglist.Length > 1 Then
                    XARGS = CStr(CType(arglist.GetValue(1), TypedValue).Value)
                End If
                If arglist.Length > 2 Then
                    Integer.TryParse(CStr(CType(arglist.GetValue(2), TypedValue).Value).Trim(),
                                     XTIMEOUT)
                End If
                If arglist.Length > 3 Then
                    Dim v As String = CStr(CType(arglist.GetValue(3), TypedValue).Value).Trim()
                    XVIS = (v = "1" Or v.ToUpper() = "T" Or v.ToUpper() = "TRUE")
                End If
            End If

        Catch ex As System.Exception
            Return FC_RETORNO_EXE(-3, "", "ARGUMENTOS INVALIDOS: " & ex.Message)
        End Try

        ' --- VALIDACAO ---
        If XEXE Is Nothing Then XEXE = ""
        XEXE = XEXE.Trim().Trim(""""c)
        If XARGS Is Nothing Then XARGS = ""

        If XEXE = "" Then
            Return FC_RETORNO_EXE(-3, "", "EXECUTAVEL NAO INFORMADO.")
        End If

        ' --- RESOLVE CAMINHO SE NAO EXISTE ---
        If Not File.Exists(XEXE) Then
            Dim XENC As String = FC_PROCURA_EXE(XEXE)
            If XENC = "" Then
                Return FC_RETORNO_EXE(-2, "", "EXECUTAVEL NAO ENCONTRADO: " & XEXE)
            End If
            XEXE = XENC
        End If

        ' --- BUFFERS DE CAPTURA ---
        Dim buffOut As New StringBuilder()
        Dim buffErr As New StringBuilder()

        ' --- EXECUCAO ---
        Try
            Dim psi As New ProcessStartInfo()
            psi.FileName = XEXE
            psi.Arguments = XARGS
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            psi.RedirectStandardInput = False
            psi.StandardOutputEncoding = Encoding.UTF8
            psi.StandardErrorEncoding = Encoding.UTF8

            ' --- WORKING DIRECTORY = DIRETORIO DO EXE ---
            ' Garante que o EXE consiga abrir arquivos/parametros locais.
            ' Se GetDirectoryName falhar (XEXE invalido), mantem o default.
            Try
                psi.WorkingDirectory = Path.GetDirectoryName(XEXE)
            Catch
                psi.WorkingDirectory = ""
            End Try

            ' XVIS = verdadeiro abre console; falso esconde em background
            If XVIS Then
                psi.CreateNoWindow = False
                psi.WindowStyle = ProcessWindowStyle.Normal
            Else
                psi.CreateNoWindow = True
                psi.WindowStyle = ProcessWindowStyle.Hidden
            End If

            Using proc As New Process()
                proc.StartInfo = psi
                proc.EnableRaisingEvents = False

                AddHandler proc.OutputDataReceived,
                    Sub(SND, EVT)
                        If EVT.Data IsNot Nothing Then
                            SyncLock buffOut
                                buffOut.AppendLine(EVT.Data)
                            End SyncLock
                        End If
                    End Sub
                AddHandler proc.ErrorDataReceived,
                    Sub(SND, EVT)
                        If EVT.Data IsNot Nothing Then
                            SyncLock buffErr
                                buffErr.AppendLine(EVT.Data)
                            End SyncLock
                        End If
                    End Sub

                proc.Start()
                proc.BeginOutputReadLine()
                proc.BeginErrorReadLine()

                If XTIMEOUT > 0 Then
                    If proc.WaitForExit(XTIMEOUT * 1000) Then
                        proc.WaitForExit()
                        XCOD = proc.ExitCode
                    Else
                        Try
                            proc.Kill()
                        Catch
                        End Try
                        XCOD = -1
                        SyncLock buffErr
                            buffErr.AppendLine(
                                "TIMEOUT DE " & XTIMEOUT.ToString() & " SEGUNDOS EXCEDIDO. PROCESSO ENCERRADO.")
                        End SyncLock
                    End If
                Else
                    proc.WaitForExit()
                    XCOD = proc.ExitCode
                End If
            End Using

        Catch ex As System.Exception
            XCOD = -2
            buffErr.AppendLine(ex.Message)
        End Try

        SyncLock buffOut
            XOUT = buffOut.ToString().TrimEnd(ControlChars.CrLf.ToCharArray())
        End SyncLock
        SyncLock buffErr
            XERR = buffErr.ToString().TrimEnd(ControlChars.CrLf.ToCharArray())
        End SyncLock

        Return FC_RETORNO_EXE(XCOD, XOUT, XERR)

    End Function

    ' ============================================================
    '   Helper: monta retorno de exatamente 3 elementos,
    '   ordem fixa XCOD XOUT XERR. Todos como texto (LispDataType.Text).
    ' ============================================================
    Private Function FC_RETORNO_EXE(ByVal XCOD As Integer,
                                    ByVal XOUT As String,
                                    ByVal XERR As String) As ResultBuffer
        If XOUT Is Nothing Then XOUT = ""
        If XERR Is Nothing Then XERR = ""

        Return New ResultBuffer(
            New TypedValue(LispDataType.Text, XCOD.ToString()),
            New TypedValue(LispDataType.Text, XOUT),
            New TypedValue(LispDataType.Text, XERR))
    End Function

    ' ============================================================
    '   Localiza EXE quando nao existe no caminho informado.
    '   Ordem: cwd -> diretorio do assembly -> diretorio atual -> PATH sistema.
    ' ============================================================
    Private Function FC_PROCURA_EXE(ByVal XNOME As String) As String

        ' --- DEFENSIVA ---
        ' Retorna string vazio como "nao encontrado"
        ' Se esta funcao falhar (reflection incompleto, etc), cai em falha controlada
        Try

            ' --- 1. CWD (deteccao rapida) ---
            ' Equivale ao comportamento Windows de procurar primeiro no cwd.
            If File.Exists(XNOME) Then
                Return Path.GetFullPath(XNOME)
            End If

            ' --- 2. DIRETORIO DO ASSEMBLY ---
            ' Reflection do .NET para obter o diretorio da dll em execucao.
            ' Util porque o CWD do CAD pode ser qualquer coisa.
            Dim XDIR As String
            Try
                XDIR = Path.GetDirectoryName(
                    Assembly.GetExecutingAssembly().Location)
                Dim XTENT As String = Path.Combine(XDIR, XNOME)
                If File.Exists(XTENT) Then Return XTENT
            Catch
                ' Reflection falhou. Passa ao proximo passo.
            End Try

            ' Alternativa: diretorio atual do processo.
            Try
                Dim XTENT2 As String = Path.Combine(
                    Directory.GetCurrentDirectory(), XNOME)
                If File.Exists(XTENT2) Then Return XTENT2
            Catch
                ' Continua.
            End Try

            ' --- 3. PATH DO SISTEMA ---
            ' Ultima esperanca: variavel de ambiente PATH.
            ' Iterar cada entrada com trim e pular vazios.
            Dim XPATH As String = Environment.GetEnvironmentVariable("PATH")
            If XPATH IsNot Nothing Then
                For Each pasta As String In XPATH.Split(";"c)
                    Try
                        If pasta.Trim() <> "" Then
                            Dim XTENT3 As String = Path.Combine(pasta.Trim(), XNOME)
                            If File.Exists(XTENT3) Then Return XTENT3
                            If Not Path.HasExtension(XNOME) AndAlso File.Exists(XTENT3 & ".exe") Then Return XTENT3 & ".exe"
                        End If
                    Catch
                        ' Entrada de PATH problematica. Ignora e vai pra proxima.
                    End Try
                Next
            End If

        Catch
            ' --- FALHA CONTROLADA ---
            ' Algo imprevisto. Retorna vazio para o caller tratar com XCOD=-2.
        End Try

        Return ""

    End Function

End Class
