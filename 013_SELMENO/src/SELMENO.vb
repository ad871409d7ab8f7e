Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.DatabaseServices
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class SELMENO
    Implements IExtensionApplication

    ''' <summary>
    ''' The serial number comes back through the ByRef lpVolumeSerialNumber as a signed Integer, so
    ''' a serial with its high bit set arrives negative. Callers use the wrapper below rather than
    ''' this entry point, so a missing native library gives a zero return instead of an exception.
    ''' </summary>
    Private Declare Ansi Function GetVolumeInformationA Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    ' Fora do Windows nao ha kernel32: a chamada falha como a API falha (retorno 0).
    Private Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
        Try
            Return GetVolumeInformationA(lpRootPathName, lpVolumeNameBuffer, nVolumeNameSize, lpVolumeSerialNumber, lpMaximumComponentLength, lpFileSystemFlags, lpFileSystemNameBuffer, nFileSystemNameSize)
        Catch ex As DllNotFoundException
            ' Only DllNotFoundException is turned into zero. Any other exception raised by the
            ' call still propagates to the caller.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sets the label of the volume whose root path is given. VALNERO_LABEL_PENDRIVE calls it.
    ''' </summary>
    Private Declare Ansi Function SetVolumeLabel Lib "kernel32" Alias "SetVolumeLabelA" (ByVal lpRootPathName As String, ByVal lpVolumeName As String) As Long

    Public Shared MF_ResultCode As Integer

    ''' <summary>
    ''' Initialize and Terminate are both empty. The commands and LISP functions below are exposed
    ''' through their attributes, and nothing runs at load or unload.
    ''' </summary>
    Private Sub Initialize() Implements IExtensionApplication.Initialize
    End Sub

    Private Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub

    ' ============================================================
    '   Arquivo local de controle TC2K
    ' ============================================================
    ' Pasta do arquivo: C:\ProgramData\Valnero no Windows (pasta comum de dados, que nenhuma variavel muda).
    Private Shared ReadOnly XPASTATC2K As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Valnero")
    ''' <summary>
    ''' Creates the control file for one ID, but only if it does not exist yet. It returns a LISP
    ''' list of a code and a message: 1 CRIADO when the file is written, 2 JA-EXISTE when a file is
    ''' already there (it is left untouched), and 0 with ERRO: and the exception text on any
    ''' failure. The new record holds the machine name, today's stamp as both first and last day,
    ''' TOTD 1, STATUS OK and the hash that VALNEROTC2K later checks.
    ''' </summary>
    <LispFunction("VALNEROTC2KGRAVA")>
    Public Function VALNEROTC2KGRAVA(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XID, XARQ, XMAQUINA, XHOJE As String
        Dim XCOD As Integer
        Dim XMSG As String
        Dim XRET As ResultBuffer

        ' The first LISP argument is required. Without it, GetValue(0) throws before the Try, so
        ' the error reaches the host instead of the returned list.
        XID = CType(arglist.GetValue(0), TypedValue).Value.ToString().Trim()
        ' The same trimmed ID always maps to the same file name. That is what ties this function,
        ' VALNEROTC2K and VALNEROTC2KTESTE to one record.
        XARQ = Path.Combine(XPASTATC2K, "TC2K-" & XID & ".DAT")
        XMAQUINA = Environment.MachineName
        ' The stamp has six digits: year, month and day with two digits each. This code only
        ' compares stamps for equality, never by order.
        XHOJE = DateTime.Now.ToString("yyMMdd")
        XCOD = 0
        XMSG = "OK"

        Try
            ' CreateDirectory has no effect when the folder already exists, so it can run on every
            ' call.
            Directory.CreateDirectory(XPASTATC2K)
            ' An existing record is never overwritten here. Resetting one is done only by
            ' VALNEROTC2KTESTE.
            If File.Exists(XARQ) Then
                XCOD = 2
                XMSG = "JA-EXISTE"
            Else
                Dim XTOTD As Integer = 1
                ' The hash input joins machine name, first-day stamp, TOTD and the salt text in
                ' that order, with no separators. VALNEROTC2K rebuilds the same string from the
                ' file's CNAME, NDATA and TOTD, so every writer and the reader must keep this
                ' order.
                Dim XHASH As String = GerarHashTC2K(XMAQUINA & XHOJE & XTOTD.ToString() & "<TC2K-SALT>")
                Dim XLINHAS As String() = {"CNAME=" & XMAQUINA, "NDATA=" & XHOJE, "UDATA=" & XHOJE, "TOTD=" & XTOTD.ToString(), "STATUS=OK", "HASH=" & XHASH}
                ' Each line is KEY=VALUE in UTF-8. The reader splits each line at its first '='
                ' only, so a value may itself contain '='.
                File.WriteAllLines(XARQ, XLINHAS, Encoding.UTF8)
                ' Hidden and System are applied after the write. On Windows, File.WriteAllLines on
                ' an existing hidden or system file raises UnauthorizedAccessException, which is
                ' why the other writers reset the attributes to Normal before writing.
                File.SetAttributes(XARQ, FileAttributes.Hidden Or FileAttributes.System)
                XCOD = 1
                XMSG = "CRIADO"
            End If
        Catch ex As System.Exception
            ' Any exception, such as a folder that cannot be created or a file that cannot be
            ' written, ends here as code 0. The message is prefixed with ERRO:.
            XCOD = 0
            XMSG = "ERRO:" & ex.Message
        End Try

        ' 5016 and 5017 open and close a LISP list, 5003 carries a short integer and 5005 a text.
        ' The caller receives (code message).
        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XCOD),
                                New TypedValue(5005, XMSG),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Reads, checks and advances the control file for one ID. It returns (code NDATA UDATA TOTD
    ''' STATUS), with these codes: 2 AUSENTE when there is no file, 9 with INVALIDO-CNAME or
    ''' INVALIDO-HASH when a check fails (the file is then not rewritten and keeps the Normal
    ''' attributes set below), 1 after a successful update, and 0 with ERRO: and the text on any
    ''' exception.
    ''' </summary>
    <LispFunction("VALNEROTC2K")>
    Public Function VALNEROTC2K(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XID, XARQ, XMAQUINA, XHOJE As String
        Dim XCOD As Integer
        Dim XNDATA, XUDATA As String
        Dim XTOTD As Integer
        Dim XSTATUS As String
        Dim XRET As ResultBuffer

        XID = CType(arglist.GetValue(0), TypedValue).Value.ToString().Trim()
        XARQ = Path.Combine(XPASTATC2K, "TC2K-" & XID & ".DAT")
        XMAQUINA = Environment.MachineName
        XHOJE = DateTime.Now.ToString("yyMMdd")
        XCOD = 0
        ' These defaults are what is returned when the file is absent or an exception occurs:
        ' today's stamp for both dates and TOTD 0.
        XNDATA = XHOJE
        XUDATA = XHOJE
        XTOTD = 0
        XSTATUS = "OK"

        Try
            If Not File.Exists(XARQ) Then
                XCOD = 2
                XSTATUS = "AUSENTE"
            Else
                ' The Hidden and System flags are cleared first so the rewrite further down can
                ' overwrite the file.
                File.SetAttributes(XARQ, FileAttributes.Normal)
                Dim XLINHAS As String() = File.ReadAllLines(XARQ, Encoding.UTF8)
                Dim XDIC As New Dictionary(Of String, String)()
                Dim XCNAMEARQ, XNDATAARQ, XUDATAARQ, XTOTDARQ, XHASHARQ, XHASHCALC As String
                For Each XLIN As String In XLINHAS
                    ' A line without '=', or one that starts with it (position 0), is skipped.
                    ' Keys are trimmed and upper-cased and values are trimmed, so "totd = 5"
                    ' becomes key TOTD with value "5". A repeated key keeps its last value.
                    Dim XPOS As Integer = XLIN.IndexOf("=")
                    If XPOS > 0 Then XDIC(XLIN.Substring(0, XPOS).Trim().ToUpper()) = XLIN.Substring(XPOS + 1).Trim()
                Next
                ' A missing key reads as an empty string, except TOTD, which defaults to "0". A
                ' file with no HASH line can therefore never match the 64-character computed hash.
                XCNAMEARQ = If(XDIC.ContainsKey("CNAME"), XDIC("CNAME"), "")
                XNDATAARQ = If(XDIC.ContainsKey("NDATA"), XDIC("NDATA"), "")
                XUDATAARQ = If(XDIC.ContainsKey("UDATA"), XDIC("UDATA"), "")
                XTOTDARQ = If(XDIC.ContainsKey("TOTD"), XDIC("TOTD"), "0")
                XHASHARQ = If(XDIC.ContainsKey("HASH"), XDIC("HASH"), "")
                ' The file's hash is compared as case-sensitive text, so it must be the uppercase
                ' hex form that GerarHashTC2K produces. The hash covers CNAME, NDATA and TOTD;
                ' UDATA and STATUS are not part of it.
                XHASHCALC = GerarHashTC2K(XCNAMEARQ & XNDATAARQ & XTOTDARQ & "<TC2K-SALT>")
                ' The machine check runs first, so a file copied from another computer reports
                ' INVALIDO-CNAME even when its hash is correct.
                If XCNAMEARQ <> XMAQUINA Then
                    XSTATUS = "INVALIDO-CNAME"
                    XCOD = 9
                ElseIf XHASHARQ <> XHASHCALC Then
                    XSTATUS = "INVALIDO-HASH"
                    XCOD = 9
                Else
                    ' TOTD counts distinct days of use: it rises by one only when the stored UDATA
                    ' differs from today. For example, TOTD=3 with UDATA from an earlier day
                    ' becomes 4, and a second call on the same day reads UDATA equal to today and
                    ' keeps 4.
                    XNDATA = XNDATAARQ
                    XUDATA = XHOJE
                    ' If the stored TOTD is not numeric, CInt throws here and the Catch returns
                    ' code 0.
                    XTOTD = CInt(XTOTDARQ) + 1
                    If XUDATAARQ = XHOJE Then XTOTD = CInt(XTOTDARQ)
                    ' The new hash keeps the original first-day stamp and the new TOTD, which is
                    ' exactly what the next read will recompute.
                    Dim XHASH As String = GerarHashTC2K(XMAQUINA & XNDATA & XTOTD.ToString() & "<TC2K-SALT>")
                    Dim XNOVAS As String() = {"CNAME=" & XMAQUINA, "NDATA=" & XNDATA, "UDATA=" & XUDATA, "TOTD=" & XTOTD.ToString(), "STATUS=OK", "HASH=" & XHASH}
                    File.WriteAllLines(XARQ, XNOVAS, Encoding.UTF8)
                    File.SetAttributes(XARQ, FileAttributes.Hidden Or FileAttributes.System)
                    XCOD = 1
                End If
                ' After an update, the returned NDATA and UDATA are the values read from the file,
                ' so UDATA reports the previous day of use rather than today, while TOTD is the
                ' new count. On a code-9 result TOTD stays 0.
                XNDATA = XNDATAARQ
                XUDATA = XUDATAARQ
                ' STATUS is forced to OK unless a check failed with code 9.
                XSTATUS = If(XCOD = 9, XSTATUS, "OK")
            End If
        Catch ex As System.Exception
            XCOD = 0
            XSTATUS = "ERRO:" & ex.Message
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XCOD),
                                New TypedValue(5005, XNDATA),
                                New TypedValue(5005, XUDATA),
                                New TypedValue(5003, XTOTD),
                                New TypedValue(5005, XSTATUS),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Writes the control file for an ID whether it exists or not. TOTD comes from the second
    ''' argument, both dates are today and STATUS is TESTE. Because the hash is built from these
    ''' same values, the record passes VALNEROTC2K's check on this machine, and that function
    ''' rewrites STATUS as OK. It returns (1 "TESTE-n-DIAS"), or (0 ERRO:...) on failure.
    ''' </summary>
    <LispFunction("VALNEROTC2KTESTE")>
    Public Function VALNEROTC2KTESTE(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XID As String
        Dim XDIAS As Integer
        Dim XARQ, XMAQUINA, XHOJE As String
        Dim XCOD As Integer
        Dim XMSG As String
        Dim XRET As ResultBuffer

        XID = CType(arglist.GetValue(0), TypedValue).Value.ToString().Trim()
        ' The second argument goes through CInt, so a real number is rounded and non-numeric text
        ' throws before the Try.
        XDIAS = CInt(CType(arglist.GetValue(1), TypedValue).Value)
        XARQ = Path.Combine(XPASTATC2K, "TC2K-" & XID & ".DAT")
        XMAQUINA = Environment.MachineName
        XHOJE = DateTime.Now.ToString("yyMMdd")
        XCOD = 0
        XMSG = "OK"

        Try
            Directory.CreateDirectory(XPASTATC2K)
            ' The attributes are cleared only when the file exists, because SetAttributes on a
            ' missing path throws.
            If File.Exists(XARQ) Then File.SetAttributes(XARQ, FileAttributes.Normal)
            Dim XHASH As String = GerarHashTC2K(XMAQUINA & XHOJE & XDIAS.ToString() & "<TC2K-SALT>")
            Dim XLINHAS As String() = {"CNAME=" & XMAQUINA, "NDATA=" & XHOJE, "UDATA=" & XHOJE, "TOTD=" & XDIAS.ToString(), "STATUS=TESTE", "HASH=" & XHASH}
            File.WriteAllLines(XARQ, XLINHAS, Encoding.UTF8)
            File.SetAttributes(XARQ, FileAttributes.Hidden Or FileAttributes.System)
            XCOD = 1
            XMSG = "TESTE-" & XDIAS.ToString() & "-DIAS"
        Catch ex As System.Exception
            XCOD = 0
            XMSG = "ERRO:" & ex.Message
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XCOD),
                                New TypedValue(5005, XMSG),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the text with SHA-256, giving 32 bytes. BitConverter renders them
    ''' as "AB-CD-..." pairs, and removing the dashes leaves 64 uppercase hex digits. Both the
    ''' writers and VALNEROTC2K depend on this exact format.
    ''' </summary>
    Private Function GerarHashTC2K(ByVal texto As String) As String
        Using XSHA As New SHA256Managed()
            Dim XBYTES As Byte() = XSHA.ComputeHash(Encoding.UTF8.GetBytes(texto))
            Return BitConverter.ToString(XBYTES).Replace("-", "").ToUpper()
        End Using
    End Function

    ''' <summary>
    ''' Shows one of a fixed set of message forms, chosen by the integer argument: 0 to 4, 11, 12 or
    ''' 21 to 23. Any other number shows nothing. The function always returns the text "OKX" rather
    ''' than a list. Before showing a form, it copies IDEV and IDE from the application's
    ''' current-user registry key into Module1, and sets NOMEPROG to IDE.
    ''' </summary>
    <LispFunction("TOPOCAD2000MSG")>
    Public Function TOPOCAD2000MSG(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XNMSG As Integer
        Dim XREG As RegistryKey
        Dim XRET As ResultBuffer

        XNMSG = CInt(CType(arglist.GetValue(0), TypedValue).Value)
        ' OpenSubKey returns Nothing when the key is absent. The next line then throws outside the
        ' Try, so the LISP caller gets an error instead of "OKX".
        XREG = Registry.CurrentUser.OpenSubKey("Software\VALNERO")
        Module1.XIDEV = CStr(XREG.GetValue("IDEV"))
        Module1.XIDE = CStr(XREG.GetValue("IDE"))
        XREG.Close()
        Module1.NOMEPROG = Module1.XIDE

        Try
            ' Each form is shown modally, which blocks until the user closes it, and is then
            ' closed. Any exception raised while a form is built or shown is discarded by the
            ' empty Catch.
            Select Case XNMSG
                Case 11
                    Dim XFRM11 As New FormMSG11()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM11)
                    XFRM11.Close()
                Case 12
                    Dim XFRM12 As New FormMSG12()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM12)
                    XFRM12.Close()
                Case 21
                    Dim XFRM21 As New FormMSG21()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM21)
                    XFRM21.Close()
                Case 22
                    Dim XFRM22 As New FormMSG22()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM22)
                    XFRM22.Close()
                Case 23
                    Dim XFRM23 As New FormMSG23()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM23)
                    XFRM23.Close()
                Case 0
                    Dim XFRM0 As New FormMSG0()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM0)
                    XFRM0.Close()
                Case 1
                    Dim XFRM1 As New FormMSG1()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM1)
                    XFRM1.Close()
                Case 2
                    Dim XFRM2 As New FormMSG2()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM2)
                    XFRM2.Close()
                Case 3
                    Dim XFRM3 As New FormMSG3()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM3)
                    XFRM3.Close()
                Case 4
                    Dim XFRM4 As New FormMSG4()
                    Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM4)
                    XFRM4.Close()
            End Select
        Catch
        End Try

        XRET = New ResultBuffer(New TypedValue(5005, "OKX"))
        Return XRET
    End Function

    ''' <summary>
    ''' Deletes the application's entire key under HKCU\Software, including the APIEXE* subkeys used
    ''' by the functions at the end of this class, and reports the result in a message box. Registry
    ''' names are case-insensitive on Windows, so this is the same key that other methods open with
    ''' different casing. The function always returns "OKX".
    ''' </summary>
    <LispFunction("VALNERO-DESABILITA")>
    Public Function VALNERODESABILITA(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRET As ResultBuffer
        Try
            If Registry.CurrentUser.OpenSubKey("Software\Valnero") Is Nothing Then
                MsgBox("*** TOPOCAD2000 JÁ DESABILITADO. ***")
            Else
                ' The parent Software key is opened writable because DeleteSubKeyTree needs write
                ' access to it.
                Dim XREG As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                XREG.DeleteSubKeyTree("Valnero")
                XREG.Close()
                MsgBox("TOPOCAD2000 DESABILITADO COM SUCESSO!")
            End If
        Catch
            ' Any failure, for example missing permissions, only shows this message.
            MsgBox("*** NÃO FOI POSSIVEL DESABILITAR O TOPOCAD2000.***")
        End Try
        XRET = New ResultBuffer(New TypedValue(5005, "OKX"))
        Return XRET
    End Function

    ''' <summary>
    ''' Shows FormCHAVEX modally and closes it once the dialog returns.
    ''' </summary>
    <CommandMethod("VALNEROCHAVEX")>
    Public Sub NewCmdMCX()
        Dim XFRM As New FormCHAVEX()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()
    End Sub

    ''' <summary>
    ''' Scans every ready fixed or removable drive except C:\. For a drive whose root holds a file
    ''' matching the program prefix, the version argument and *.exe, it returns that volume's serial
    ''' formatted as XXXX-XXXX. The versions V5, V6 and V7 switch to the second prefix. A later
    ''' matching drive overwrites an earlier one, and a drive whose volume query fails resets the
    ''' result to "". With no match the result is "".
    ''' </summary>
    <LispFunction("VALNEROINFONCHAVEX")>
    Public Function VALNEROINFONCHAVEX(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XVER, XDRIVE, XVOLNOME As String
        Dim XSERIAL, XMAXCOMP, XFLAGS As Integer
        Dim XFSNOME, XSERIALSTR, XHEX, XCHAVE, XRESULT, XPROG As String
        Dim XRET As ResultBuffer

        XVER = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XPROG = "TOPOCAD2000"
        If XVER = "V5" Then XPROG = "MEMORIALCAD"
        If XVER = "V6" Then XPROG = "MEMORIALCAD"
        If XVER = "V7" Then XPROG = "MEMORIALCAD"
        XRESULT = ""

        For Each XDRV As DriveInfo In My.Computer.FileSystem.Drives
            ' Only the root "C:\" is excluded, and it is compared as text. And and Or do not
            ' short-circuit in VB, but every operand here is a plain property read.
            If XDRV.IsReady And (XDRV.DriveType = DriveType.Removable Or XDRV.DriveType = DriveType.Fixed) And XDRV.Name <> "C:\" Then
                XDRIVE = XDRV.Name
                ' Buffers of 1024 spaces are handed to the ANSI API, which writes the volume and
                ' file-system names into them. Only the serial is used afterwards.
                XVOLNOME = Space(1024)
                XFSNOME = Space(1024)
                If GetVolumeInformation(XDRIVE, XVOLNOME, Len(XVOLNOME), XSERIAL, XMAXCOMP, XFLAGS, XFSNOME, Len(XFSNOME)) = 0 Then
                    XRESULT = ""
                Else
                    XSERIALSTR = XSERIAL.ToString()
                    ' The serial becomes hex text, is left-padded to eight digits and split in
                    ' half. For example, a serial of 0xABC gives "ABC", then "00000ABC", then
                    ' "0000-0ABC".
                    XHEX = Hex(XSERIAL.ToString())
                    XHEX = XHEX.PadLeft(8, "0"c)
                    XCHAVE = Mid(XHEX, 1, 4) & "-" & Mid(XHEX, 5, 4)
                    ' GetFiles with a pattern searches only the top directory of the drive. On
                    ' Windows the pattern match ignores case.
                    Dim XARQS As String() = Directory.GetFiles(XDRIVE, XPROG & XVER & "*.exe")
                    If XARQS.Length > 0 Then XRESULT = XCHAVE
                End If
            End If
        Next

        XRET = New ResultBuffer(New TypedValue(5005, XRESULT))
        Return XRET
    End Function

    ''' <summary>
    ''' Formats the serial of one drive, given by its letter, in the same XXXX-XXXX form. If the
    ''' volume query fails it shows a warning and still formats XSERIAL, which starts at 0, so the
    ''' result is typically "0000-0000".
    ''' </summary>
    <LispFunction("VALNEROINFOCHAVEX")>
    Public Function VALNEROINFOCHAVEX(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XLETRA, XDRIVE, XVOLNOME As String
        Dim XSERIAL, XMAXCOMP, XFLAGS As Integer
        Dim XFSNOME, XHEX, XSERIALSTR, XCHAVE As String
        Dim XRET As ResultBuffer

        XLETRA = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XCHAVE = ""
        ' A letter such as "E" becomes the root path "E:\" that the API expects.
        XDRIVE = XLETRA & ":\"
        XVOLNOME = Space(1024)
        XFSNOME = Space(1024)
        If GetVolumeInformation(XDRIVE, XVOLNOME, Len(XVOLNOME), XSERIAL, XMAXCOMP, XFLAGS, XFSNOME, Len(XFSNOME)) = 0 Then
            MessageBox.Show("Erro, não foi possivel conseguir dados para a chave.", "Erro ao conseguir dados para a chave.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        XSERIALSTR = XSERIAL.ToString()
        XHEX = Hex(XSERIAL.ToString())
        XHEX = XHEX.PadLeft(8, "0"c)
        XCHAVE = Mid(XHEX, 1, 4) & "-" & Mid(XHEX, 5, 4)

        XRET = New ResultBuffer(New TypedValue(5005, XCHAVE))
        Return XRET
    End Function

    ''' <summary>
    ''' Hands the argument to Process.Start, which lets the shell open it with its default handler.
    ''' On Error Resume Next swallows any failure, so the result is always "OKX".
    ''' </summary>
    <LispFunction("ABRE_URL")>
    Public Function ABRE_URL(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XURL As String
        XURL = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        On Error Resume Next
        Process.Start(XURL)
        ABRE_URL = New ResultBuffer(New TypedValue(5005, "OKX"))
    End Function

    ''' <summary>
    ''' Sets the label of the given drive root. Errors are swallowed by On Error Resume Next, and
    ''' the function returns "OKX" whatever SetVolumeLabel reports.
    ''' </summary>
    <LispFunction("VALNERO_LABEL_PENDRIVE")>
    Public Function VALNERO_LABEL_PENDRIVE(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XDRIVE, XLABEL As String
        Dim XRESULT As Long
        XDRIVE = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XLABEL = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        On Error Resume Next
        XRESULT = SetVolumeLabel(XDRIVE, XLABEL)
        VALNERO_LABEL_PENDRIVE = New ResultBuffer(New TypedValue(5005, "OKX"))
    End Function

    ''' <summary>
    ''' Echoes its first argument as (1 text "OK"). LFTESTE2 returns the same list, built with Add
    ''' calls instead of the constructor.
    ''' </summary>
    <LispFunction("LFTESTE1")>
    Public Function LFTESTE1(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XTXT As String
        Dim XCOD As Integer
        Dim XMSG As String
        Dim XRET As ResultBuffer
        XTXT = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XCOD = 1
        XMSG = "OK"
        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XCOD),
                                New TypedValue(5005, XTXT),
                                New TypedValue(5005, XMSG),
                                New TypedValue(5017))
        Return XRET
    End Function

    <LispFunction("LFTESTE2")>
    Public Function LFTESTE2(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XTXT As String
        Dim XCOD As Integer
        Dim XMSG As String
        Dim XRET As ResultBuffer
        XTXT = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XCOD = 1
        XMSG = "OK"
        XRET = New ResultBuffer()
        XRET.Add(New TypedValue(5016))
        XRET.Add(New TypedValue(5003, XCOD))
        XRET.Add(New TypedValue(5005, XTXT))
        XRET.Add(New TypedValue(5005, XMSG))
        XRET.Add(New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Runs GRHKEYLM.EXE with the runas verb, which asks for elevation through the shell, and
    ''' blocks the host until the program exits. If the user declines elevation, Process.Start
    ''' throws out of the command.
    ''' </summary>
    <CommandMethod("APIGRHKEYLM")>
    Public Sub NewCmdAPIGRHKEYLM()
        Dim XPSI As New ProcessStartInfo("GRHKEYLM.EXE")
        XPSI.Verb = "runas"
        XPSI.CreateNoWindow = True
        XPSI.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(XPSI).WaitForExit()
    End Sub

    ''' <summary>
    ''' Passes the argument to FormCAPTCHA through Module1.XIMG and shows the form modally. It
    ''' returns as a plain string whatever Module1.XTXT holds once the dialog closes.
    ''' </summary>
    <LispFunction("LFCAPTCHA")>
    Public Function LFCAPTCHA(ByVal rbfArgs As ResultBuffer) As String
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XFRM As FormCAPTCHA
        Module1.XIMG = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XFRM = New FormCAPTCHA()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()
        Return Module1.XTXT
    End Function

    ''' <summary>
    ''' Loads IDVE, UNAME, CNAME and NSERIE from the application's registry key into Module1, then
    ''' shows FormSOLICITA. A missing key makes the first GetValue throw.
    ''' </summary>
    <CommandMethod("SELMENOSOLICITA")>
    Public Sub NewCmdAPISOLICITA()
        Dim XREG As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\VALNERO")
        Module1.XIDVE = CStr(XREG.GetValue("IDVE"))
        Module1.XUNAME = CStr(XREG.GetValue("UNAME"))
        Module1.XCNAME = CStr(XREG.GetValue("CNAME"))
        Module1.XNSERIE = CStr(XREG.GetValue("NSERIE"))
        XREG.Close()
        Dim XFRM As New FormSOLICITA()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()
    End Sub

    ''' <summary>
    ''' Sends the user and machine identity to the server as one path segment made of three
    ''' &amp;-joined fields. It sets Module1.RETCOD to 1 when the body is exactly the JSON string
    ''' "ok" (with its quotes), to 2 for any other body, and to 0 on any exception. Nothing is
    ''' returned to the caller.
    ''' </summary>
    <CommandMethod("SELMENO")>
    Public Sub NewCmdAPI()
        Dim XREG As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\VALNERO")
        Module1.XIDVE = CStr(XREG.GetValue("IDVE"))
        Module1.XUNAME = CStr(XREG.GetValue("UNAME"))
        Module1.XCNAME = CStr(XREG.GetValue("CNAME"))
        Module1.XNSERIE = CStr(XREG.GetValue("NSERIE"))
        XREG.Close()
        ' Substring(4) keeps everything from the fifth character on. A serial such as "AB12000"
        ' has the tail "000", so IDVE is sent in place of the serial. A serial shorter than four
        ' characters throws here, outside the Try.
        If Module1.XNSERIE.Substring(4) = "000" Or Module1.XNSERIE.Substring(4) = "0000" Then
            Module1.LINHA = Module1.XIDVE & "&" & Module1.XUNAME & "&" & Module1.XCNAME
        Else
            Module1.LINHA = Module1.XNSERIE & "&" & Module1.XUNAME & "&" & Module1.XCNAME
        End If
        Try
            Module1.JSURL = "https://servidor-api.example/apivalnero/" & Module1.LINHA
            Dim XWEB As New WebClient()
            Dim XRESP As String = XWEB.DownloadString(Module1.JSURL)
            XWEB.Dispose()
            ' The comparison includes the surrounding quote characters, so a bare ok body gives
            ' RETCOD 2.
            If XRESP = """ok""" Then
                Module1.RETCOD = 1
            Else
                Module1.RETCOD = 2
            End If
        Catch
            Module1.RETCOD = 0
        End Try
    End Sub

    ''' <summary>
    ''' Probes the server root. If the request succeeds nothing else happens. On any failure it runs
    ''' APIEXE.EXE elevated with the argument and waits for it, shows a message with the stored
    ''' identity and the blocking firewall rules from LISTA_REGRAS, then opens the firewall console
    ''' and a video page. It always returns "OK".
    ''' </summary>
    <LispFunction("SELMENOEXE")>
    Public Function SELMENOEXE(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XPAR, XMSG As Object
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XCHAVEREG As String
        Dim XRET As ResultBuffer

        XPAR = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XCHAVEREG = "HKEY_CURRENT_USER\Software\Valnero"
        ' Registry.GetValue returns the default "" for a missing value and Nothing for a missing
        ' key, and CStr turns Nothing into "". These fields are therefore never Nothing.
        Module1.XUNAME = CStr(Registry.GetValue(XCHAVEREG, "UNAME", ""))
        Module1.XCNAME = CStr(Registry.GetValue(XCHAVEREG, "CNAME", ""))
        Module1.XNSERIE = CStr(Registry.GetValue(XCHAVEREG, "NSERIE", ""))

        Try
            Module1.JSURL = "https://servidor-api.example/"
            Dim XWEB As New WebClient()
            Dim XRESP As String = XWEB.DownloadString(Module1.JSURL)
            XWEB.Dispose()
        Catch
            Dim XPSI As New ProcessStartInfo("APIEXE.EXE", CStr(XPAR))
            XPSI.Verb = "runas"
            XPSI.CreateNoWindow = True
            XPSI.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(XPSI).WaitForExit()
            XMSG = Module1.XNSERIE & " * " & Module1.XUNAME & " * " & Module1.XCNAME & " * " & XPAR & vbCrLf
            ' For five fixed machine names, the identity line is left out of the message.
            If Module1.XCNAME = "XXXXX-PC0" Or Module1.XCNAME = "XXXXX-PC1" Or Module1.XCNAME = "XXXXX-PC2" Or Module1.XCNAME = "XXXXX-PC3" Or Module1.XCNAME = "XXXXX-PC4" Then XMSG = ""
            ' The message box blocks until OK is pressed. Only after that are the firewall console
            ' and the video opened.
            MessageBox.Show("NÃO FOI POSSIVEL CONECTAR AO SERVIDOR." & vbCrLf & "COMANDO PODE NÃO FUNCIONAR CORRETAMENTE." & vbCrLf & XMSG & LISTA_REGRAS() & vbCrLf & vbCrLf &
                            "A SEGUIR O ""WINDOWS DEFENDER FIREWALL"" SERÁ ABERTO" & vbCrLf &
                            "E UM VIDEO COM AS INSTRUÇÕES SERÁ APRESENTADO." & vbCrLf &
                            "OU" & vbCrLf &
                            "SOLICITE SUPORTE PELO EMAIL: contato@suporte.example" & vbCrLf &
                            "ENVIE ESTA IMAGEM SE FOR POSSIVEL." & vbCrLf & vbCrLf &
                            "CLIQUE EM ""OK"" PARA PROSSEGUIR.")
            ' The firewall console is opened through the shell with runas, so it may raise an
            ' elevation prompt. Unlike APIEXE.EXE, nothing waits for it.
            Dim XPSIFW As New ProcessStartInfo("WF.MSC")
            XPSIFW.Verb = "runas"
            XPSIFW.CreateNoWindow = True
            XPSIFW.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(XPSIFW)
            Process.Start("https://youtu.be/LBevKeeV-6o")
        End Try

        XRET = New ResultBuffer(New TypedValue(5005, "OK"))
        Return XRET
    End Function

    ''' <summary>
    ''' Runs netsh through cmd, captures its verbose listing of all firewall rules, and returns one
    ''' line "rule=program" for each rule that names the searched executable and blocks it. Parsing
    ''' depends on the Portuguese labels "Nome da Regra:" and "Bloquear", so on Windows in another
    ''' display language nothing matches and "" is returned.
    ''' </summary>
    Private Function LISTA_REGRAS() As String
        Dim XCMD As String = "/C netsh advfirewall firewall show rule name=all verbose"
        Dim XPSI As New ProcessStartInfo("cmd")
        XPSI.WindowStyle = ProcessWindowStyle.Minimized
        XPSI.Arguments = XCMD
        XPSI.RedirectStandardOutput = True
        XPSI.UseShellExecute = False
        XPSI.CreateNoWindow = True
        ' The process and its output are typed Object, so StandardOutput, ReadToEnd, Close and
        ' Contains are late-bound calls.
        Dim XPROC As Object = Process.Start(XPSI)
        ' All output is read before Close. Reading to the end keeps the child from blocking on a
        ' full output pipe.
        Dim XSAIDA As Object = XPROC.StandardOutput.ReadToEnd()
        XPROC.Close()
        Dim XLISTA As String = ""
        If XSAIDA.Contains("acad.exe") Then
            Dim XPROG As String = ""
            Dim XREGRA As String = ""
            ' The text is split on CR only, so each LF starts the next line. This does no harm
            ' because lines are tested with Contains and the extracted text is trimmed.
            Dim XLINHAS As String() = Regex.Split(XSAIDA, vbCr)
            For Each XLIN As String In XLINHAS
                ' The value is taken from the character after ": ". If ": " is absent, IndexOf
                ' gives -1, the start becomes 0 and the whole trimmed line is kept.
                If XLIN.Contains("Nome da Regra:") Then XREGRA = XLIN.Substring(XLIN.IndexOf(": ") + 1).Trim()
                If XLIN.Contains("acad.exe") Then XPROG = XLIN.Substring(XLIN.IndexOf(": ") + 1).Trim()
                ' A pair is emitted when a blocking action line is reached and both a name and a
                ' program have been collected, and the program is then cleared. A rule that never
                ' mentions the executable therefore adds nothing.
                If XLIN.Contains("Bloquear") Then
                    If XREGRA <> "" And XPROG <> "" Then
                        XLISTA = XLISTA & vbCrLf & XREGRA & "=" & XPROG
                        XREGRA = ""
                        XPROG = ""
                    End If
                End If
            Next
        End If
        Return XLISTA
    End Function

    ''' <summary>
    ''' Passes three arguments to FormCHAVEVIRTUAL through Module1.XIDS, XIVE and XIDI and shows it
    ''' modally. It then returns seven text fields from Module1.V*, which hold whatever the form or
    ''' an earlier call such as SELMENOVERINSE left there.
    ''' </summary>
    <LispFunction("SELMENOCHAVEVIRTUAL")>
    Public Function SELMENOCHAVEVIRTUAL(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XFRM As FormCHAVEVIRTUAL
        Dim XRET As ResultBuffer

        Module1.XIDS = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XIVE = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XIDI = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        XFRM = New FormCHAVEVIRTUAL()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5005, Module1.VNSERIE),
                                New TypedValue(5005, Module1.VTIPO),
                                New TypedValue(5005, Module1.VVERSAO),
                                New TypedValue(5005, Module1.VCLIENTE),
                                New TypedValue(5005, Module1.VUF),
                                New TypedValue(5005, Module1.VCGC),
                                New TypedValue(5005, Module1.VEMAIL),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Looks up the registration for a serial and returns a 13-element list. The codes are: 1 with
    ''' the fields filled from the JSON object, 2 for an empty object, 3 for an empty body, and 0
    ''' for any exception. In cases 2 and 3 it also sets Module1.XXNSERIE and calls
    ''' Module1.SUBCONREGISTROVA.
    ''' </summary>
    <LispFunction("SELMENOVERINSE")>
    Public Function SELMENOVERINSE(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XRET As ResultBuffer

        Module1.XNSERIE = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.RETCOD = 0
        ' Only the fields listed here are cleared. VNSERIE, VCIDADE and VNSEANT keep values from
        ' an earlier call until a successful response overwrites them.
        Module1.VNSERIE0 = ""
        Module1.VTIPO = ""
        Module1.VVERSAO = ""
        Module1.VCLIENTE = ""
        Module1.VUF = ""
        Module1.VCGC = ""
        Module1.VEMAIL = ""
        Module1.VSERIAL = ""
        Module1.VVERANT = ""
        Module1.VNDATA = ""
        Module1.VNN = ""
        Module1.VPP = ""

        Try
            Dim XURL As String = "https://servidor-api.example/apiconregistro/" & Module1.XNSERIE
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(XURL), HttpWebRequest)
            ' The wait for the response is capped at 10000 ms (10 s). A timeout throws and ends in
            ' the Catch with code 0.
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            Module1.JSON = XTEXTO
            XLEITOR.Close()
            XRESP.Close()
            If Len(Module1.JSON) > 0 Then
                ' XJS is typed Object, so COUNT and Item are late-bound calls on the JObject.
                ' COUNT is the number of top-level properties, so "{}" gives 0. Invalid JSON, or
                ' an array body, makes Parse throw.
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    ' A missing property makes Item return Nothing, and ToString then throws. The
                    ' result is code 0, with the fields before the missing one already set. Only
                    ' "nndata" is guarded against absence.
                    Module1.VNSERIE = XJS.Item("nserie").ToString()
                    Module1.VTIPO = XJS.Item("tipo").ToString()
                    ' VNSERIE0 joins the serial and the type, so "1234" and "A" give "1234A". This
                    ' combined value is the first text in the returned list.
                    Module1.VNSERIE0 = Module1.VNSERIE & Module1.VTIPO
                    Module1.VVERSAO = XJS.Item("versao").ToString()
                    Module1.VCLIENTE = XJS.Item("cliente").ToString().Trim()
                    Module1.VCIDADE = XJS.Item("cidade").ToString()
                    Module1.VUF = XJS.Item("uf").ToString()
                    Module1.VCGC = Module1.SomenteNumeros(XJS.Item("cgc").ToString())
                    Module1.VEMAIL = XJS.Item("email").ToString()
                    Module1.VSERIAL = XJS.Item("serial").ToString()
                    Module1.VNSEANT = XJS.Item("nseant").ToString()
                    Module1.VVERANT = XJS.Item("verant").ToString()
                    Module1.VNDATA = If(XJS.Item("nndata") Is Nothing, "", XJS.Item("nndata").ToString())
                    Module1.VNN = XJS.Item("nn").ToString()
                    Module1.VPP = XJS.Item("pp").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                    Module1.XXNSERIE = Module1.XNSERIE
                    Module1.SUBCONREGISTROVA()
                End If
            Else
                Module1.RETCOD = 3
                Module1.XXNSERIE = Module1.XNSERIE
                Module1.SUBCONREGISTROVA()
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, Module1.VNSERIE0),
                                New TypedValue(5005, Module1.VTIPO),
                                New TypedValue(5005, Module1.VVERSAO),
                                New TypedValue(5005, Module1.VCLIENTE),
                                New TypedValue(5005, Module1.VUF),
                                New TypedValue(5005, Module1.VCGC),
                                New TypedValue(5005, Module1.VEMAIL),
                                New TypedValue(5005, Module1.VSERIAL),
                                New TypedValue(5005, Module1.VVERANT),
                                New TypedValue(5005, Module1.VNN),
                                New TypedValue(5005, Module1.VPP),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends serial, user and machine as a query string. It returns (cod msg) from the JSON reply,
    ''' and falls back to 0 and "NÃO OK" for an empty body, an empty object or any exception.
    ''' </summary>
    <LispFunction("SELMENOUSU")>
    Public Function SELMENOUSU(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0
        Module1.VMSG = "NÃO OK"

        Try
            Module1.LINHA = "?nserie0=" & Module1.XNSERIE0 & "&uname=" & Module1.XUNAME & "&cname=" & Module1.XCNAME
            ' The query string is appended directly after the path, with no slash before "?".
            Module1.JSURL = "https://servidor-api.example/apivalnerousu" & Module1.LINHA
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            Module1.JSON = XTEXTO
            XLEITOR.Close()
            XRESP.Close()
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    ' cod is read before msg. If cod is missing or not numeric, the Catch sets 0
                    ' and msg keeps "NÃO OK".
                    Module1.RETCOD = CInt(XJS.Item("cod").ToString())
                    Module1.VMSG = XJS.Item("msg").ToString()
                Else
                    Module1.RETCOD = 0
                End If
            Else
                Module1.RETCOD = 0
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, Module1.VMSG),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends serial, user, machine, date and time as one &amp;-joined path segment. It returns
    ''' (code nserie0 uname cname), with 1 for a filled object, 2 for an empty object, 3 for an
    ''' empty body and 0 for any exception.
    ''' </summary>
    <LispFunction("SELMENODTH")>
    Public Function SELMENODTH(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0
        Module1.VUNAME = ""
        ' VNSERIE0 is not cleared, so on any result other than 1 the returned serial is whatever
        ' an earlier call left in Module1.
        Module1.VCNAME = ""

        Try
            ' For example, the fields S0, U1 and PC1 give "S0&U1&PC1&" followed by the yyMMdd
            ' date, "&" and the HHmmss time.
            Module1.LINHA = Module1.XNSERIE0 & "&" & Module1.XUNAME & "&" & Module1.XCNAME & "&" & XDATA & "&" & XHORA
            Module1.JSURL = "https://servidor-api.example/apiupddth/" & Module1.LINHA
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            Module1.JSON = XTEXTO
            XLEITOR.Close()
            XRESP.Close()
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    Module1.VNSERIE0 = XJS.Item("nserie0").ToString()
                    Module1.VUNAME = XJS.Item("uname").ToString()
                    Module1.VCNAME = XJS.Item("cname").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                End If
            Else
                Module1.RETCOD = 3
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, Module1.VNSERIE0),
                                New TypedValue(5005, Module1.VUNAME),
                                New TypedValue(5005, Module1.VCNAME),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends an installation record as a JSON body with PUT. It takes six arguments, and the third
    ''' from last is sent under "chave". The codes are: 1 with the reply fields read, 2 for an empty
    ''' object, 3 for an empty body, 0 for any exception.
    ''' </summary>
    <LispFunction("SELMENOINS")>
    Public Function SELMENOINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        Module1.XTIPO = CStr(CType(arglist.GetValue(3), TypedValue).Value)
        Module1.XNVYY = CStr(CType(arglist.GetValue(4), TypedValue).Value)
        Module1.XCADV = CStr(CType(arglist.GetValue(5), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0
        Module1.VUNAME = ""
        Module1.VCNAME = ""
        Module1.VTIPO = ""

        Try
            ' The JSON text is built by concatenation, with the values placed between quotes as
            ' they are.
            Dim XCORPO As String = "{""nserie0"": """ & Module1.XNSERIE0 & """,""uname"": """ & Module1.XUNAME & """,""cname"": """ & Module1.XCNAME & """,""ndata"": """ & XDATA & """,""nhora"": """ & XHORA & """,""chave"": """ & Module1.XTIPO & """,""nvyy"": """ & Module1.XNVYY & """,""cadv"": """ & Module1.XCADV & """}"
            Dim XBYTES As Byte() = Encoding.UTF8.GetBytes(XCORPO)
            Dim XURL As String = "https://servidor-api.example/apiupdins"
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(XURL), HttpWebRequest)
            XREQ.Timeout = 10000
            ' ContentLength is the UTF-8 byte count, not the character count, and must be set
            ' before GetRequestStream. It must match exactly the bytes written below.
            XREQ.ContentLength = XBYTES.Length
            XREQ.ContentType = "application/json"
            XREQ.Method = "PUT"
            Dim XENVIO As Stream = XREQ.GetRequestStream()
            XENVIO.Write(XBYTES, 0, XBYTES.Length)
            ' The body is written before GetResponse, which completes the request and waits for
            ' the reply.
            Dim XSTREAM As Stream = XREQ.GetResponse().GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            XENVIO.Close()
            XLEITOR.Close()
            Module1.JSON = XTEXTO
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    Module1.VNSERIE0 = XJS.Item("nserie0").ToString()
                    Module1.VUNAME = XJS.Item("uname").ToString()
                    Module1.VCNAME = XJS.Item("cname").ToString()
                    Module1.VTIPO = XJS.Item("chave").ToString()
                    Module1.VNVYY = XJS.Item("nvyy").ToString()
                    Module1.VCADV = XJS.Item("cadv").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                End If
            Else
                Module1.RETCOD = 3
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        ' The first three texts echo the caller's inputs, not the server's reply. VTIPO, VNVYY and
        ' VCADV come from the reply, and VNVYY and VCADV are not cleared at the start, so on
        ' failure they hold earlier values.
        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, Module1.XNSERIE0),
                                New TypedValue(5005, Module1.XUNAME),
                                New TypedValue(5005, Module1.XCNAME),
                                New TypedValue(5005, Module1.VTIPO),
                                New TypedValue(5005, Module1.VNVYY),
                                New TypedValue(5005, Module1.VCADV),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Fetches an installation count for a serial. The body must be a bare integer, for example 3.
    ''' Any failure, including non-numeric text, leaves 0, and the result is (count).
    ''' </summary>
    <LispFunction("SELMENOTOTINS")>
    Public Function SELMENOTOTINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XNSERIE As String
        Dim XRET As ResultBuffer

        XNSERIE = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.RETCOD = 0
        Try
            Module1.JSURL = "https://servidor-api.example/apitotins/" & XNSERIE
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            XLEITOR.Close()
            XRESP.Close()
            Module1.RETCOD = CInt(XTEXTO)
        Catch
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends a record with PUT, keyed by the first argument under "nvxx". No Timeout is set, so
    ''' HttpWebRequest's default of 100 seconds applies. The codes follow the same 1/2/3/0 scheme as
    ''' SELMENOINS.
    ''' </summary>
    <LispFunction("SELMENOINS000")>
    Public Function SELMENOINS000(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XVXX = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        Module1.XNVYY = CStr(CType(arglist.GetValue(3), TypedValue).Value)
        Module1.XCADV = CStr(CType(arglist.GetValue(4), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0
        Module1.VUNAME = ""
        Module1.VCNAME = ""
        Module1.VNDATA = ""
        Module1.VUDATA = ""

        Try
            Dim XCORPO As String = "{""nvxx"": """ & Module1.XVXX & """,""uname"": """ & Module1.XUNAME & """,""cname"": """ & Module1.XCNAME & """,""ndata"": """ & XDATA & """,""nhora"": """ & XHORA & """,""nvyy"": """ & Module1.XNVYY & """,""cadv"": """ & Module1.XCADV & """}"
            Dim XBYTES As Byte() = Encoding.UTF8.GetBytes(XCORPO)
            Dim XURL As String = "https://servidor-api.example/apiupdins000"
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(XURL), HttpWebRequest)
            XREQ.ContentLength = XBYTES.Length
            XREQ.ContentType = "application/json"
            XREQ.Method = "PUT"
            Dim XENVIO As Stream = XREQ.GetRequestStream()
            XENVIO.Write(XBYTES, 0, XBYTES.Length)
            Dim XSTREAM As Stream = XREQ.GetResponse().GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            XENVIO.Close()
            XLEITOR.Close()
            Module1.JSON = XTEXTO
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    Module1.VVXX = XJS.Item("nvxx").ToString()
                    Module1.VUNAME = XJS.Item("uname").ToString()
                    Module1.VCNAME = XJS.Item("cname").ToString()
                    Module1.VNDATA = XJS.Item("ndata").ToString()
                    Module1.VUDATA = XJS.Item("udata").ToString()
                    Module1.VTOTD = XJS.Item("totd").ToString()
                    Module1.VNVYY = XJS.Item("nvyy").ToString()
                    Module1.VCADV = XJS.Item("cadv").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                End If
            Else
                Module1.RETCOD = 3
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        ' The list mixes the caller's own inputs (XVXX, XUNAME, XCNAME, XNVYY, XCADV) with the
        ' reply's dates and TOTD. VTOTD is not cleared at the start, so it may come from an
        ' earlier call.
        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, Module1.XVXX),
                                New TypedValue(5005, Module1.XUNAME),
                                New TypedValue(5005, Module1.XCNAME),
                                New TypedValue(5005, Module1.VNDATA),
                                New TypedValue(5005, Module1.VUDATA),
                                New TypedValue(5005, Module1.VTOTD),
                                New TypedValue(5005, Module1.XNVYY),
                                New TypedValue(5005, Module1.XCADV),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends two parameters and the two-digit year as an &amp;-joined path segment. It returns
    ''' (code ncmd ntot), with the texts left empty unless the code is 1.
    ''' </summary>
    <LispFunction("SELMENOTXT")>
    Public Function SELMENOTXT(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XPAR1, XPAR2 As String
        Dim XAGORA As DateTime
        Dim XDATA, XHORA, XNCMD, XNTOT As String
        Dim XRET As ResultBuffer

        XPAR1 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XPAR2 = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        XNCMD = ""
        XNTOT = ""
        Module1.RETCOD = 0

        Try
            ' The first two characters of the yyMMdd stamp are the year, so a call in year 25
            ' sends "P1&P2&25".
            Module1.LINHA = XPAR1 & "&" & XPAR2 & "&" & XDATA.Substring(0, 2)
            Module1.JSURL = "https://servidor-api.example/apiupdtxt/" & Module1.LINHA
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            Module1.JSON = XTEXTO
            XLEITOR.Close()
            XRESP.Close()
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    XNCMD = XJS.Item("ncmd").ToString()
                    XNTOT = XJS.Item("ntot").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                End If
            Else
                Module1.RETCOD = 3
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, XNCMD),
                                New TypedValue(5005, XNTOT),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Queries the server with the version text and returns (code version nvxxyy ndata vxx). The
    ''' version is echoed back as given, and the other texts stay "" unless the code is 1.
    ''' </summary>
    <LispFunction("SELMENOATU")>
    Public Function SELMENOATU(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XVER, XNVXXYY, XNDATA, XVXX As String
        Dim XRET As ResultBuffer

        XVER = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.RETCOD = 0
        XNVXXYY = ""
        XNDATA = ""
        XVXX = ""

        Try
            Module1.JSURL = "https://servidor-api.example/apiconatu/" & XVER
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            Dim XRESP As HttpWebResponse = TryCast(XREQ.GetResponse(), HttpWebResponse)
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            Module1.JSON = XTEXTO
            XLEITOR.Close()
            XRESP.Close()
            If Len(Module1.JSON) > 0 Then
                Dim XJS As Object = JObject.Parse(Module1.JSON)
                If XJS.COUNT > 0 Then
                    XNVXXYY = XJS.Item("nvxxyy").ToString()
                    XNDATA = XJS.Item("ndata").ToString()
                    XVXX = XJS.Item("vxx").ToString()
                    Module1.RETCOD = 1
                Else
                    Module1.RETCOD = 2
                End If
            Else
                Module1.RETCOD = 3
            End If
        Catch
            Module1.RETCOD = 0
        End Try

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, Module1.RETCOD),
                                New TypedValue(5005, XVER),
                                New TypedValue(5005, XNVXXYY),
                                New TypedValue(5005, XNDATA),
                                New TypedValue(5005, XVXX),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Sends a registration record with PUT. The reply is read but not parsed, and any exception is
    ''' discarded, so the result is always "OK".
    ''' </summary>
    <LispFunction("SELMENONREG")>
    Public Function SELMENONREG(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        Module1.XNTIPO = CStr(CType(arglist.GetValue(3), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0

        Try
            Dim XCORPO As String = "{""nserie0"": """ & Module1.XNSERIE0 & """,""uname"": """ & Module1.XUNAME & """,""cname"": """ & Module1.XCNAME & """,""ndata"": """ & XDATA & """,""nhora"": """ & XHORA & """,""ntipo"": """ & Module1.XNTIPO & """}"
            Dim XBYTES As Byte() = Encoding.UTF8.GetBytes(XCORPO)
            Dim XURL As String = "https://servidor-api.example/apiupdnreg"
            Dim XREQ As HttpWebRequest = TryCast(WebRequest.Create(XURL), HttpWebRequest)
            XREQ.Timeout = 10000
            XREQ.ContentLength = XBYTES.Length
            XREQ.ContentType = "application/json"
            XREQ.Method = "PUT"
            Dim XENVIO As Stream = XREQ.GetRequestStream()
            XENVIO.Write(XBYTES, 0, XBYTES.Length)
            Dim XSTREAM As Stream = XREQ.GetResponse().GetResponseStream()
            Dim XLEITOR As New StreamReader(XSTREAM)
            Dim XTEXTO As String = XLEITOR.ReadToEnd()
            XENVIO.Close()
            XLEITOR.Close()
        Catch
        End Try

        XRET = New ResultBuffer(New TypedValue(5005, "OK"))
        Return XRET
    End Function

    ''' <summary>
    ''' The LISP name is SELMENOGERINS even though the method has a different name. The function
    ''' passes two arguments to FormGERINS through Module1, shows it modally and returns "OKX".
    ''' </summary>
    <LispFunction("SELMENOGERINS")>
    Public Function VALNEROFTPGERINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XFRM As FormGERINS
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XIDI = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        XFRM = New FormGERINS()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()

        XRET = New ResultBuffer(New TypedValue(5005, "OKX"))
        Return XRET
    End Function

    ''' <summary>
    ''' Lists the installations for a serial. LISP receives the code followed by one sub-list per
    ''' item, for example (1 ("S0" "U1" "PC1") ("S0" "U2" "PC2")). For an empty array or empty
    ''' object it receives (2), and on any exception (0).
    ''' </summary>
    <LispFunction("SELMENOLISINS")>
    Public Function SELMENOLISINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XAGORA As DateTime
        Dim XDATA, XHORA As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XAGORA = DateTime.Now
        XDATA = XAGORA.ToString("yyMMdd")
        XHORA = XAGORA.ToString("HHmmss")
        Module1.RETCOD = 0
        XRET = New ResultBuffer()

        Dim XREQ As HttpWebRequest
        Dim XRESP As HttpWebResponse
        Dim XSTREAM As Stream
        Dim XLEITOR As StreamReader
        Dim XTEXTO As String
        Dim XLISTA As Object
        Try
            Module1.JSURL = "https://servidor-api.example/apilisins/" & Module1.XNSERIE0
            XREQ = TryCast(WebRequest.Create(Module1.JSURL), HttpWebRequest)
            XREQ.Timeout = 10000
            XRESP = TryCast(XREQ.GetResponse(), HttpWebResponse)
            XSTREAM = XRESP.GetResponseStream()
            XLEITOR = New StreamReader(XSTREAM)
            XTEXTO = XLEITOR.ReadToEnd()
            XLEITOR.Close()
            XRESP.Close()
            ' Without a target type, DeserializeObject returns a JArray for an array body and a
            ' JObject for an object body. COUNT is late-bound on either one.
            XLISTA = JsonConvert.DeserializeObject(XTEXTO)
            If XLISTA.COUNT > 0 Then
                Module1.RETCOD = 1
                XRET.Add(New TypedValue(5003, Module1.RETCOD))
                ' Each element is cast to JObject. If an element is not an object, the cast throws
                ' after the code 1 and earlier items were added, so the Catch appends 0 to a list
                ' that is already partly built.
                For Each XITEM As JObject In XLISTA
                    XRET.Add(New TypedValue(5016))
                    XRET.Add(New TypedValue(5005, XITEM("nserie0")))
                    XRET.Add(New TypedValue(5005, XITEM("uname")))
                    XRET.Add(New TypedValue(5005, XITEM("cname")))
                    XRET.Add(New TypedValue(5017))
                Next
            Else
                Module1.RETCOD = 2
                XRET.Add(New TypedValue(5003, Module1.RETCOD))
            End If
        Catch
            Module1.RETCOD = 0
            XRET.Add(New TypedValue(5003, Module1.RETCOD))
        End Try

        Return XRET
    End Function

    ''' <summary>
    ''' Deletes an installation record with PUT. There is no Try, so a network failure, or a reply
    ''' that CDbl cannot parse, reaches the host as an error. It shows the serial and the raw reply
    ''' in message boxes. The returned list carries the raw reply text first, then Module1 V* values
    ''' left by earlier calls.
    ''' </summary>
    <LispFunction("SELMENODELINS")>
    Public Function SELMENODELINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XCORPO As String
        Dim XBYTES As Byte()
        Dim XURL As String
        Dim XREQ As HttpWebRequest
        Dim XENVIO, XSTREAM As Stream
        Dim XLEITOR As StreamReader
        Dim XTEXTO As String
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        Module1.RETCOD = 0
        MsgBox(Module1.XNSERIE0)

        XCORPO = "{""nserie0"": """ & Module1.XNSERIE0 & """,""uname"": """ & Module1.XUNAME & """,""cname"": """ & Module1.XCNAME & """}"
        XBYTES = Encoding.UTF8.GetBytes(XCORPO)
        XURL = "https://servidor-api.example/apidelins"
        XREQ = TryCast(WebRequest.Create(XURL), HttpWebRequest)
        XREQ.Timeout = 10000
        XREQ.ContentLength = XBYTES.Length
        XREQ.ContentType = "application/json"
        XREQ.Method = "PUT"
        XENVIO = XREQ.GetRequestStream()
        XENVIO.Write(XBYTES, 0, XBYTES.Length)
        XSTREAM = XREQ.GetResponse().GetResponseStream()
        XLEITOR = New StreamReader(XSTREAM)
        XTEXTO = XLEITOR.ReadToEnd()
        XENVIO.Close()
        XLEITOR.Close()
        MsgBox(XTEXTO)
        ' A reply whose numeric value is 1 shows a confirmation message. Any other number only
        ' shows the raw reply.
        If CDbl(XTEXTO) = 1 Then MsgBox(Module1.XNSERIE0 & " * ENCONTRADO E DELETADO.")

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XTEXTO),
                                New TypedValue(5005, Module1.VNSERIE0),
                                New TypedValue(5005, Module1.VUNAME),
                                New TypedValue(5005, Module1.VCNAME),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Fetches the server root with a 5-second timeout and shows the body. There is no Try, so any
    ''' failure surfaces as an error of the command.
    ''' </summary>
    <CommandMethod("TESTEAPI")>
    Public Sub NewCmdATESTEAPI()
        Dim XURL As String = "https://servidor-api.example"
        Dim XREQ As HttpWebRequest = CType(WebRequest.Create(XURL), HttpWebRequest)
        XREQ.Timeout = 5000
        Dim XRESP As HttpWebResponse = CType(XREQ.GetResponse(), HttpWebResponse)
        Dim XSTREAM As Stream = XRESP.GetResponseStream()
        Dim XLEITOR As New StreamReader(XSTREAM)
        Dim XTEXTO As String = XLEITOR.ReadToEnd()
        MsgBox(XTEXTO)
        XLEITOR.Close()
        XRESP.Close()
    End Sub

    ''' <summary>
    ''' Loads IDVE, UNAME, CNAME and NSERIE into Module1 from the registry, then shows FormFireWall
    ''' modally.
    ''' </summary>
    <CommandMethod("FIREWALLAPI")>
    Public Sub NewfirewallAPI()
        Dim XREG As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\VALNERO")
        Module1.XIDVE = CStr(XREG.GetValue("IDVE"))
        Module1.XUNAME = CStr(XREG.GetValue("UNAME"))
        Module1.XCNAME = CStr(XREG.GetValue("CNAME"))
        Module1.XNSERIE = CStr(XREG.GetValue("NSERIE"))
        XREG.Close()
        Dim XFRM As New FormFireWall()
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(XFRM)
        XFRM.Close()
    End Sub

    ''' <summary>
    ''' Exchanges data with an external program through a registry subkey. The inputs are written as
    ''' IDVE, UNAME and CNAME, the program runs elevated and is waited for, and the X-prefixed
    ''' values it leaves are read back. A value the program did not write makes ToString throw, and
    ''' with no Try that error reaches the host. XRETCOD is placed in the list exactly as read.
    ''' </summary>
    <LispFunction("VALNEROEXEINS000")>
    Public Function VALNEROEXEINS000(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XPIDVE, XPUNAME, XPCNAME, XRETCOD, XVUDATA, XVTOTD As Object
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XREG As RegistryKey
        Dim XPSI As ProcessStartInfo
        Dim XRET As ResultBuffer

        XPIDVE = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        XPUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        XPCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        XREG = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\APIEXEINS000", RegistryKeyPermissionCheck.ReadWriteSubTree)
        XREG.SetValue("IDVE", XPIDVE)
        XREG.SetValue("UNAME", XPUNAME)
        XREG.SetValue("CNAME", XPCNAME)
        ' Grava antes e relê depois do programa (o registro do Mono guarda a chave em memoria).
        XREG.Flush()
        XPSI = New ProcessStartInfo("APIEXEINS000.EXE")
        XPSI.Verb = "runas"
        XPSI.CreateNoWindow = True
        XPSI.WindowStyle = ProcessWindowStyle.Hidden
        ' WaitForExit blocks the host until the program ends. The key stays open until then and is
        ' closed only afterwards.
        Process.Start(XPSI).WaitForExit()
        XREG.Close()
        ' The subkey is reopened read-only after the child exits, so the values read are whatever
        ' the program left there.
        XREG = Registry.CurrentUser.OpenSubKey("Software\\Valnero\\APIEXEINS000")
        XRETCOD = XREG.GetValue("XRETCOD")
        Module1.XIDVE = XREG.GetValue("XIDVE").ToString()
        Module1.XUNAME = XREG.GetValue("XUNAME").ToString()
        Module1.XCNAME = XREG.GetValue("XCNAME").ToString()
        Module1.XNDATA = XREG.GetValue("XVNDATA").ToString()
        XVUDATA = XREG.GetValue("XVUDATA").ToString()
        XVTOTD = XREG.GetValue("XVTOTD").ToString()
        XREG.Close()

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XRETCOD),
                                New TypedValue(5005, Module1.XIDVE),
                                New TypedValue(5005, Module1.XUNAME),
                                New TypedValue(5005, Module1.XCNAME),
                                New TypedValue(5005, Module1.XNDATA),
                                New TypedValue(5005, XVUDATA),
                                New TypedValue(5005, XVTOTD),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Uses the same registry exchange as VALNEROEXEINS000, with its own subkey and the inputs
    ''' NSERIE0, UNAME and CNAME. It returns the code read back, followed by the serial, user and
    ''' machine the program wrote.
    ''' </summary>
    <LispFunction("VALNEROEXEDTH")>
    Public Function VALNEROEXEDTH(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRETCOD As Object
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XREG As RegistryKey
        Dim XPSI As ProcessStartInfo
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        XREG = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\APIEXEDTH", RegistryKeyPermissionCheck.ReadWriteSubTree)
        XREG.SetValue("NSERIE0", Module1.XNSERIE0)
        XREG.SetValue("UNAME", Module1.XUNAME)
        XREG.SetValue("CNAME", Module1.XCNAME)
        ' Grava antes e relê depois do programa (o registro do Mono guarda a chave em memoria).
        XREG.Flush()
        XPSI = New ProcessStartInfo("APIEXEDTH.EXE")
        XPSI.Verb = "runas"
        XPSI.CreateNoWindow = True
        XPSI.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(XPSI).WaitForExit()
        XREG.Close()
        XREG = Registry.CurrentUser.OpenSubKey("Software\\Valnero\\APIEXEDTH")
        XRETCOD = XREG.GetValue("XRETCOD")
        Module1.VNSERIE0 = XREG.GetValue("XNSERIE0").ToString()
        Module1.VUNAME = XREG.GetValue("XUNAME").ToString()
        Module1.VCNAME = XREG.GetValue("XCNAME").ToString()
        XREG.Close()

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XRETCOD),
                                New TypedValue(5005, Module1.VNSERIE0),
                                New TypedValue(5005, Module1.VUNAME),
                                New TypedValue(5005, Module1.VCNAME),
                                New TypedValue(5017))
        Return XRET
    End Function

    ''' <summary>
    ''' Uses the same registry exchange with its own subkey, adding TIPO to the inputs. The returned
    ''' list echoes the caller's serial, user and machine rather than the values read back, followed
    ''' by the TIPO and total that the program wrote.
    ''' </summary>
    <LispFunction("VALNEROEXEINS")>
    Public Function VALNEROEXEINS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRETCOD, XTOTINS As Object
        Dim arglist As Array = rbfArgs.AsArray()
        Dim XREG As RegistryKey
        Dim XPSI As ProcessStartInfo
        Dim XRET As ResultBuffer

        Module1.XNSERIE0 = CStr(CType(arglist.GetValue(0), TypedValue).Value)
        Module1.XUNAME = CStr(CType(arglist.GetValue(1), TypedValue).Value)
        Module1.XCNAME = CStr(CType(arglist.GetValue(2), TypedValue).Value)
        Module1.XTIPO = CStr(CType(arglist.GetValue(3), TypedValue).Value)
        XREG = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\APIEXEINS", RegistryKeyPermissionCheck.ReadWriteSubTree)
        XREG.SetValue("NSERIE0", Module1.XNSERIE0)
        XREG.SetValue("UNAME", Module1.XUNAME)
        XREG.SetValue("CNAME", Module1.XCNAME)
        XREG.SetValue("TIPO", Module1.XTIPO)
        ' Grava antes e relê depois do programa (o registro do Mono guarda a chave em memoria).
        XREG.Flush()
        XPSI = New ProcessStartInfo("APIEXEINS.EXE")
        XPSI.Verb = "runas"
        XPSI.CreateNoWindow = True
        XPSI.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(XPSI).WaitForExit()
        XREG.Close()
        XREG = Registry.CurrentUser.OpenSubKey("Software\\Valnero\\APIEXEINS")
        XRETCOD = XREG.GetValue("XRETCOD")
        Module1.VNSERIE0 = XREG.GetValue("XNSERIE0").ToString()
        Module1.VUNAME = XREG.GetValue("XUNAME").ToString()
        Module1.VCNAME = XREG.GetValue("XCNAME").ToString()
        Module1.VTIPO = XREG.GetValue("XTIPO").ToString()
        XTOTINS = XREG.GetValue("XTOTINS").ToString()
        XREG.Close()

        XRET = New ResultBuffer(New TypedValue(5016),
                                New TypedValue(5003, XRETCOD),
                                New TypedValue(5005, Module1.XNSERIE0),
                                New TypedValue(5005, Module1.XUNAME),
                                New TypedValue(5005, Module1.XCNAME),
                                New TypedValue(5005, Module1.VTIPO),
                                New TypedValue(5005, XTOTINS),
                                New TypedValue(5017))
        Return XRET
    End Function

End Class
