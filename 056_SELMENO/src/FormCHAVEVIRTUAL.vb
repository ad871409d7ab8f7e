Option Compare Text
Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports Newtonsoft.Json.Linq

''' <summary>
''' Activates a product license by checking a serial number, type, email and tax ID that the user
''' types against a remote licensing server. On load the captions are localized from XIDI, and the
''' fields are pre-filled from per-user registry values saved by an earlier attempt. The key
''' handlers move focus from field to field. The activate button validates the entries and asks one
''' endpoint how many activations already exist for serial plus type. If the count is within limits
''' it calls SUBHABILITAR, which saves the entries, fetches the server record through SUB_JSON into
''' the shared JSON variable and compares it field by field. A full match leaves the module-level V*
''' values filled and closes the form; otherwise they are cleared and the form stays open.
''' </summary>
Public Class FormCHAVEVIRTUAL
    ''' <summary>
    ''' Set only in SUBHABILITAR. It becomes True when the server returns a non-empty record, and
    ''' any mismatching check then clears it. The success message and closing the form happen only
    ''' if it is still True after every check.
    ''' </summary>
    Dim FLAGH As Boolean
    ''' <summary>
    ''' Gate computed in BTHABILITAR_Click from the activation count returned by the server;
    ''' SUBHABILITAR is called only while it stays True.
    ''' </summary>
    Dim FLAGHAB As Boolean


    ''' <summary>
    ''' Captions follow XIDI, and any code other than the six listed leaves the designer texts in
    ''' place. The text boxes are then filled from the registry values that SUBHABILITAR writes on
    ''' each attempt, so a retry starts with the previous entries.
    ''' </summary>
    Private Sub FormCHAVEVIRTUAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim XRegistro As RegistryKey
        Select Case XIDI
            Case "BR"
                Me.Text = "HABILITAR CHAVE VIRTUAL (BR)"
                Label1.Text = "NÚMERO DE  SERIE"
                Label3.Text = "VERSÃO"
                Label4.Text = "EMAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "HABILITAR"
                BTSAIR.Text = "SAIR"
                LBLAGUARDE.Text = "AGUARDE..."
            Case "EN"
                Me.Text = "ENABLE VIRTUAL KEY (EN)"
                Label1.Text = "SERIAL NUMBER"
                Label3.Text = "VERSION"
                Label4.Text = "EMAIL"
                Label5.Text = "KEY"
                BTHABILITAR.Text = "ENABLE"
                BTSAIR.Text = "GO OUT"
                LBLAGUARDE.Text = "HOLD..."
            Case "FR"
                Me.Text = "ACTIVER LA CLÉ VIRTUELLE (FR)"
                Label1.Text = "NUMÉRO DE SÉRIE"
                Label3.Text = "VERSION"
                Label4.Text = "E-MAIL"
                Label5.Text = "CLÉ"
                BTHABILITAR.Text = "ACTIVER"
                BTSAIR.Text = "SORTIR"
                LBLAGUARDE.Text = "TENIR..."
            Case "ES"
                Me.Text = "HABILITAR LLAVE VIRTUAL (ES)"
                Label1.Text = "NUMERO DE SERIE"
                Label3.Text = "VERSIÓN"
                Label4.Text = "EMAIL"
                Label5.Text = "CLAVE"
                BTHABILITAR.Text = "PERMITIR"
                BTSAIR.Text = "SALIR"
                LBLAGUARDE.Text = "RETENER..."
            Case "DE"
                Me.Text = "VIRTUELLEN SCHLUESSEL AKTIVIEREN (DE)"
                Label1.Text = "SERIENNUMMER"
                Label3.Text = "VERSION"
                Label4.Text = "E-MAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "AKTIVIEREN"
                BTSAIR.Text = "BEENDEN"
                LBLAGUARDE.Text = "BITTE WARTEN..."
            Case "IT"
                Me.Text = "ABILITARE CHIAVE VIRTUALE (IT)"
                Label1.Text = "NUMERO DI SERIE"
                Label3.Text = "VERSIONE"
                Label4.Text = "EMAIL"
                Label5.Text = "CPF / CNPJ / NIF"
                BTHABILITAR.Text = "ABILITARE"
                BTSAIR.Text = "USCIRE"
                LBLAGUARDE.Text = "ATTENDERE..."
        End Select
        ' The IDEV value read here names the subkey used below and again in SUBHABILITAR.
        ' CreateSubKey opens the key or creates it empty, and GetValue returns Nothing when the
        ' value is absent.
        XRegistro = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = XRegistro.GetValue("IDEV")
        XRegistro.Close()
        Dim XRegistro2 As RegistryKey
        XRegistro2 = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        ' The "" defaults keep the boxes empty when a value has never been saved, instead of
        ' putting Nothing into Text.
        TXTNSE.Text = XRegistro2.GetValue("NSERIE", "")
        TXTTIPO.Text = XRegistro2.GetValue("NTIPO", "")
        TXTVERSAO.Text = XIVE
        TXTEMAIL.Text = XRegistro2.GetValue("NEMAIL", "")
        TXTCGC.Text = XRegistro2.GetValue("NCGC", "")
        XRegistro2.Close()
        Dim VEERCAD As Integer
        ' Mid(XIVE, 2) drops the first character, and the rest must convert to an integer or CInt
        ' throws and the load stops. Example: a version "V16" gives 16, which is above 15, so
        ' serials may have seven characters; "V15" gives 15 and limits them to six.
        VEERCAD = CInt(Mid(XIVE, 2))
        If VEERCAD > 15 Then
            TXTNSE.MaxLength = 7
        Else
            TXTNSE.MaxLength = 6
        End If
        TXTNSE.Focus()
        ' The INFORMAFW result is appended after the localized title, so it appears whatever
        ' language was chosen.
        Me.Text = Me.Text & INFORMAFW()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Close()
    End Sub

    ''' <summary>
    ''' Enter advances focus, and the KeyPress handlers below form the chain serial, type, email,
    ''' tax ID, then the activate button.
    ''' </summary>
    Private Sub TXTNSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTNSE.KeyPress
        If e.KeyChar = Chr(13) Then TXTTIPO.Focus()
    End Sub

    ''' <summary>
    ''' Auto-advances once the serial reaches the MaxLength set at load; with a limit of 7 the jump
    ''' happens on the seventh character. MaxLength also stops further typing, so equality is the
    ''' only length reached by typing.
    ''' </summary>
    Private Sub TXTNSE_TextChanged(sender As Object, e As EventArgs) Handles TXTNSE.TextChanged
        If TXTNSE.TextLength.Equals(TXTNSE.MaxLength) Then TXTTIPO.Focus()
    End Sub

    Private Sub TXTTIPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTIPO.KeyPress
        If e.KeyChar = Chr(13) Then TXTEMAIL.Focus()
    End Sub

    ''' <summary>
    ''' Same auto-advance for the type field, using whatever MaxLength that box carries.
    ''' </summary>
    Private Sub TXTTIPO_TextChanged(sender As Object, e As EventArgs) Handles TXTTIPO.TextChanged
        If TXTTIPO.TextLength.Equals(TXTTIPO.MaxLength) Then TXTEMAIL.Focus()
    End Sub

    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        If e.KeyChar = Chr(13) Then TXTCGC.Focus()
    End Sub

    ''' <summary>
    ''' SoNumeros turns any key other than a digit, backspace, Enter or space into 0, and Handled =
    ''' True then swallows it. Enter passes the filter, so the check below can still move focus to
    ''' the activate button.
    ''' </summary>
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        Dim KEYASCII As Short = Asc(e.KeyChar)
        KEYASCII = SoNumeros(KEYASCII)
        If KEYASCII = 0 Then e.Handled = True
        If e.KeyChar = Chr(13) Then BTHABILITAR.Focus()
    End Sub

    ''' <summary>
    ''' Returns the key code unchanged for a digit, backspace (8), Enter (13) or space (32), and 0
    ''' otherwise, so callers only test for 0. Example: '7' (55) is found in the digit string and
    ''' returns 55, while 'a' (97) returns 0. Space (32) is not in the digit string, so the If gives
    ''' 0, but the Select then restores 32.
    ''' </summary>
    Function SoNumeros(Keyascii As Short) As Short
        If InStr("1234567890", Chr(Keyascii), CompareMethod.Text) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii

            Case 8
                SoNumeros = Keyascii
            Case 13
                SoNumeros = Keyascii
            Case 32
                SoNumeros = Keyascii
        End Select
    End Function

    ''' <summary>
    ''' Option Compare Text makes every string comparison in this class case-insensitive, so a
    ''' lowercase "t", "m" or "d" typed by the user matches the checks below the same as uppercase.
    ''' </summary>
    Private Sub BTHABILITAR_Click(sender As Object, e As EventArgs) Handles BTHABILITAR.Click
        ' Assigned before any validation, so VSAIR holds this value even when an early check
        ' exits.
        VSAIR = "TENTOU"
        ' Mid(…, 4, 4) takes characters 4 to 7. "T120000" yields "0000" and is rejected, while
        ' "T120001" yields "0001" and passes. Serials shorter than seven characters return fewer
        ' than four characters and can never match.
        If Mid(TXTNSE.Text, 4, 4) = "0000" Then
            MsgBox("NUMERO DE SERIE INVALIDO!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTNSE.Focus()
            Exit Sub
        End If
        ' The length prompt applies only to serials beginning with T or M. For example "T123"
        ' stops here, while "X123" goes on to the next checks.
        If Len(TXTNSE.Text) < 6 And (Mid(TXTNSE.Text, 1, 1) = "T" Or Mid(TXTNSE.Text, 1, 1) = "M") Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Numero de Serie!*****", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Serial Number!*****", MsgBoxStyle.Question, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le numéro de série !*****", MsgBoxStyle.Question, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el número de serie! *****", MsgBoxStyle.Question, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte die Seriennummer eingeben!*****", MsgBoxStyle.Question, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire il numero di serie!*****", MsgBoxStyle.Question, "CHIAVE VIRTUALE")
            End Select
            TXTNSE.Focus()
            Exit Sub
        End If
        ' Type D is refused before any network request is made.
        If TXTTIPO.Text = "D" Then
            MsgBox("Licença TIPO = D não pode ser ativada por Chave Virtual, somente Pendrivelock!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTTIPO.Focus()
            Exit Sub
        End If
        ' Only an empty type stops here; no other value is checked against a list at this point.
        If Len(TXTTIPO.Text) < 1 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Tipo!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Type!", MsgBoxStyle.Question, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le type !", MsgBoxStyle.Question, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el Tipo!", MsgBoxStyle.Question, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte den Typ eingeben!", MsgBoxStyle.Question, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire il Tipo!", MsgBoxStyle.Question, "CHIAVE VIRTUALE")
            End Select
            TXTTIPO.Focus()
            Exit Sub
        End If
        ' Both checks only warn, and execution continues with the type as entered. The warnings
        ' are an 11-digit ID with type B, and a 14-digit ID with type A, the latter only when XIDS
        ' starts with T or M.
        If Len(TXTCGC.Text) = 11 And TXTTIPO.Text = "B" Then MsgBox("Para CPF TIPO = A", MsgBoxStyle.ApplicationModal)
        If Mid(XIDS, 1, 1) = "T" Or Mid(XIDS, 1, 1) = "M" Then
            If Len(TXTCGC.Text) = 14 And TXTTIPO.Text = "A" Then MsgBox("Para CNPJ TIPO = B, C ou D", MsgBoxStyle.ApplicationModal)
        End If
        ' Reset so that a count from an earlier click cannot carry over when this request fails
        ' before TryParse.
        RETCOD = 0
        Try
            ' Serial and type are appended to the path with no separator, so "T1234" with type "A"
            ' requests the resource "T1234A".
            JSURL = "https://servidor-licencas.example/apitotins/" & TXTNSE.Text & TXTTIPO.Text
            SET_TLS()
            Dim Harequest As HttpWebRequest = TryCast(WebRequest.Create(JSURL), HttpWebRequest)
            ' A 10-second timeout raises an exception, which ends in the Catch below.
            Harequest.Timeout = 10000
            Dim Hajson As String = ""
            Using Haresponse As HttpWebResponse = TryCast(Harequest.GetResponse(), HttpWebResponse)
                Using HareaderStream As StreamReader = New StreamReader(Haresponse.GetResponseStream())
                    Hajson = HareaderStream.ReadToEnd().Trim()
                End Using
            End Using
            ' The trimmed body must be a plain integer; an empty body or any other text counts as
            ' 0.
            If Integer.TryParse(Hajson, RETCOD) = False Then RETCOD = 0
        Catch
            RETCOD = 0
        End Try
        ' Limits as coded: type A with 0–2 is silent, 3–4 warns but proceeds, and 5 or more is
        ' blocked. Type B with 0 is silent, 1–2 warns, and 3 or more is blocked. Type C below 10
        ' is silent, while 10 or more warns and is blocked. Other types get no count check here.
        FLAGHAB = True
        If TXTTIPO.Text = "A" And RETCOD >= 3 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  3 )", MsgBoxStyle.ApplicationModal)
            If RETCOD > 4 Then FLAGHAB = False
        End If
        If TXTTIPO.Text = "B" And RETCOD >= 1 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  1 )", MsgBoxStyle.ApplicationModal)
            If RETCOD > 2 Then FLAGHAB = False
        End If
        If TXTTIPO.Text = "C" And RETCOD >= 10 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  10 )", MsgBoxStyle.ApplicationModal)
            FLAGHAB = False
        End If
        If FLAGHAB Then SUBHABILITAR()
    End Sub
    ''' <summary>
    ''' Second stage: validates email and tax ID, saves all entries, fetches the server record, and
    ''' compares type, version, email and tax ID with what was entered.
    ''' </summary>
    Private Sub SUBHABILITAR()
        Dim VATMUDOU2 As Boolean = False
        Dim VATMUDOU As Boolean = False
        ' The email must have at least 3 characters; this is checked only now, after the
        ' activation-count request has already been made.
        If Len(TXTEMAIL.Text) < 3 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Email!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Email!", MsgBoxStyle.Question, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez l'e-mail !", MsgBoxStyle.Question, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el Email!", MsgBoxStyle.Question, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte die E-Mail eingeben!", MsgBoxStyle.Question, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire l'Email!", MsgBoxStyle.Question, "CHIAVE VIRTUALE")
            End Select
            TXTEMAIL.Focus()
            Exit Sub
        End If
        ' Trimmed and lowercased before saving, matching how the server email is normalized
        ' further down, so only the text itself has to agree.
        TXTEMAIL.Text = LCase(TXTEMAIL.Text.Trim)
        ' At least 9 characters are required. The 11- and 14-digit cases earlier in the click
        ' handler only warned.
        If Len(TXTCGC.Text) < 9 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o CPF ou CNPJ ou NIF!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter KEY!", MsgBoxStyle.Question, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez la CLÉ !", MsgBoxStyle.Question, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Introduzca CLAVE!", MsgBoxStyle.Question, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Bitte CPF, CNPJ oder NIF eingeben!", MsgBoxStyle.Question, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Inserire CPF, CNPJ o NIF!", MsgBoxStyle.Question, "CHIAVE VIRTUALE")
            End Select
            TXTCGC.Focus()
            Exit Sub
        End If
        Dim XRegistro2 As RegistryKey
        ' The entries are saved before the server is consulted, so the next load shows them again
        ' even when this activation fails.
        XRegistro2 = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV, RegistryKeyPermissionCheck.ReadWriteSubTree)
        XRegistro2.SetValue("NSERIE", TXTNSE.Text)
        XRegistro2.SetValue("NTIPO", TXTTIPO.Text)
        XRegistro2.SetValue("NEMAIL", TXTEMAIL.Text)
        XRegistro2.SetValue("NCGC", TXTCGC.Text)
        XRegistro2.Close()
        LBLAGUARDE.Visible = True
        ' The comparisons below use these shared X* copies rather than the text boxes.
        XNSERIE = TXTNSE.Text
        XTIPO = TXTTIPO.Text
        XVERSAO = XIVE
        XEMAIL = TXTEMAIL.Text
        XCGC = TXTCGC.Text
        ' SUB_JSON blocks until it gets a response or times out after 15 seconds. On failure it
        ' shows its own message and leaves JSON empty.
        SUB_JSON()
        LBLAGUARDE.Visible = False
        FLAGH = False
        ' An empty JSON, from a failed request or an empty body, takes the final Else and closes
        ' the form without a further message.
        If Len(JSON) > 0 Then
            ' The response must parse as a JSON object; other text makes JObject.Parse throw here,
            ' since no handler surrounds it.
            Dim response As JObject = JObject.Parse(JSON)
            ' An empty object means the serial was not found and leads to the not-found branch.
            If response.Count > 0 Then
                FLAGH = True
                ' Every key read here with ToString must exist in the object, because a missing
                ' key yields Nothing and ToString throws. Only nndata is allowed to be absent, and
                ' it becomes "" in that case.
                VNSERIE = response("nserie").ToString
                VTIPO = response("tipo").ToString
                VNSERIE0 = VNSERIE & VTIPO
                VVERSAO = response("versao").ToString
                VCLIENTE = response("cliente").ToString.Trim
                VCIDADE = response("cidade").ToString
                VUF = response("uf").ToString
                ' The server tax ID passes through SomenteNumeros before it is compared with the
                ' entered value.
                VCGC = SomenteNumeros(response("cgc").ToString)
                VEMAIL = LCase(response("email").ToString.Trim)
                VSERIAL = response("serial").ToString
                VNSEANT = response("nseant").ToString
                VVERANT = response("verant").ToString
                VNDATA = If(response("nndata") Is Nothing, "", response("nndata").ToString)
                VNN = response("nn").ToString
                VPP = response("pp").ToString
                ' Each check below runs on its own and only clears FLAGH. A record that differs in
                ' several fields therefore shows one message per mismatch before the final "not
                ' enabled" message.
                If XTIPO <> VTIPO Then
                    Select Case XIDI
                        Case "BR"
                            MsgBox("TIPO=" & XTIPO & vbCrLf & vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("TYPE=" & XTIPO & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("TYPE=" & XTIPO & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Exclamation, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("TYPE =" & XTIPO & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                        Case "DE"
                            MsgBox("TYP=" & XTIPO & vbCrLf & vbCrLf & "*** UNGUELTIG ***", MsgBoxStyle.Exclamation, "VIRTUELLER SCHLUESSEL")
                        Case "IT"
                            MsgBox("TIPO=" & XTIPO & vbCrLf & vbCrLf & "*** NON VALIDO ***", MsgBoxStyle.Exclamation, "CHIAVE VIRTUALE")
                    End Select
                    FLAGH = False
                End If
                ' XVERSAO comes from XIVE, so the version stored on the server must equal the
                ' running version string, ignoring case.
                If XVERSAO <> VVERSAO Then
                    Select Case XIDI
                        Case "BR"
                            MsgBox("VERSÃO=" & XVERSAO & vbCrLf & vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("VERSION=" & XVERSAO & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("VERSION=" & XVERSAO & vbCrLf & vbCrLf & "*** INVALIDE ***", MsgBoxStyle.Exclamation, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("VERSION =" & XVERSAO & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                        Case "DE"
                            MsgBox("VERSION=" & XVERSAO & vbCrLf & vbCrLf & "*** UNGUELTIG ***", MsgBoxStyle.Exclamation, "VIRTUELLER SCHLUESSEL")
                        Case "IT"
                            MsgBox("VERSIONE=" & XVERSAO & vbCrLf & vbCrLf & "*** NON VALIDO ***", MsgBoxStyle.Exclamation, "CHIAVE VIRTUALE")
                    End Select
                    FLAGH = False
                End If
                ' When the server email equals the support address used in these messages, it is
                ' treated as unset. The entered email is adopted so the comparison passes, and
                ' VATMUDOU2 marks it for the update call on success.
                If VEMAIL = "contato@suporte-licencas.example" Then
                    VATMUDOU2 = True
                    VEMAIL = XEMAIL
                End If
                If XEMAIL <> VEMAIL Then
                    ' A server email of "x" gets the "no email registered" message; any other
                    ' difference is reported as an invalid email. Both cases clear FLAGH.
                    If VEMAIL = "x" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há Email cadastrado!" & vbCrLf & "Envie email para:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "solicitando o cadastro em nosso servidor" & vbCrLf & "Informe tambem o número de série.", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no Email registered!" & vbCrLf & "Send email to:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "requesting registration on our server" & vbCrLf & "Also inform the serial number.", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("Il n'y a pas d'email enregistré !" & vbCrLf & "Envoyer un e-mail à :" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "demande d'enregistrement sur notre serveur" & vbCrLf & "Informez également le numéro de série.", MsgBoxStyle.Exclamation, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("¡No hay ningún correo electrónico registrado!" & vbCrLf & "Enviar correo electrónico a:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "solicitando registro en nuestro servidor" & vbCrLf & "Informar también el número de serie", MsgBoxStyle.Exclamation, "LLAVE VIRTUAL")
                            Case "DE"
                                MsgBox("Es ist keine E-Mail registriert!" & vbCrLf & "Senden Sie eine E-Mail an:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "und bitten Sie um die Registrierung auf unserem Server." & vbCrLf & "Geben Sie auch die Seriennummer an.", MsgBoxStyle.Exclamation, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("Nessuna email registrata!" & vbCrLf & "Invia una email a:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "chiedendo la registrazione sul nostro server." & vbCrLf & "Indica anche il numero di serie.", MsgBoxStyle.Exclamation, "CHIAVE VIRTUALE")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Critical, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Critical, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("EMAIL =" & XEMAIL & vbCrLf & vbCrLf & "*** INVALID ***", MsgBoxStyle.Critical, "VIRTUAL KEY")
                            Case "DE"
                                MsgBox("E-MAIL=" & XEMAIL & vbCrLf & vbCrLf & "*** UNGUELTIG ***", MsgBoxStyle.Critical, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf & "*** NON VALIDO ***", MsgBoxStyle.Critical, "CHIAVE VIRTUALE")
                        End Select
                    End If
                    FLAGH = False
                End If
                ' An all-nines tax ID of 11 or 14 digits is handled like the email placeholder: it
                ' is replaced with the entered ID, and VATMUDOU is set.
                If VCGC = "99999999999" Or VCGC = "99999999999999" Then
                    VATMUDOU = True
                    VCGC = XCGC
                End If
                If XCGC <> VCGC Then
                    ' An empty server ID gets the "none registered" message; any other difference
                    ' reports the entered ID as invalid.
                    If VCGC = "" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há CPF ou CNPJ ou NIF cadastrado!" & vbCrLf & "Envie email para:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "solicitando o cadastro em nosso servidor" & vbCrLf & "Informe tambem o número de série.", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no KEY registered!" & vbCrLf & "Send email to:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "requesting registration on our server" & vbCrLf & "Also inform the serial number.", MsgBoxStyle.Exclamation, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("Il n'y a pas de CLÉ enregistrée !" & vbCrLf & "Envoyer un e-mail à :" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "demande d'enregistrement sur notre serveur" & vbCrLf & "Informez également le numéro de série.", MsgBoxStyle.Exclamation, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("¡No hay ninguna LLAVE registrada!" & vbCrLf & "Enviar correo electrónico a:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "solicitando registro en nuestro servidor" & vbCrLf & "Informar también el número de serie", MsgBoxStyle.Exclamation, "LLAVE VIRTUAL")
                            Case "DE"
                                MsgBox("Es ist kein CPF, CNPJ oder NIF registriert!" & vbCrLf & "Senden Sie eine E-Mail an:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "und bitten Sie um die Registrierung auf unserem Server." & vbCrLf & "Geben Sie auch die Seriennummer an.", MsgBoxStyle.Exclamation, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("Nessun CPF, CNPJ o NIF registrato!" & vbCrLf & "Invia una email a:" & vbCrLf & ">>> contato@suporte-licencas.example <<<" & vbCrLf & "chiedendo la registrazione sul nostro server." & vbCrLf & "Indica anche il numero di serie.", MsgBoxStyle.Exclamation, "CHIAVE VIRTUALE")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("CPF / CNPJ / NIF =" & XCGC & " INVALIDO!", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("KEY=" & XCGC & " INVALID!", MsgBoxStyle.Critical, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("CLÉ=" & XCGC & " INVALIDE !", MsgBoxStyle.Critical, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("CLAVE =" & XCGC & "¡NO VÁLIDO!", MsgBoxStyle.Critical, "CLAVE VIRTUAL")
                            Case "DE"
                                MsgBox("CPF / CNPJ / NIF =" & XCGC & " UNGUELTIG!", MsgBoxStyle.Critical, "VIRTUELLER SCHLUESSEL")
                            Case "IT"
                                MsgBox("CPF / CNPJ / NIF =" & XCGC & " NON VALIDO!", MsgBoxStyle.Critical, "CHIAVE VIRTUALE")
                        End Select
                    End If
                    FLAGH = False
                End If
                ' SUB_UPDCADASTRO runs only when every check passed and at least one placeholder
                ' was replaced, receiving both flags so it can tell which one. The form then shows
                ' the client name and closes, leaving the V* values filled.
                If FLAGH Then
                    If VATMUDOU Or VATMUDOU2 Then SUB_UPDCADASTRO(VATMUDOU, VATMUDOU2)
                    Select Case XIDI
                        Case "BR"
                            MsgBox("SUCESSO PARA:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.ApplicationModal, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("SUCCESSFUL FOR:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.ApplicationModal, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("SUCCÈS POUR :" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.ApplicationModal, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("EXITOSO PARA:" & vbCrLf & vbCrLf & ">>>" & VCLIENTE & "<<<", MsgBoxStyle.ApplicationModal, "CLAVE VIRTUAL")
                        Case "DE"
                            MsgBox("ERFOLGREICH FUER:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.ApplicationModal, "VIRTUELLER SCHLUESSEL")
                        Case "IT"
                            MsgBox("RIUSCITO PER:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.ApplicationModal, "CHIAVE VIRTUALE")
                    End Select
                    Close()
                Else
                    ' On any mismatch the V* values are cleared, so other code does not see a
                    ' partly matching record; the form stays open for correction.
                    FLAGH = False
                    Select Case XIDI
                        Case "BR"
                            MsgBox("NÃO HABILITADO!", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("NOT ENABLED!", MsgBoxStyle.Critical, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("NON ACTIVÉ !", MsgBoxStyle.Critical, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("¡NO HABILITADO!", MsgBoxStyle.Critical, "CLAVE VIRTUAL")
                        Case "DE"
                            MsgBox("NICHT AKTIVIERT!", MsgBoxStyle.Critical, "VIRTUELLER SCHLUESSEL")
                        Case "IT"
                            MsgBox("NON ABILITATO!", MsgBoxStyle.Critical, "CHIAVE VIRTUALE")
                    End Select
                    VNSERIE = ""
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
            Else
                ' Not-found path: the V* values are cleared, XXNSERIE gets the typed serial, and
                ' SUBCONREGISTROVA is called; the form stays open.
                FLAGH = False
                Select Case XIDI
                    Case "BR"
                        MsgBox("NUMERO DE SERIE NÃO ENCONTRADO!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                    Case "EN"
                        MsgBox("SERIAL NUMBER NOT FOUND!", MsgBoxStyle.Question, "VIRTUAL KEY")
                    Case "FR"
                        MsgBox("NUMÉRO DE SÉRIE NON TROUVÉ !", MsgBoxStyle.Question, "CLÉ VIRTUELLE")
                    Case "ES"
                        MsgBox("¡NÚMERO DE SERIE NO ENCONTRADO! ", MsgBoxStyle.Question, " CLAVE VIRTUAL ")
                    Case "DE"
                        MsgBox("SERIENNUMMER NICHT GEFUNDEN!", MsgBoxStyle.Question, "VIRTUELLER SCHLUESSEL")
                    Case "IT"
                        MsgBox("NUMERO DI SERIE NON TROVATO!", MsgBoxStyle.Question, "CHIAVE VIRTUALE")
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
                XXNSERIE = TXTNSE.Text
                SUBCONREGISTROVA()
            End If
        Else
            ' Reached when JSON is empty. On a failed request SUB_JSON has already shown its
            ' message and cleared the V* values.
            Close()
        End If
    End Sub
    ''' <summary>
    ''' The "runas" verb asks Windows to start the program elevated, and WaitForExit keeps this form
    ''' blocked until that process ends.
    ''' </summary>
    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click
        Dim PSI As New ProcessStartInfo("APISOLICITACHAVE.EXE")
        PSI.Verb = "runas"
        PSI.CreateNoWindow = True
        Process.Start(PSI).WaitForExit()
    End Sub

    ''' <summary>
    ''' Fetches the record by serial alone, since the type is not part of this path, and stores the
    ''' raw text in the shared JSON variable.
    ''' </summary>
    Private Sub SUB_JSON()
        Dim STR As String
        Try
            Dim URLJSON As String = "https://servidor-licencas.example/apiconregistro/" & TXTNSE.Text
            SET_TLS()
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(URLJSON), HttpWebRequest)
            ' 15 seconds, longer than the 10 seconds used for the activation-count request.
            request.Timeout = 15000
            ' DirectCast and GetResponse can throw, but both are inside the Try, so every failure
            ' reaches the Catch.
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                Using reader As StreamReader = New StreamReader(response.GetResponseStream())
                    JSON = reader.ReadToEnd()
                End Using
            End Using
        Catch
            ' JSON is emptied so SUBHABILITAR takes its closing branch. The BR message says
            ' another process will try the activation; the other languages ask the user to contact
            ' support by email instead.
            JSON = ""
            Select Case XIDI
                Case "BR"
                    STR = "NÃO FOI POSSIVEL CONECTAR AO SERVIDOR" & vbCrLf &
                          "PARA REALIZAR A HABILITAÇÃO." & vbCrLf &
                          vbCrLf &
                          "UM OUTRO PROCESSO SERÁ EXECUTADO" & vbCrLf &
                          "PARA TENTAR REALIZAR A HABILITAÇÃO" & vbCrLf &
                          vbCrLf &
                          "CLIQUE EM >>> OK <<< PARA PROSSEGUIR"
                    MsgBox(STR, MsgBoxStyle.Information, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Could not connect to the server." & vbCrLf & "Request support by email: contato@suporte-licencas.example", MsgBoxStyle.Information, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Impossible de se connecter au serveur." & vbCrLf & "Demandez de l'aide par e-mail : contato@suporte-licencas.example", MsgBoxStyle.Information, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("No se pudo conectar al servidor." & vbCrLf & "Solicite soporte por email: contato@suporte-licencas.example", MsgBoxStyle.Information, "CLAVE VIRTUAL")
                Case "DE"
                    MsgBox("Verbindung zum Server nicht moeglich." & vbCrLf & "Support per E-Mail anfordern: contato@suporte-licencas.example", MsgBoxStyle.Information, "VIRTUELLER SCHLUESSEL")
                Case "IT"
                    MsgBox("Impossibile connettersi al server." & vbCrLf & "Richiedere assistenza via email: contato@suporte-licencas.example", MsgBoxStyle.Information, "CHIAVE VIRTUALE")
            End Select
            ' The V* values are cleared on failure, the same way as in SUBHABILITAR's failure
            ' branches, so no earlier record survives a failed fetch.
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
