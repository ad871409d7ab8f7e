Imports System.IO
Imports System.Net
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
''' <summary>
''' Runs a license activation dialog in one of six interface languages. The current value of XIDI
''' selects the captions and messages. Load restores saved serial, type, email and CPF/CNPJ/NIF from
''' a per-device registry subkey, and Enter or a full field moves focus along the fields toward the
''' enable button. BTHABILITAR_Click first checks the inputs locally, then asks a remote endpoint
''' how many activations already exist for serial plus type, and calls SUBHABILITAR only if that
''' count is within limits. SUBHABILITAR saves the inputs back to the registry and fetches the
''' license record as JSON through SUB_JSON. It compares type, version, email and document number
''' with that record, and either reports success and closes the form or clears the shared V* values.
''' </summary>
Public Class FormCHAVEVIRTUAL
    ''' <summary>
    ''' Result of the record comparison in SUBHABILITAR. It is set True when the JSON has fields,
    ''' and any failed check drops it to False, which decides between the success path and the "not
    ''' enabled" path.
    ''' </summary>
    Dim FLAGH As Boolean
    ''' <summary>
    ''' Gate set by the activation-count check in BTHABILITAR_Click. SUBHABILITAR runs only while
    ''' this stays True.
    ''' </summary>
    Dim FLAGHAB As Boolean
    Private Sub FormCHAVEVIRTUAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' XIDI decides every caption here. A value not among the six cases leaves the designer
        ' captions untouched, and the same holds for every message Select in this form, so no box
        ' is shown.
        Select Case XIDI
            Case "BR"
                Text = "HABILITAR CHAVE VIRTUAL (BR)"
                Label1.Text = "NÚMERO DE  SERIE"
                Label3.Text = "VERSÃO"
                Label4.Text = "EMAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "HABILITAR"
                BTSAIR.Text = "SAIR"
                LBLAGUARDE.Text = "AGUARDE..."
            Case "EN"
                Text = "ENABLE VIRTUAL KEY (EN)"
                Label1.Text = "SERIAL NUMBER"
                Label3.Text = "VERSION"
                Label4.Text = "EMAIL"
                Label5.Text = "KEY"
                BTHABILITAR.Text = "ENABLE"
                BTSAIR.Text = "GO OUT"
                LBLAGUARDE.Text = "HOLD..."
            Case "FR" ' French
                Text = "ACTIVER LA CLÉ VIRTUELLE (FR)"
                Label1.Text = "NUMÉRO DE SÉRIE"
                Label3.Text = "VERSION"
                Label4.Text = "E-MAIL"
                Label5.Text = "CLÉ"
                BTHABILITAR.Text = "ACTIVER"
                BTSAIR.Text = "SORTIR"
                LBLAGUARDE.Text = "TENIR..."
            Case "ES"
                Text = "HABILITAR LLAVE VIRTUAL (ES)"
                Label1.Text = "NUMERO DE SERIE"
                Label3.Text = "VERSIÓN"
                Label4.Text = "EMAIL"
                Label5.Text = "CLAVE"
                BTHABILITAR.Text = "PERMITIR"
                BTSAIR.Text = "SALIR"
                LBLAGUARDE.Text = "RETENER..."
            Case "DE"
                Text = "VIRTUELLEN SCHLUESSEL AKTIVIEREN (DE)"
                Label1.Text = "SERIENNUMMER"
                Label3.Text = "VERSION"
                Label4.Text = "E-MAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "AKTIVIEREN"
                BTSAIR.Text = "BEENDEN"
                LBLAGUARDE.Text = "BITTE WARTEN..."
            Case "IT"
                Text = "ABILITARE CHIAVE VIRTUALE (IT)"
                Label1.Text = "NUMERO DI SERIE"
                Label3.Text = "VERSIONE"
                Label4.Text = "EMAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "ABILITARE"
                BTSAIR.Text = "USCIRE"
                LBLAGUARDE.Text = "ATTENDERE..."
        End Select
        ' The device identifier lives under a fixed key. CreateSubKey opens the key, or creates it
        ' empty if missing, so GetValue yields Nothing rather than throwing on a first run.
        Dim CHAVEDRIVE0 As Microsoft.Win32.RegistryKey
        CHAVEDRIVE0 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        ' XIDEV is shared state. It names the subkey read below and the subkey that SUBHABILITAR
        ' writes, so both sides use the same device slot.
        XIDEV = CHAVEDRIVE0.GetValue("IDEV")
        CHAVEDRIVE0.Close()
        Dim CHAVEDRIVE As Microsoft.Win32.RegistryKey
        ' Each GetValue call passes "" as its default, so a first run shows empty fields instead
        ' of failing.
        CHAVEDRIVE = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" + XIDEV)
        TXTNSE.Text = CHAVEDRIVE.GetValue("NSERIE", "")
        TXTTIPO.Text = CHAVEDRIVE.GetValue("NTIPO", "")
        ' The version is not stored per device. It always comes from XIVE, and SUBHABILITAR later
        ' copies it into XVERSAO for comparison with the server record.
        TXTVERSAO.Text = XIVE
        TXTEMAIL.Text = CHAVEDRIVE.GetValue("NEMAIL", "")
        TXTCGC.Text = CHAVEDRIVE.GetValue("NCGC", "")
        CHAVEDRIVE.Close()
        Dim NUMEROSERIE As Integer
        ' Mid drops the first character of XIVE and the result is implicitly converted to Integer.
        ' For example "V16" gives 16, and a remainder that is not numeric raises a cast exception
        ' during Load.
        NUMEROSERIE = Mid(XIVE, 2)
        ' A version number above 15 allows a 7-character serial, while 15 or below allows 6. This
        ' limit also sets when TXTNSE_TextChanged jumps to the type field.
        If NUMEROSERIE > 15 Then
            TXTNSE.MaxLength = 7
        Else
            TXTNSE.MaxLength = 6
        End If
        TXTNSE.Focus()
        ' INFORMAFW() is appended after the localized title is set, so its text follows the
        ' language caption.
        Text = Text + INFORMAFW()
    End Sub
    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub
    Private Sub TXTNSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTNSE.KeyPress
        ' ChrW(13) is Enter, so each field's KeyPress handler moves focus to the next field in
        ' order: serial, type, email, document, button.
        If e.KeyChar = ChrW(13) Then TXTTIPO.Focus()
    End Sub
    Private Sub TXTNSE_TextChanged(sender As Object, e As EventArgs) Handles TXTNSE.TextChanged
        ' Auto-advances as soon as the typed length reaches MaxLength. For example, with MaxLength
        ' 6 the sixth character moves focus to TXTTIPO.
        If TXTNSE.TextLength.Equals(TXTNSE.MaxLength) Then
            TXTTIPO.Focus()
        End If
    End Sub
    Private Sub TXTTIPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTIPO.KeyPress
        If e.KeyChar = ChrW(13) Then TXTEMAIL.Focus()
    End Sub
    Private Sub TXTTIPO_TextChanged(sender As Object, e As EventArgs) Handles TXTTIPO.TextChanged
        ' Uses whatever MaxLength the type box has in the designer. With a limit of 1, a single
        ' letter jumps straight to the email field.
        If TXTTIPO.TextLength.Equals(TXTTIPO.MaxLength) Then
            TXTEMAIL.Focus()
        End If
    End Sub
    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        If e.KeyChar = ChrW(13) Then TXTCGC.Focus()
    End Sub
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        ' The key code is narrowed to Short so that SoNumeros can filter it. A zero result means
        ' the key is rejected.
        Dim keyascii As Short = CInt(Asc(e.KeyChar))
        keyascii = CShort(SoNumeros(keyascii))
        If keyascii = 0 Then
            ' Setting Handled suppresses the character, so the document box accepts only what
            ' SoNumeros lets through.
            e.Handled = True
        End If
        ' Enter survives the filter because SoNumeros passes code 13 through, so this jump still
        ' fires.
        If e.KeyChar = ChrW(13) Then BTHABILITAR.Focus()
    End Sub
    ''' <summary>
    ''' Returns the key code unchanged for the digits 0-9 and for Backspace (8), Enter (13) and
    ''' Space (32), and returns 0 for anything else. For example, "a" (97) gives 0, while "5" (53)
    ''' gives 53.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = (Keyascii)
        End If
        ' The Select runs after the digit test and overrides its 0 result, so these three control
        ' keys are allowed even though they are not digits.
        Select Case Keyascii
            Case 8 ' BackSpace
                SoNumeros = (Keyascii)
            Case 13 ' Enter
                SoNumeros = (Keyascii)
            Case 32 ' Space
                SoNumeros = (Keyascii)
        End Select
    End Function
    Private Sub BTHABILITAR_Click(sender As Object, e As EventArgs) Handles BTHABILITAR.Click
        ' VSAIR is set before any validation, so it changes even when one of the checks below
        ' exits early.
        VSAIR = "TENTOU"
        ' Mid takes four characters starting at position 4. For example, "AB00000" yields "0000"
        ' and is rejected, while a serial shorter than four characters yields a shorter string and
        ' passes this check.
        If Mid(TXTNSE.Text, 4, 4) = "0000" Then
            MsgBox("NUMERO DE SERIE INVALIDO!", vbQuestion, "CHAVE VIRTUAL")
            TXTNSE.Focus()
            Exit Sub
        End If
        ' The "too short" message applies only to serials that start with T or M and are shorter
        ' than 6 characters. Other prefixes are not length-checked here.
        If Len(TXTNSE.Text) < 6 And (Mid(TXTNSE.Text, 1, 1) = "T" Or Mid(TXTNSE.Text, 1, 1) = "M") Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Numero de Serie!*****", vbQuestion, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Serial Number!*****", vbQuestion, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le numéro de série !*****", vbQuestion, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el número de serie! *****", vbQuestion, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte die Seriennummer eingeben!*****", vbQuestion, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire il numero di serie!*****", vbQuestion, "CHIAVE VIRTUALE")
            End Select
            TXTNSE.Focus()
            Exit Sub
        End If
        ' Type D is refused outright with a fixed Portuguese message, whatever language is
        ' selected.
        If TXTTIPO.Text = "D" Then
            MsgBox("Licença TIPO = D não pode ser ativada por Chave Virtual, somente Pendrivelock!", vbQuestion, "CHAVE VIRTUAL")
            TXTTIPO.Focus()
            Exit Sub
        End If
        ' An empty type stops here, before any network call, because the type is appended to the
        ' serial in the URL below.
        If Len(TXTTIPO.Text) < 1 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Tipo!", vbQuestion, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Type!", vbQuestion, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le type !", vbQuestion, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el Tipo!", vbQuestion, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte den Typ eingeben!", vbQuestion, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire il Tipo!", vbQuestion, "CHIAVE VIRTUALE")
            End Select
            TXTTIPO.Focus()
            Exit Sub
        End If
        ' These two checks only show a hint. Execution continues into the server call even when
        ' the type and the document length do not match.
        If Len(TXTCGC.Text) = 11 And (TXTTIPO.Text = "B") Then
            MsgBox("Para CPF TIPO = A")
        End If
        ' The CNPJ hint applies only when the shared XIDS value starts with T or M. A 14-digit
        ' document is a CNPJ and an 11-digit one is a CPF.
        If Mid(XIDS, 1, 1) = "T" Or Mid(XIDS, 1, 1) = "M" Then
            If Len(TXTCGC.Text) = 14 And (TXTTIPO.Text = "A") Then
                MsgBox("Para CNPJ TIPO = B, C ou D")
            End If
        End If
        ' RETCOD is reset before the request, so a failed call cannot reuse a count from a
        ' previous click.
        RETCOD = False
        Try
            ' The activation-count endpoint is addressed by serial and type joined together. For
            ' example, serial "123456" with type "A" requests ".../123456A".
            JSURL = "https://licencas.example/apitotins/" + TXTNSE.Text + TXTTIPO.Text
            ' SET_TLS() runs before every request here and in SUB_JSON, so protocol settings are
            ' in place before WebRequest.Create.
            SET_TLS()
            Dim request As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create(JSURL), System.Net.HttpWebRequest)
            ' Timeout is in milliseconds, so the UI thread blocks for up to 10 seconds while this
            ' synchronous GetResponse waits.
            request.Timeout = 10000 '; // timeout 10 segundos
            Dim respContent As String = ""
            Using resp As System.Net.HttpWebResponse = TryCast(request.GetResponse(), System.Net.HttpWebResponse)
                Using sr As New System.IO.StreamReader(resp.GetResponseStream())
                    ' The body is trimmed so that a trailing newline does not stop the integer
                    ' parse below.
                    respContent = sr.ReadToEnd().Trim()
                End Using
            End Using
            ' If the body is not an integer, RETCOD is reset. For example, "2" gives 2, while "ok"
            ' gives the reset value.
            If Not Int32.TryParse(respContent, RETCOD) Then
                RETCOD = False
            End If
        Catch
            ' Any failure (timeout, DNS, HTTP error) lands here and resets RETCOD, so the
            ' thresholds below treat an unreachable server like a zero count and the flow
            ' continues to SUBHABILITAR.
            RETCOD = False
        End Try
        ' FLAGHAB starts True, and only the count thresholds below can clear it.
        FLAGHAB = True
        ' Type A shows the count message from 3 activations upward but blocks only when the count
        ' is above 4. For example, 3 or 4 shows the message and still continues, while 5 stops.
        If TXTTIPO.Text = "A" And RETCOD >= 3 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  3 )")
            If RETCOD > 4 Then FLAGHAB = False
        End If
        ' Type B shows the message from 1 upward and blocks above 2. For example, a count of 2
        ' shows the message and continues, while 3 stops.
        If TXTTIPO.Text = "B" And RETCOD >= 1 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  1 )")
            If RETCOD > 2 Then FLAGHAB = False
        End If
        ' Type C shows the message and blocks in the same step, from 10 activations upward. Any
        ' other type letter skips all three thresholds.
        If TXTTIPO.Text = "C" And RETCOD >= 10 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  10 )")
            FLAGHAB = False
        End If
        If FLAGHAB = True Then
            SUBHABILITAR()
        End If
    End Sub
    ''' <summary>
    ''' Runs the second stage of activation: it checks email and document length, stores the inputs,
    ''' fetches the license record and compares it field by field. Every exit either closes the form
    ''' or leaves it open with an error shown.
    ''' </summary>
    Private Sub SUBHABILITAR()
        Dim ncg As Boolean = False
        Dim nem As Boolean = False
        ' Emails shorter than 3 characters stop the process before anything is written to the
        ' registry.
        If Len(TXTEMAIL.Text) < 3 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Email!", vbQuestion, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Email!", vbQuestion, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez l'e-mail !", vbQuestion, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el Email!", vbQuestion, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte die E-Mail eingeben!", vbQuestion, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire l'Email!", vbQuestion, "CHIAVE VIRTUALE")
            End Select
            TXTEMAIL.Focus()
            Exit Sub
        End If
        ' The email is trimmed and lowercased in the textbox itself, so the saved value and XEMAIL
        ' match the lowercased server email compared later.
        TXTEMAIL.Text = LCase(TXTEMAIL.Text.Trim)
        ' A document shorter than 9 characters is rejected. Because TXTCGC accepts only digits and
        ' spaces, these are digit counts unless spaces were typed.
        If Len(TXTCGC.Text) < 9 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o CPF ou CNPJ ou NIF!", vbQuestion, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter KEY!", vbQuestion, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez la CLÉ !", vbQuestion, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Introduzca CLAVE!", vbQuestion, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte CPF, CNPJ oder NIF eingeben!", vbQuestion, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire CPF, CNPJ o NIF!", vbQuestion, "CHIAVE VIRTUALE")
            End Select
            TXTCGC.Focus()
            Exit Sub
        End If
        Dim CHAVEDRIVE As Microsoft.Win32.RegistryKey
        ' The inputs are written under the same device subkey that Load reads from, so they are
        ' saved even if the server later rejects the activation.
        CHAVEDRIVE = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" + XIDEV, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        CHAVEDRIVE.SetValue("NSERIE", TXTNSE.Text)
        CHAVEDRIVE.SetValue("NTIPO", TXTTIPO.Text)
        CHAVEDRIVE.SetValue("NEMAIL", TXTEMAIL.Text)
        CHAVEDRIVE.SetValue("NCGC", TXTCGC.Text)
        CHAVEDRIVE.Close()
        ' The wait label is shown around the blocking SUB_JSON call. Without a repaint in between,
        ' it may not appear on screen.
        LBLAGUARDE.Visible = True
        ' The X* values are copied from the form before the fetch, because the checks below
        ' compare them with the V* values parsed from the server.
        XNSERIE = TXTNSE.Text
        XTIPO = TXTTIPO.Text
        XVERSAO = XIVE
        XEMAIL = TXTEMAIL.Text
        XCGC = TXTCGC.Text
        ' SUB_JSON fills the shared JSON string, or leaves it empty and shows its own connection
        ' message on failure.
        SUB_JSON()
        LBLAGUARDE.Visible = False
        FLAGH = False
        ' An empty JSON goes to the Else branch at the end, which only closes the form; the user
        ' has already seen SUB_JSON's error.
        If Len(JSON) > 0 Then
            ' jds is typed Object, so .COUNT and .Item are resolved at run time against the
            ' JObject. A response that is not a JSON object makes Parse throw, and nothing here
            ' catches it.
            Dim jds As Object = JObject.Parse(JSON)
            ' Count is the number of top-level properties, so a reply of "{}" is treated as
            ' "serial not found".
            Select Case jds.COUNT
                Case Is > 0
                    FLAGH = True
                    ' Each of these fields is required. A missing key makes Item return Nothing
                    ' and .ToString throw. Only "nndata" is guarded with an If.
                    VNSERIE = jds.Item("nserie").ToString
                    VTIPO = jds.Item("tipo").ToString
                    ' VNSERIE0 holds serial plus type joined together, in the same form used in
                    ' the activation-count URL.
                    VNSERIE0 = VNSERIE + VTIPO
                    VVERSAO = jds.Item("versao").ToString
                    VCLIENTE = jds.Item("cliente").ToString.Trim
                    VCIDADE = jds.Item("cidade").ToString
                    VUF = jds.Item("uf").ToString
                    ' The server document passes through SomenteNumeros before comparison with
                    ' XCGC, which is typed through the digit-only filter.
                    VCGC = SomenteNumeros(jds.Item("cgc").ToString)
                    ' The server email is lowercased and trimmed in the same way as XEMAIL, so
                    ' case and spacing differences do not cause a mismatch.
                    VEMAIL = LCase(jds.Item("email").ToString.Trim)
                    VSERIAL = jds.Item("serial").ToString
                    VNSEANT = jds.Item("nseant").ToString
                    VVERANT = jds.Item("verant").ToString
                    VNDATA = If(jds.Item("nndata") Is Nothing, "", jds.Item("nndata").ToString)
                    VNN = jds.Item("nn").ToString
                    VPP = jds.Item("pp").ToString
                    '******************************************************
                    '              * * * VERIFICAR O TIPO * * *
                    '******************************************************
                    If XTIPO = VTIPO Then
                    Else
                        ' The type typed in the form must equal the server's type exactly. A
                        ' mismatch warns but does not exit, so the later checks still run and can
                        ' show more messages.
                        Select Case XIDI
                            Case "BR"
                                MsgBox("TIPO=" + XTIPO + vbCrLf + vbCrLf + "*** INVALIDO ***", vbExclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("TYPE=" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("TYPE=" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("TYPE =" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                            Case "DE"
                                MsgBox("TYP=" + XTIPO + vbCrLf + vbCrLf + "*** UNGUELTIG ***", vbExclamation, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("TIPO=" + XTIPO + vbCrLf + vbCrLf + "*** NON VALIDO ***", vbExclamation, "CHIAVE VIRTUALE")
                        End Select
                        FLAGH = False
                    End If
                    '******************************************************
                    '              * * * VERIFICAR A VERSÃO * * *
                    '******************************************************
                    If XVERSAO = VVERSAO Then
                    Else
                        ' XVERSAO comes from XIVE, not from user input, so this fails whenever the
                        ' installed version differs from the version registered on the server.
                        Select Case XIDI
                            Case "BR"
                                MsgBox("VERSÃO=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALIDO ***", vbExclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("VERSION=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("VERSION=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALIDE ***", vbExclamation, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("VERSION =" + XVERSAO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                            Case "DE"
                                MsgBox("VERSION=" + XVERSAO + vbCrLf + vbCrLf + "*** UNGUELTIG ***", vbExclamation, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("VERSIONE=" + XVERSAO + vbCrLf + vbCrLf + "*** NON VALIDO ***", vbExclamation, "CHIAVE VIRTUALE")
                        End Select
                        FLAGH = False
                    End If
                    '******************************************************
                    '              * * * VERIFICAR O EMAIL * * *
                    '******************************************************
                    If VEMAIL = "suporte@licencas.example" Then
                        ' A server email equal to this fixed placeholder address counts as "not
                        ' registered yet". The typed email is accepted in its place, and nem marks
                        ' it to be sent to the server on success.
                        nem = True
                        VEMAIL = XEMAIL
                    End If
                    If XEMAIL = VEMAIL Then
                    Else
                        ' "x" as the stored email means none is registered, so the user gets
                        ' instructions to register instead of the invalid-email message.
                        If VEMAIL = "x" Then
                            Select Case XIDI
                                Case "BR"
                                    MsgBox("Não há Email cadastrado!" + vbCrLf +
                                           "Envie email para:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "solicitando o cadastro em nosso servidor" + vbCrLf +
                                           "Informe tambem o número de série.", vbExclamation, "CHAVE VIRTUAL")
                                Case "EN"
                                    MsgBox("There is no Email registered!" + vbCrLf +
                                           "Send email to:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "requesting registration on our server" + vbCrLf +
                                           "Also inform the serial number.", vbExclamation, "VIRTUAL KEY")
                                Case "FR"
                                    MsgBox("Il n'y a pas d'email enregistré !" & vbCrLf &
                                           "Envoyer un e-mail à :" & vbCrLf &
                                           ">>> suporte@licencas.example <<<" & vbCrLf &
                                           "demande d'enregistrement sur notre serveur" & vbCrLf &
                                           "Informez également le numéro de série.", vbExclamation, "CLÉ VIRTUELLE")
                                Case "ES"
                                    MsgBox("¡No hay ningún correo electrónico registrado!" + vbCrLf +
                                           "Enviar correo electrónico a:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "solicitando registro en nuestro servidor" + vbCrLf +
                                           "Informar también el número de serie", vbExclamation, "LLAVE VIRTUAL")
                                Case "DE"
                                    MsgBox("Es ist keine E-Mail registriert!" + vbCrLf +
                                           "Senden Sie eine E-Mail an:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "und bitten Sie um die Registrierung auf unserem Server." + vbCrLf +
                                           "Geben Sie auch die Seriennummer an.", vbExclamation, "VIRTUELLER SCHLUESSEL")
                                Case "IT"
                                    MsgBox("Nessuna email registrata!" + vbCrLf +
                                           "Invia una email a:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "chiedendo la registrazione sul nostro server." + vbCrLf +
                                           "Indica anche il numero di serie.", vbExclamation, "CHIAVE VIRTUALE")
                            End Select
                        Else
                            Select Case XIDI
                                Case "BR"
                                    MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALIDO ***", vbCritical, "CHAVE VIRTUAL")
                                Case "EN"
                                    MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical, "VIRTUAL KEY")
                                Case "FR"
                                    MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical, "CLÉ VIRTUELLE")
                                Case "ES"
                                    MsgBox("EMAIL =" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical, "VIRTUAL KEY")
                                Case "DE"
                                    MsgBox("E-MAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** UNGUELTIG ***", vbCritical, "VIRTUELLER SCHLUESSEL")
                                Case "IT"
                                    MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** NON VALIDO ***", vbCritical, "CHIAVE VIRTUALE")
                            End Select
                        End If
                        ' Both email branches end with FLAGH False, so an unregistered email
                        ' blocks activation just as a wrong one does.
                        FLAGH = False
                    End If
                    '******************************************************
                    '              * * * VERIFICAR O CPF ou CNPJ * * *
                    '******************************************************
                    If VCGC = "99999999999" Or VCGC = "99999999999999" Then
                        ' An all-nines document of 11 digits (CPF length) or 14 digits (CNPJ
                        ' length) is treated as a placeholder. The typed document is adopted and
                        ' ncg marks it for upload.
                        ncg = True
                        VCGC = XCGC
                    End If
                    If XCGC = VCGC Then
                    Else
                        ' An empty server document gets the "not registered" message, and any
                        ' other mismatch gets the invalid-document message.
                        If VCGC = "" Then
                            Select Case XIDI
                                Case "BR"
                                    MsgBox("Não há CPF ou CNPJ ou NIF cadastrado!" + vbCrLf +
                                           "Envie email para:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "solicitando o cadastro em nosso servidor" + vbCrLf +
                                           "Informe tambem o número de série.", vbExclamation, "CHAVE VIRTUAL")
                                Case "EN"
                                    MsgBox("There is no KEY registered!" + vbCrLf +
                                           "Send email to:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "requesting registration on our server" + vbCrLf +
                                           "Also inform the serial number.", vbExclamation, "VIRTUAL KEY")
                                Case "FR"
                                    MsgBox("Il n'y a pas de CLÉ enregistrée !" & vbCrLf &
                                           "Envoyer un e-mail à :" & vbCrLf &
                                           ">>> suporte@licencas.example <<<" & vbCrLf &
                                           "demande d'enregistrement sur notre serveur" & vbCrLf &
                                           "Informez également le numéro de série.", vbExclamation, "CLÉ VIRTUELLE")
                                Case "ES"
                                    MsgBox("¡No hay ninguna LLAVE registrada!" + vbCrLf +
                                           "Enviar correo electrónico a:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "solicitando registro en nuestro servidor" + vbCrLf +
                                           "Informar también el número de serie", vbExclamation, "LLAVE VIRTUAL")
                                Case "DE"
                                    MsgBox("Es ist kein CPF, CNPJ oder NIF registriert!" & vbCrLf &
                                           "Senden Sie eine E-Mail an:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "und bitten Sie um die Registrierung auf unserem Server." & vbCrLf &
                                           "Geben Sie auch die Seriennummer an.", vbExclamation, "VIRTUELLER SCHLUESSEL")
                                Case "IT"
                                    MsgBox("Nessun CPF, CNPJ o NIF registrato!" + vbCrLf +
                                           "Invia una email a:" + vbCrLf +
                                           ">>> suporte@licencas.example <<<" + vbCrLf +
                                           "chiedendo la registrazione sul nostro server." + vbCrLf +
                                           "Indica anche il numero di serie.", vbExclamation, "CHIAVE VIRTUALE")
                            End Select
                        Else
                            Select Case XIDI
                                Case "BR"
                                    MsgBox("CPF / CNPJ / NIF =" + XCGC + " INVALIDO!", vbCritical, "CHAVE VIRTUAL")
                                Case "EN"
                                    MsgBox("KEY=" + XCGC + " INVALID!", vbCritical, "VIRTUAL KEY")
                                Case "FR"
                                    MsgBox("CLÉ=" + XCGC + " INVALIDE !", vbCritical, "CLÉ VIRTUELLE")
                                Case "ES"
                                    MsgBox("CLAVE =" + XCGC + "¡NO VÁLIDO!", vbCritical, "CLAVE VIRTUAL")
                                Case "DE"
                                    MsgBox("CPF / CNPJ / NIF =" + XCGC + " UNGUELTIG!", vbCritical, "VIRTUELLER SCHLUESSEL")
                                Case "IT"
                                    MsgBox("CPF / CNPJ / NIF =" + XCGC + " NON VALIDO!", vbCritical, "CHIAVE VIRTUALE")
                            End Select
                        End If
                        FLAGH = False
                    End If
                    ' All four checks must leave FLAGH True. Several failures can each show a
                    ' message before the single "not enabled" box.
                    If FLAGH = True Then
                        ' SUB_UPDCADASTRO runs only when a placeholder was replaced, and it
                        ' receives which of the two (document, email) needs updating.
                        If ncg Or nem Then
                            SUB_UPDCADASTRO(ncg, nem)
                        End If
                        Select Case XIDI
                            Case "BR"
                                MsgBox("SUCESSO PARA:" + vbCrLf + vbCrLf + ">>> " & VCLIENTE + " <<<", MsgBoxStyle.OkOnly, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("SUCCESSFUL FOR:" + vbCrLf + vbCrLf + ">>> " & VCLIENTE + " <<<", MsgBoxStyle.OkOnly, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("SUCCÈS POUR :" + vbCrLf + vbCrLf + ">>> " & VCLIENTE + " <<<", MsgBoxStyle.OkOnly, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("EXITOSO PARA:" + vbCrLf + vbCrLf + ">>>" & VCLIENTE + "<<<", MsgBoxStyle.OkOnly, "CLAVE VIRTUAL")
                            Case "DE"
                                MsgBox("ERFOLGREICH FUER:" + vbCrLf + vbCrLf + ">>> " & VCLIENTE + " <<<", MsgBoxStyle.OkOnly, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("RIUSCITO PER:" + vbCrLf + vbCrLf + ">>> " & VCLIENTE + " <<<", MsgBoxStyle.OkOnly, "CHIAVE VIRTUALE")
                        End Select
                        ' Closing here is the only successful exit. The V* values parsed above
                        ' stay in the shared variables after the form closes.
                        Me.Close()
                    Else
                        ' On failure most shared V* values are blanked, so later code reading them
                        ' does not see a rejected record.
                        FLAGH = False
                        Select Case XIDI
                            Case "BR"
                                MsgBox("NÃO HABILITADO!", vbCritical, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("NOT ENABLED!", vbCritical, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("NON ACTIVÉ !", vbCritical, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("¡NO HABILITADO!", vbCritical, "CLAVE VIRTUAL")
                            Case "DE"
                                MsgBox("NICHT AKTIVIERT!", vbCritical, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("NON ABILITATO!", vbCritical, "CHIAVE VIRTUALE")
                        End Select
                        VNSERIE0 = ""
                        VTIPO = ""
                        VVERSAO = ""
                        VCLIENTE = ""
                        VUF = ""
                        VCGC = ""
                        VEMAIL = ""
                        VSERIAL = ""
                        VVERANT = ""
                        VNN = ""
                        VPP = ""
                    End If
                ' Reached when the JSON object has no properties: the serial is unknown to the
                ' server.
                Case Else
                    FLAGH = False
                    Select Case XIDI
                        Case "BR"
                            MsgBox("NUMERO DE SERIE NÃO ENCONTRADO!", vbQuestion, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("SERIAL NUMBER NOT FOUND!", vbQuestion, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("NUMÉRO DE SÉRIE NON TROUVÉ !", vbQuestion, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("¡NÚMERO DE SERIE NO ENCONTRADO! ", vbQuestion, " CLAVE VIRTUAL ")
                        Case "DE"
                            MsgBox("SERIENNUMMER NICHT GEFUNDEN!", vbQuestion, "VIRTUELLER SCHLUESSEL")
                        Case "IT"
                            MsgBox("NUMERO DI SERIE NON TROVATO!", vbQuestion, "CHIAVE VIRTUALE")
                    End Select
                    VNSERIE = ""
                    VTIPO = ""
                    VVERSAO = ""
                    VCLIENTE = ""
                    VUF = ""
                    VCGC = ""
                    VEMAIL = ""
                    VSERIAL = ""
                    VVERANT = ""
                    VNN = ""
                    VPP = ""
                    ' XXNSERIE receives the typed serial before SUBCONREGISTROVA is called, which
                    ' reads it as shared state.
                    XXNSERIE = TXTNSE.Text
                    Call SUBCONREGISTROVA()
            End Select
        Else
            ' With no JSON the form closes without further messages, because SUB_JSON already
            ' reported the connection failure.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Starts an external executable with the "runas" verb, which asks Windows for elevation, then
    ''' blocks the UI thread until that process exits.
    ''' </summary>
    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click
        Dim psi As New System.Diagnostics.ProcessStartInfo("APISOLICITACHAVE.EXE")
        psi.Verb = "runas"
        psi.CreateNoWindow = True
        Dim pro As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
        pro.WaitForExit()
    End Sub
    Private Sub SUB_JSON()
        Dim msgerro As String
        Try
            ' This local JSURL shadows the shared one used in BTHABILITAR_Click, so the record URL
            ' does not overwrite it.
            Dim JSURL As String
            JSURL = "https://licencas.example/apiconregistro/" + TXTNSE.Text
            SET_TLS()
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(JSURL)
            ' Waits up to 15 seconds, longer than the 10-second count request. The call is
            ' synchronous, so the form is frozen meanwhile.
            request.Timeout = 15000 '; // timeout 15 segundos
            Using resp As System.Net.HttpWebResponse = request.GetResponse()
                Using sr As New IO.StreamReader(resp.GetResponseStream())
                    ' The raw body is stored without trimming or validation, and SUBHABILITAR
                    ' parses it with JObject.Parse.
                    JSON = sr.ReadToEnd()
                End Using
            End Using
        Catch
            ' JSON is set to "" so that SUBHABILITAR takes its close-form path instead of parsing
            ' stale content from an earlier call.
            JSON = ""
            Select Case XIDI
                Case "BR"
                    ' Only the BR message promises another process. The other languages direct the
                    ' user to email support, and none of the branches starts anything here.
                    msgerro = "NÃO FOI POSSIVEL CONECTAR AO SERVIDOR" + vbCrLf +
                    "PARA REALIZAR A HABILITAÇÃO." + vbCrLf + vbCrLf +
                    "UM OUTRO PROCESSO SERÁ EXECUTADO" + vbCrLf +
                    "PARA TENTAR REALIZAR A HABILITAÇÃO" + vbCrLf + vbCrLf +
                    "CLIQUE EM >>> OK <<< PARA PROSSEGUIR"
                    MsgBox(msgerro, vbInformation, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Could not connect to the server." + vbCrLf +
                           "Request support by email: suporte@licencas.example", vbInformation, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Impossible de se connecter au serveur." + vbCrLf +
                           "Demandez de l'aide par e-mail : suporte@licencas.example", vbInformation, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("No se pudo conectar al servidor." + vbCrLf +
                           "Solicite soporte por email: suporte@licencas.example", vbInformation, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Verbindung zum Server nicht moeglich." + vbCrLf +
                           "Support per E-Mail anfordern: suporte@licencas.example", vbInformation, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Impossibile connettersi al server." + vbCrLf +
                           "Richiedere assistenza via email: suporte@licencas.example", vbInformation, "CHIAVE VIRTUALE")
            End Select
            ' The shared V* values are cleared so a failed fetch does not leave data from an
            ' earlier successful lookup.
            VNSERIE = ""
            VTIPO = ""
            VVERSAO = ""
            VCLIENTE = ""
            VUF = ""
            VCGC = ""
            VEMAIL = ""
            VSERIAL = ""
            VVERANT = ""
            VNN = ""
            VPP = ""
        End Try
    End Sub
End Class
