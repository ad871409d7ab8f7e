' Code-behind for a form hosted in BricsCAD that writes a perimeter description of a land parcel
' to a text file and exchanges parcel, owner and technician data with a modal FORMBD dialog. The
' memorial writer walks the parallel vertex arrays (XPONTO, XCOORDY/X, XAZIMUTE, XDISTANCIA,
' XRAIO, XCONFRONTA, XSITUACAO) once, from index 0 to XNPT - 1. Each database button reads the
' license type from the registry, sets XCPJ and FORMBDABA, and shows FORMBD. Data goes out and
' comes back through shared X01…X74 variables, gated by FLAGBDEXP. Closing paths set XTIPO before
' GR_VAR_REGX, and FLAGFECHOU keeps FormClosing from overwriting what a button already recorded.
Option Compare Text
Imports Microsoft.Win32

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Action code for this form; each path assigns it immediately before calling GR_VAR_REGX, so
    ''' that call sees the matching value.
    ''' </summary>
    Dim XTIPO As Integer

    ''' <summary>
    ''' Builds the memorial as plain text: a header block from the form fields, one paragraph per
    ''' vertex, a closing note on the reference system, then a signature block. The file is then
    ''' shown with Notepad.
    ''' </summary>
    Private Sub CMDGERARMEMORIALTXT_Click(sender As Object, e As EventArgs)
        '        Abre o arquivo de texto com o mesmo nome do arquivo base com extensão *.TXT
        '        Escreve o memorial no arquivo aberto
        Dim XLINHA As String
        ' Validation runs first; when XFLAGVERIFICA comes back True, nothing is registered and no
        ' file is written.
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub
        XTIPO = 53
        GR_VAR_REGX()

        ' Drops the last four characters of XARQM, expected to be a dot and a three-letter
        ' extension. For example "C:\obra\lote.dwg" becomes "C:\obra\lote-MEMORIAL.TXT". A name
        ' shorter than four characters gives Mid a negative length, and Mid throws.
        XARQDOC = Mid(XARQM, 1, Len(XARQM) - 4) & "-MEMORIAL.TXT"

        ' OpenMode.Output creates the file or truncates an existing one. File number 3 stays open
        ' until FileClose at the end of the method.
        FileOpen(3, XARQDOC, OpenMode.Output) ' TEXTO
        XLINHA = "                                              MEMORIAL DESCRITIVO"
        PrintLine(3, XLINHA)

        XLINHA = " "
        PrintLine(3, XLINHA)

        XLINHA = " "
        PrintLine(3, XLINHA)
        XLINHA = "Imóvel       : " & TXTIMOVEL.Text
        PrintLine(3, XLINHA)
        XLINHA = "Gleba        : " & TXTCOMARCA.Text
        PrintLine(3, XLINHA)
        XLINHA = "Proprietário : " & TXTPROPRIETARIO.Text
        PrintLine(3, XLINHA)
        XLINHA = "Município    : " & TXTMUNICIPIO.Text & " U.F: " & TXTESTADO.Text & " - BR"
        PrintLine(3, XLINHA)
        XLINHA = "Matrícula    : " & TXTMATRICULA.Text
        PrintLine(3, XLINHA)
        XLINHA = "Código Imovel: " & TXTCINCRA.Text
        PrintLine(3, XLINHA)
        XLINHA = "Área (ha)    : " & XAREAHA
        PrintLine(3, XLINHA)
        XLINHA = "Perímetro (m): " & XPERIMETRO
        PrintLine(3, XLINHA)

        XLINHA = " "
        PrintLine(3, XLINHA)
        XLINHA = " "

        Dim I As Integer
        Dim XDIST As String
        Dim XAZI As String
        Dim X_CY As String
        Dim X_CX As String
        Dim XRAI As String
        Dim X_LI1, X_LI3, X_LI4, X_LI5, X_LI6 As String

        ' Each vertex starts with an empty line. Index 0 writes the opening vertex with its
        ' coordinates. Middle indexes write the segment that arrives at them plus their
        ' coordinates. The last index writes only the arriving segment. When XNPT is 0 the loop is
        ' skipped and only the closing text is written.
        For I = 0 To XNPT - 1
            PrintLine(3, "")
            If I = 0 Then
                X_LI1 = "            Inicia-se a descrição deste perímetro no vértice " & XPONTO(I) & ", "
                PrintLine(3, X_LI1)

                ' Formats with NCDC decimals and digit grouping, then swaps "." and "," through a
                ' temporary ":". Under a culture that writes 1234567.891 as "1,234,567.891", the
                ' result is "1.234.567,891". Under a culture that already uses a decimal comma,
                ' the separators are flipped the other way.
                X_CY = Replace(Replace(Replace(FormatNumber(XCOORDY(I), NCDC, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)
                X_CX = Replace(Replace(Replace(FormatNumber(XCOORDX(I), NCDC, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)

                X_LI1 = "de coordenadas N " & X_CY & "m e E " & X_CX & "m, "
                PrintLine(3, X_LI1)

                X_LI1 = "situado " & XSITUACAO(I) & "; "
                PrintLine(3, X_LI1)
            End If

            ' Val reads the leading number of the radius, so empty or non-numeric text counts as 0
            ' and the segment is written as straight. Any other value adds the curve phrase with
            ' NCDD decimals.
            If Val(XRAIO(I)) <> 0 Then
                XRAI = Replace(Replace(Replace(FormatNumber(XRAIO(I), NCDD, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)
                XLINHA = "em curva com raio de " & XRAI & "m"
            Else
                XLINHA = ""

            End If

            If I > 0 And I < XNPT - 1 Then
                X_LI3 = "deste segue " & XCONFRONTA(I - 1) & ", "
                PrintLine(3, X_LI3)

                XDIST = Replace(Replace(Replace(FormatNumber(XDISTANCIA(I), NCDD, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)
                X_LI4 = "com azimute " & XAZIMUTE(I) & " e distância de " & XDIST & "m " & XLINHA & " até o vértice " & XPONTO(I) & ", "
                PrintLine(3, X_LI4)

                X_CY = Replace(Replace(Replace(FormatNumber(XCOORDY(I), NCDC, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)
                X_CX = Replace(Replace(Replace(FormatNumber(XCOORDX(I), NCDC, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)

                X_LI5 = "de coordenadas N " & X_CY & "m e E " & X_CX & "m, "
                PrintLine(3, X_LI5)

                X_LI6 = "situado " & XSITUACAO(I) & "; "
                PrintLine(3, X_LI6)

            End If

            ' The final segment stops after naming XPONTO(I). The line written after the loop
            ' labels that vertex as the starting point of the description, so its coordinates are
            ' not repeated.
            If I = XNPT - 1 Then
                X_LI3 = "deste segue " & XCONFRONTA(I - 1) & ", "
                PrintLine(3, X_LI3)

                XDIST = Replace(Replace(Replace(FormatNumber(XDISTANCIA(I), NCDD, , , TriState.True), ".", ":", 1, -1, CompareMethod.Text), ",", ".", 1, -1, CompareMethod.Text), ":", ",", 1, -1, CompareMethod.Text)
                X_LI4 = "com azimute " & XAZIMUTE(I) & " e distância de " & XDIST & "m " & XLINHA & " até o vértice " & XPONTO(I) & ", "
                PrintLine(3, X_LI4)

            End If
        Next

        X_LI1 = "ponto inicial da descrição deste perímetro."
        PrintLine(3, X_LI1)
        X_LI1 = " "
        PrintLine(3, X_LI1)

        X_LI3 = "Todas as coordenadas aqui descritas estão georreferenciadas ao Sistema "
        X_LI4 = "Geodésico Brasileiro,a partir da estação ativa da RBMC de Brasília, de "
        X_LI5 = "coordenadas E.................... e N..................., e encontram-se "
        ' The central meridian comes directly from the ComboBox4 text, and the datum from XDATUM,
        ' with no check on either.
        X_LI6 = "representadas no Sistema UTM, referenciadas ao Meridiano Central nº " & ComboBox4.Text & " WGr, "
        Dim X_LI7 As String = "tendo como Datum o " & XDATUM & ". Todos os azimutes e distâncias, área e perímetro "
        Dim X_LI8 As String = "foram calculados no plano de projeção UTM."

        PrintLine(3, X_LI3)
        PrintLine(3, X_LI4)
        PrintLine(3, X_LI5)
        PrintLine(3, X_LI6)
        PrintLine(3, X_LI7)
        PrintLine(3, X_LI8)

        PrintLine(3, X_LI1)
        PrintLine(3, X_LI1)
        XLINHA = "                                " & TXTMUNICIPIO.Text & " , " & XDATA
        PrintLine(3, XLINHA)
        PrintLine(3, X_LI1)
        PrintLine(3, X_LI1)
        PrintLine(3, X_LI1)
        XLINHA = "                              -------------------------------"
        PrintLine(3, XLINHA)
        XLINHA = "                             RT - Nome do responsável técnico"
        PrintLine(3, XLINHA)
        XLINHA = "                            Eng. Agrimensor CREA XX.XXX/X - .."
        PrintLine(3, XLINHA)
        XLINHA = "                           Código Credenciamento ASR - " & TXTCODIGO.Text & "......"
        PrintLine(3, XLINHA)
        ' The file is closed before the message box and the Notepad launch, so all buffered lines
        ' are on disk when the file is opened.
        FileClose(3)
        MsgBox("*** Memorial gravado em ==> " & XARQDOC & "<==", vbApplicationModal)
        Shell("notepad.exe " & XARQDOC, AppWinStyle.MaximizedFocus)
    End Sub
    Private Sub CMDBDIM_Click(sender As Object, e As EventArgs) Handles CMDBDIM.Click
        ' CreateSubKey opens the key or creates it empty. An absent IDEV reads as "", which finds
        ' no ITIPOPROT and so falls into the trial branch.
        Dim KEYMC As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = KEYMC.GetValue("IDEV", "").ToString()
        KEYMC.Close()

        ' The value read under the first key chooses which subkey holds the license fields.
        ' Missing values default to 0 or an empty string.
        Dim KEYDEV As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        XITIPO = KEYDEV.GetValue("ITIPOPROT", 0)
        XNSERIE = KEYDEV.GetValue("NSERIE", "").ToString
        XNCG = KEYDEV.GetValue("NCGC", "").ToString

        KEYDEV.Close()

        ' Types 3 and 4 count as licensed, and XCPJ takes the stored NCGC. FLAGMSG is set in both
        ' branches, so once any of the four database buttons has shown these messages, none of
        ' them shows them again.
        If XITIPO = 3 Or XITIPO = 4 Then
            If FLAGMSG = False Then MsgBox("LICENÇA ADQUIRIDA PARA >>> " & XNSERIE & " <<<" & vbCrLf & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM " & vbCrLf & "E RESTRITO A ESTE NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = XNCG
        Else
            If FLAGMSG = False Then MsgBox("VERSÃO DE TESTES 30 DIAS" & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM E COMUM A TODOS OS USUARIOS", vbApplicationModal)
            If FLAGMSG = False Then MsgBox("PARA LICENÇA ADQUIRIDA" & vbCrLf & "O BANCO DE DADOS SERÁ ARMAZENADO EM NUVEM E RESTRITO AO NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = "00000000000"
        End If

        ' Each database button sets its own FORMBDABA value (0 to 3) before creating FORMBD, so
        ' the dialog can tell which button opened it.
        FORMBDABA = 0
        Dim FORM2 = New FORMBD

        ' ShowModalDialog blocks until FORMBD closes, so the X variables read below already hold
        ' whatever the dialog left in them.
        Bricscad.ApplicationServices.Application.ShowModalDialog(FORM2)

        ' With FLAGBDEXP False, the text boxes keep their current contents.
        If FLAGBDEXP = False Then Exit Sub
        'PREENCHE OS TEXTOS DE SAIDA

        TXTIMOVEL.Text = X02
        TXTPROPRIETARIO.Text = X03
        TXTMUNICIPIO.Text = X04
        TXTESTADO.Text = X05
        TXTCOMARCA.Text = X06
        TXTMATRICULA.Text = X07
        TXTCERTIFICA.Text = X08
        TXTART.Text = X74

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same license and dialog sequence with mode 1. On export only the owner name and CPF/CNPJ
    ''' fields are filled.
    ''' </summary>
    Private Sub CMDBDPR_Click(sender As Object, e As EventArgs) Handles CMDBDPR.Click
        Dim KEYMC As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = KEYMC.GetValue("IDEV", "").ToString()
        KEYMC.Close()

        Dim KEYDEV As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        XITIPO = KEYDEV.GetValue("ITIPOPROT", 0)
        XNSERIE = KEYDEV.GetValue("NSERIE", "").ToString
        XNCG = KEYDEV.GetValue("NCGC", "").ToString

        KEYDEV.Close()

        If XITIPO = 3 Or XITIPO = 4 Then
            If FLAGMSG = False Then MsgBox("LICENÇA ADQUIRIDA PARA >>> " & XNSERIE & " <<<" & vbCrLf & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM " & vbCrLf & "E RESTRITO A ESTE NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = XNCG
        Else
            If FLAGMSG = False Then MsgBox("VERSÃO DE TESTES 30 DIAS" & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM E COMUM A TODOS OS USUARIOS", vbApplicationModal)
            If FLAGMSG = False Then MsgBox("PARA LICENÇA ADQUIRIDA" & vbCrLf & "O BANCO DE DADOS SERÁ ARMAZENADO EM NUVEM E RESTRITO AO NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = "00000000000"
        End If

        FORMBDABA = 1
        Dim FORM2 = New FORMBD

        Bricscad.ApplicationServices.Application.ShowModalDialog(FORM2)

        If FLAGBDEXP = False Then Exit Sub
        'PREENCHE OS TEXTOS DE SAIDA

        TXTPROPRIETARIO.Text = X03
        TXTCPFCNPJ.Text = X09

        Exit Sub

    End Sub
    ''' <summary>
    ''' Mode 2 sends data out as well as in: every form field is copied into the X variables first,
    ''' so FORMBD receives the current record before it is shown.
    ''' </summary>
    Private Sub CMDBDRT_Click(sender As Object, e As EventArgs) Handles CMDBDRT.Click
        X01 = TXTCODIGO.Text
        X02 = TXTIMOVEL.Text
        X03 = TXTPROPRIETARIO.Text
        X04 = TXTMUNICIPIO.Text
        X05 = TXTESTADO.Text
        X06 = TXTCOMARCA.Text
        X07 = TXTMATRICULA.Text
        X08 = TXTCERTIFICA.Text
        X09 = TXTCPFCNPJ.Text
        X10 = "X"
        X16 = "X"
        X17 = TXTCNS.Text
        X18 = TXTCINCRA.Text
        X71 = TXTRESPONSAVEL.Text
        X72 = TXTTITULO.Text

        ' Under Option Compare Text these matches ignore case, so "crt" also gets the prefix. Any
        ' other entry, including "CREA", stores only the registration number in X73.
        Select Case ComboBox2.Text
            Case Is = "CRT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Is = "CFT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Is = "CFTA"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Is = "CAU"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Is = "RRT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Else
                X73 = TXTCREA.Text
        End Select

        X74 = TXTART.Text

        ' Cleared before the dialog opens, so only an export made during this call can fill the
        ' fields below.
        FLAGBDEXP = False
        Dim KEYMC As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = KEYMC.GetValue("IDEV", "").ToString()
        KEYMC.Close()

        Dim KEYDEV As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        XITIPO = KEYDEV.GetValue("ITIPOPROT", 0)
        XNSERIE = KEYDEV.GetValue("NSERIE", "").ToString
        XNCG = KEYDEV.GetValue("NCGC", "").ToString

        KEYDEV.Close()

        If XITIPO = 3 Or XITIPO = 4 Then
            If FLAGMSG = False Then MsgBox("LICENÇA ADQUIRIDA PARA >>> " & XNSERIE & " <<<" & vbCrLf & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM " & vbCrLf & "E RESTRITO A ESTE NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = XNCG
        Else
            If FLAGMSG = False Then MsgBox("VERSÃO DE TESTES 30 DIAS" & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM E COMUM A TODOS OS USUARIOS", vbApplicationModal)
            If FLAGMSG = False Then MsgBox("PARA LICENÇA ADQUIRIDA" & vbCrLf & "O BANCO DE DADOS SERÁ ARMAZENADO EM NUVEM E RESTRITO AO NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = "00000000000"
        End If

        FORMBDABA = 2
        Dim FORM2 = New FORMBD

        Bricscad.ApplicationServices.Application.ShowModalDialog(FORM2)

        If FLAGBDEXP = False Then Exit Sub
        'PREENCHE OS TEXTOS DE SAIDA

        TXTCODIGO.Text = X01
        TXTRESPONSAVEL.Text = X71
        TXTTITULO.Text = X72
        ' "CFTA" must be tested before "CFT" because "CFT" is a prefix of it. For example,
        ' "CFTA12345" splits into "CFTA" and "12345", while testing "CFT" first would give "CFT"
        ' and "A12345".
        If (Mid(X73, 1, 4) = "CFTA") Then
            TXTCREA.Text = Mid(X73, 5)
            ComboBox2.Text = Mid(X73, 1, 4)
        ElseIf (Mid(X73, 1, 3) = "CFT") Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf (Mid(X73, 1, 3) = "CRT") Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf (Mid(X73, 1, 3) = "CAU") Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf (Mid(X73, 1, 3) = "RRT") Then
            TXTCREA.Text = Mid(X73, 4)
            ComboBox2.Text = Mid(X73, 1, 3)
        Else
            TXTCREA.Text = X73
            ComboBox2.Text = "CREA"
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Mode 3 only opens the dialog. Nothing is sent in beforehand or read back afterward.
    ''' </summary>
    Private Sub CMDBDVT_Click(sender As Object, e As EventArgs) Handles CMDBDVT.Click
        Dim KEYMC As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = KEYMC.GetValue("IDEV", "").ToString()
        KEYMC.Close()

        Dim KEYDEV As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        XITIPO = KEYDEV.GetValue("ITIPOPROT", 0)
        XNSERIE = KEYDEV.GetValue("NSERIE", "").ToString
        XNCG = KEYDEV.GetValue("NCGC", "").ToString

        KEYDEV.Close()

        If XITIPO = 3 Or XITIPO = 4 Then
            If FLAGMSG = False Then MsgBox("LICENÇA ADQUIRIDA PARA >>> " & XNSERIE & " <<<" & vbCrLf & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM " & vbCrLf & "E RESTRITO A ESTE NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = XNCG
        Else
            If FLAGMSG = False Then MsgBox("VERSÃO DE TESTES 30 DIAS" & vbCrLf & "ESTE BANCO DE DADOS É ARMAZENADO EM NUVEM E COMUM A TODOS OS USUARIOS", vbApplicationModal)
            If FLAGMSG = False Then MsgBox("PARA LICENÇA ADQUIRIDA" & vbCrLf & "O BANCO DE DADOS SERÁ ARMAZENADO EM NUVEM E RESTRITO AO NUMERO DE SERIE", vbApplicationModal)
            FLAGMSG = True
            XCPJ = "00000000000"
        End If

        FORMBDABA = 3
        Dim FORM2 = New FORMBD

        Bricscad.ApplicationServices.Application.ShowModalDialog(FORM2)

    End Sub

    ''' <summary>
    ''' Registers action 14, then closes through FECHARFORM so FormClosing does not replace it.
    ''' </summary>
    Private Sub CMDVIDEOAULA_Click(sender As Object, e As EventArgs) Handles CMDVIDEOAULA.Click
        XTIPO = 14
        GR_VAR_REGX()

        FECHARFORM()
    End Sub
    ''' <summary>
    ''' Runs the same validation as the memorial writer before registering action 80 and closing.
    ''' </summary>
    Private Sub CMDCONSULTAUMAP_Click(sender As Object, e As EventArgs)
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 80
        GR_VAR_REGX()
        FECHARFORM()
    End Sub
    ''' <summary>
    ''' FLAGFECHOU is set before Me.Close, so the FormClosing handler that Close triggers returns at
    ''' once and leaves the already registered XTIPO unchanged.
    ''' </summary>
    Private Sub FECHARFORM()
        FLAGFECHOU = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reached with FLAGFECHOU still False only when the form is closed without going through
    ''' FECHARFORM. Setting the flag first keeps a repeated closing event from running this twice.
    ''' </summary>
    Private Sub FormMEMORIALINCRA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If FLAGFECHOU = True Then Exit Sub
        FLAGFECHOU = True
        XTIPO = 0

        If FLAGOK = True Then
            GR_VAR_REGX()
            Exit Sub
        Else
            ' Without FLAGOK, GR_VAR_REGX is skipped, and only VXTIPO is written under MEMREG, as
            ' a DWORD holding the 0 set above.
            K_MEMREG = Registry.CurrentUser.CreateSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MEMREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
            K_MEMREG.Close()
        End If
    End Sub

End Class
