Option Compare Text
Imports System.Net
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports System.Threading
Imports System.Threading.Thread
Imports System.Diagnostics
Imports System.Net.Mime.MediaTypeNames
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.EditorInput
Imports Gssoft.Gscad.Runtime
''' <summary>
''' Collects a serial number, license type, email and CPF/CNPJ/NIF identifier in a dialog whose
''' labels follow XIDI, and activates a virtual key against an online licensing service. On load it
''' fills the boxes from values saved in the current user's registry under the stored device ID, and
''' sets the serial length from the version. The Enable click validates the input, asks the service
''' how many activations the serial and type already have, and applies a ceiling per type. Only if
''' that passes does SUBHABILITAR save the input and call SUB_JSON to fetch the registered record.
''' It then compares type, version, email and identifier with that record. Results move between
''' these steps through shared globals such as XIDI, XIVE, RETCOD, JSON and the X* and V* values.
''' </summary>
Public Class FormCHAVEVIRTUAL
    ''' <summary>
    ''' Overall result of comparing the typed data with the server record in SUBHABILITAR; it is
    ''' reset to False on each run and only a True value leads to the success message and closing
    ''' the form.
    ''' </summary>
    Private FLAGH As Boolean
    ''' <summary>
    ''' Activation-count gate for the current click: set True once the count request succeeds, then
    ''' cleared when the count for the chosen type exceeds its ceiling, which stops the flow before
    ''' SUBHABILITAR.
    ''' </summary>
    Private FLAGHAB As Boolean
    Private Sub FormCHAVEVIRTUAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim RKEY, SKEY As RegistryKey

        ' Option Compare Text makes these Case matches case-insensitive; any language code not
        ' listed leaves the designer texts in place.
        Select Case XIDI
            Case "BR"
                Me.Text = "HABILITAR CHAVE VIRTUAL (BR)"
                Me.Label1.Text = "NÚMERO DE  SERIE"
                Me.Label3.Text = "VERSÃO"
                Me.Label4.Text = "EMAIL"
                Me.Label5.Text = "CPF / CNPJ / NIF"
                Me.BTHABILITAR.Text = "HABILITAR"
                Me.BTSAIR.Text = "SAIR"
                Me.LBLAGUARDE.Text = "AGUARDE..."
            Case "EN"
                Me.Text = "ENABLE VIRTUAL KEY (EN)"
                Me.Label1.Text = "SERIAL NUMBER"
                Me.Label3.Text = "VERSION"
                Me.Label4.Text = "EMAIL"
                Me.Label5.Text = "KEY"
                Me.BTHABILITAR.Text = "ENABLE"
                Me.BTSAIR.Text = "GO OUT"
                Me.LBLAGUARDE.Text = "HOLD..."
            Case "FR"
                Me.Text = "ACTIVER LA CLÉ VIRTUELLE (FR)"
                Me.Label1.Text = "NUMÉRO DE SÉRIE"
                Me.Label3.Text = "VERSION"
                Me.Label4.Text = "E-MAIL"
                Me.Label5.Text = "CLÉ"
                Me.BTHABILITAR.Text = "ACTIVER"
                Me.BTSAIR.Text = "SORTIR"
                Me.LBLAGUARDE.Text = "TENIR..."
            Case "ES"
                Me.Text = "HABILITAR LLAVE VIRTUAL (ES)"
                Me.Label1.Text = "NUMERO DE SERIE"
                Me.Label3.Text = "VERSIÓN"
                Me.Label4.Text = "EMAIL"
                Me.Label5.Text = "CLAVE"
                Me.BTHABILITAR.Text = "PERMITIR"
                Me.BTSAIR.Text = "SALIR"
                Me.LBLAGUARDE.Text = "RETENER..."
        End Select

        ' CreateSubKey opens the key or creates it if absent, so reading the device ID never fails
        ' just because the key does not exist yet.
        RKEY = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        XIDEV = RKEY.GetValue("IDEV")             'RECUPERA O NUMERO DO ID
        RKEY.Close()

        ' The per-device subkey is named after XIDEV, so each device ID keeps its own saved
        ' serial, type, email and identifier; the "" defaults leave the boxes blank the first
        ' time.
        SKEY = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" + XIDEV)
        TXTNSE.Text = SKEY.GetValue("NSERIE", "")
        TXTTIPO.Text = SKEY.GetValue("NTIPO", "")
        ' The version box always shows the running version rather than a saved one, and
        ' SUBHABILITAR later compares this same XIVE value with the server's versao.
        TXTVERSAO.Text = XIVE
        TXTEMAIL.Text = SKEY.GetValue("NEMAIL", "")
        TXTCGC.Text = SKEY.GetValue("NCGC", "")
        SKEY.Close()

        Dim XVE As Integer
        ' Drops the first character of the version string and converts the rest to a number; for
        ' example "V16" gives 16, which is above 15, so the serial box accepts 7 characters, while
        ' "V15" gives 15 and allows 6.
        XVE = Mid(XIVE, 2)
        If XVE > 15 Then
            TXTNSE.MaxLength = 7
        Else
            TXTNSE.MaxLength = 6
        End If

        TXTNSE.Focus()
        ' INFORMAFW's result is appended to whichever localized title was set above.
        Me.Text = Me.Text + INFORMAFW()
    End Sub
    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub
    Private Sub TXTNSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTNSE.KeyPress
        ' Enter in each box moves focus to the next field, so the form can be filled from the
        ' keyboard alone.
        If e.KeyChar = ChrW(Keys.Enter) Then
            TXTTIPO.Focus()
        End If
    End Sub
    Private Sub TXTNSE_TextChanged(sender As Object, e As EventArgs) Handles TXTNSE.TextChanged
        ' Auto-advances once the serial reaches the length chosen in Load, for example after the
        ' 7th character when MaxLength is 7.
        If TXTNSE.TextLength.Equals(TXTNSE.MaxLength) Then
            TXTTIPO.Focus()
        End If
    End Sub
    Private Sub TXTTIPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTIPO.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            TXTEMAIL.Focus()
        End If
    End Sub
    Private Sub TXTTIPO_TextChanged(sender As Object, e As EventArgs) Handles TXTTIPO.TextChanged
        If TXTTIPO.TextLength.Equals(TXTTIPO.MaxLength) Then
            TXTEMAIL.Focus()
        End If
    End Sub
    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        Dim KEYMAIUS As Integer
        KEYMAIUS = Asc(UCase(Chr(KEYMAIUS)))
        If e.KeyChar = ChrW(Keys.Enter) Then
            BTHABILITAR.Focus()
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            TXTCGC.Focus()
        End If
    End Sub
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        ' Each typed character goes through SoNumeros; a 0 result marks the key as handled, so the
        ' character never reaches the box and the identifier can only hold digits and the allowed
        ' control keys.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Keyascii = CShort(SoNumeros(Keyascii))
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            BTHABILITAR.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns the key code unchanged when it is a digit and 0 otherwise, then restores backspace
    ''' (8), Enter (13) and space (32). For example 'A' (65) is not found in the digit list and
    ''' gives 0, while backspace first gives 0 and is then set back to 8 by the Select.
    ''' </summary>
    Function SoNumeros(ByVal Keyascii As Short) As Short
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
    Private Sub BTHABILITAR_Click(sender As Object, e As EventArgs) Handles BTHABILITAR.Click

        ' Rejects a serial whose characters 4 to 7 are all zeros; for example "ABC0000" is
        ' refused, while a serial shorter than 4 characters gives an empty Mid and passes this
        ' check.
        If Mid(TXTNSE.Text, 4, 4) = "0000" Then
            MsgBox("NUMERO DE SERIE INVALIDO!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
            TXTNSE.Focus()
            Exit Sub
        End If

        ' Because of Option Compare Text, a leading lower-case "t" matches too; a short serial
        ' that does not start with T is not caught here.
        If Len(TXTNSE.Text) < 6 And Mid(TXTNSE.Text, 1, 1) = "T" Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Numero de Serie!*****", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Serial Number!*****", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le numéro de série !*****", vbQuestion + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el número de serie! *****", vbQuestion + vbOKOnly, "CLAVE VIRTUAL")
                Case Else
            End Select
            TXTNSE.Focus()
            Exit Sub
        End If

        ' Type D is refused before any network call; with Option Compare Text a lower-case "d" is
        ' refused as well.
        If TXTTIPO.Text = "D" Then
            MsgBox("Licença TIPO = D não pode ser ativada por Chave Virtual, somente Pendrivelock!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
            TXTTIPO.Focus()
            Exit Sub
        End If

        If Len(TXTTIPO.Text) < 1 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Tipo!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Type!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le type !", vbQuestion + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("Enter Type!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                Case Else
            End Select
            TXTTIPO.Focus()
            Exit Sub
        End If

        ' These two checks only warn: the activation carries on after the message whatever the
        ' type and identifier lengths are.
        If Len(TXTCGC.Text) = 11 And TXTTIPO.Text = "B" Then
            MsgBox("Para CPF TIPO = A")
        End If

        ' The CNPJ warning is shown only when the first character of XIDS is T or M.
        If Mid(XIDS, 1, 1) = "T" Or Mid(XIDS, 1, 1) = "M" Then
            If Len(TXTCGC.Text) = 14 And TXTTIPO.Text = "A" Then
                MsgBox("Para CNPJ TIPO = B, C ou D")
            End If
        End If

        ' RETCOD is shared state and is reset first, so a failed request cannot leave the count
        ' from an earlier click in place.
        RETCOD = 0
        Dim CONTAGEMOK As Boolean = False
        Try
            ' The activation-count endpoint takes the serial followed by the type, for example
            ' serial "1234567" with type "A" ends the URL in "1234567A".
            JSURL = "https://licencas.example/apitotins/" + TXTNSE.Text + TXTTIPO.Text    '*** HABILITA
            Dim XJS As HttpWebRequest = TryCast(WebRequest.Create(JSURL), HttpWebRequest)
            XJS.Timeout = 10000
            Dim RESPXJS As HttpWebResponse = TryCast(XJS.GetResponse(), HttpWebResponse)
            Dim STREAMRET As Stream = RESPXJS.GetResponseStream()
            Dim OBJREADER As New StreamReader(STREAMRET)
            Dim XRESP As String = OBJREADER.ReadToEnd()
            OBJREADER.Close()
            RESPXJS.Close()
            ' RETORNO EM RETCOD
            RETCOD = CInt(XRESP)
            CONTAGEMOK = True
        Catch
        End Try

        ' Any failure to get a count ends the attempt here, before anything is written to the
        ' registry.
        If Not CONTAGEMOK Then
            Select Case XIDI
                Case "BR"
                    MsgBox("NÃO HABILITADO!", vbCritical + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("NOT ENABLED!", vbCritical + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("NON ACTIVÉ !", vbCritical + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡NO HABILITADO!", vbCritical + vbOKOnly, "CLAVE VIRTUAL")
            End Select
            Exit Sub
        End If

        FLAGHAB = True

        ' For type A, a count of 3 or 4 only shows the count and activation goes ahead; 5 or more
        ' also blocks it. For example, RETCOD = 4 shows the message and FLAGHAB stays True.
        If TXTTIPO.Text = "A" And RETCOD >= 3 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " + RETCOD.ToString + " << (MAXIMO=  3 )")
            If RETCOD > 4 Then FLAGHAB = False
        End If
        ' For type B the message appears from a count of 1 but activation is blocked only above 2.
        If TXTTIPO.Text = "B" And RETCOD >= 1 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " + RETCOD.ToString + " << (MAXIMO=  1 )")
            If RETCOD > 2 Then FLAGHAB = False
        End If
        ' For type C, reaching 10 both shows the message and blocks; types not handled here, other
        ' than the D refused earlier, have no ceiling.
        If TXTTIPO.Text = "C" And RETCOD >= 10 Then
            MsgBox(TXTNSE.Text + TXTTIPO.Text + " * HABILITAÇÕES DETECTADAS= >> " + RETCOD.ToString + " << (MAXIMO=  10 )")
            FLAGHAB = False
        End If
        If FLAGHAB = False Then
            Exit Sub
        End If

        SUBHABILITAR()
    End Sub
    Private Sub SUBHABILITAR()
        Dim SKEY As RegistryKey

        ' The email is checked before the identifier, so only the first missing field is reported
        ' and focused on each click.
        If Len(TXTEMAIL.Text) < 3 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Email!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Email!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez l'e-mail !", vbQuestion + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("Enter Email!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
            End Select
            TXTEMAIL.Focus()
            Exit Sub
        End If

        ' Trimming happens before the value is saved and before the comparison with the server
        ' email, so surrounding spaces cannot cause a mismatch.
        TXTEMAIL.Text = TXTEMAIL.Text.Trim

        If Len(TXTCGC.Text) < 9 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o CPF ou CNPJ ou NIF!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter KEY!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez la CLÉ !", vbQuestion + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Introduzca CLAVE!", vbQuestion + vbOKOnly, "CLAVE VIRTUAL")
            End Select
            TXTCGC.Focus()
            Exit Sub
        End If

        ' The typed values are saved before the server record is checked, so even a rejected
        ' attempt leaves them to prefill the boxes on the next Load.
        SKEY = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" + XIDEV, RegistryKeyPermissionCheck.ReadWriteSubTree)
        SKEY.SetValue("NSERIE", TXTNSE.Text)
        SKEY.SetValue("NTIPO", TXTTIPO.Text)
        SKEY.SetValue("NEMAIL", TXTEMAIL.Text)
        SKEY.SetValue("NCGC", TXTCGC.Text)
        SKEY.Close()

        LBLAGUARDE.Visible = True

        ' SUB_JSON and the checks below read these globals rather than the text boxes.
        XNSERIE = TXTNSE.Text                 ' VARIAVEIS GLOBAIS 
        XTIPO = TXTTIPO.Text
        XVERSAO = XIVE
        XEMAIL = TXTEMAIL.Text
        XCGC = TXTCGC.Text

        ' SUB_JSON leaves the raw response in JSON on success and "" on any failure; the messages
        ' for a failure are shown there.
        SUB_JSON()

        LBLAGUARDE.Visible = False

        FLAGH = False

        ' An empty JSON means the lookup failed, and the Else branch at the end then just closes
        ' the form.
        If Len(JSON) > 0 Then ' INICIO TESTE DE EXISTENCIA DO SERIAL
            Dim JSON0 As JObject = JObject.Parse(JSON)
            Dim JSONCant = JSON0.Count
            ' An empty object {} is treated as an unknown serial; any property at all leads to the
            ' field-by-field checks below.
            If JSONCant > 0 Then   ' SE PASSAR FLAGH = TRUE
                FLAGH = True
                VNSERIE = JSON0("nserie").ToString
                VTIPO = JSON0("tipo").ToString
                ' The combined serial plus type, for example "1234567" and "A" giving "1234567A",
                ' has the same shape as the key used in the count URL.
                VNSERIE0 = VNSERIE + VTIPO
                VVERSAO = JSON0("versao").ToString
                VCLIENTE = JSON0("cliente").ToString.Trim
                VCIDADE = JSON0("cidade").ToString
                VUF = JSON0("uf").ToString
                ' The identifier is passed through SomenteNumeros before it is compared with the
                ' digits typed into TXTCGC.
                VCGC = SomenteNumeros(JSON0("cgc").ToString)
                VEMAIL = JSON0("email").ToString
                VSERIAL = JSON0("serial").ToString
                VNSEANT = JSON0("nseant").ToString
                VVERANT = JSON0("verant").ToString
                ' The JObject indexer returns Nothing for a missing key, so this guard turns an
                ' absent nndata into "" instead of calling ToString on Nothing.
                VNDATA = If(JSON0("nndata") Is Nothing, "", JSON0("nndata").ToString)
                VNN = JSON0("nn").ToString
                VPP = JSON0("pp").ToString

                ' Each check below shows its own message and clears FLAGH without stopping, so a
                ' user can see several mismatches in one attempt; Option Compare Text makes all
                ' these comparisons case-insensitive.
                If XTIPO = VTIPO Then
                Else
                    Select Case XIDI
                        Case "BR"
                            MsgBox("TIPO=" + XTIPO + vbCrLf + vbCrLf + "*** INVALIDO ***", vbExclamation + vbOKOnly, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("TYPE=" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("TYPE=" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation + vbOKOnly, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("TYPE =" + XTIPO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                    End Select

                    FLAGH = False
                End If
                If XVERSAO = VVERSAO Then
                Else
                    Select Case XIDI
                        Case "BR"
                            MsgBox("VERSÃO=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALIDO ***", vbExclamation + vbOKOnly, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("VERSION=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("VERSION=" + XVERSAO + vbCrLf + vbCrLf + "*** INVALIDE ***", vbExclamation + vbOKOnly, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("VERSION =" + XVERSAO + vbCrLf + vbCrLf + "*** INVALID ***", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                    End Select

                    FLAGH = False
                End If

                If XEMAIL = VEMAIL Then
                Else

                    ' A server email of "X" gets a message asking the user to have an email
                    ' registered, instead of the invalid-email message; both paths still fail the
                    ' check.
                    If VEMAIL = "X" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há Email cadastrado!" + vbCrLf + "Envie email para:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "solicitando o cadastro em nosso servidor" + vbCrLf + "Informe tambem o número de série.", vbExclamation + vbOKOnly, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no Email registered!" + vbCrLf + "Send email to:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "requesting registration on our server" + vbCrLf + "Also inform the serial number.", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("Il n'y a pas d'email enregistré !" + vbCrLf + "Envoyer un e-mail à :" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "demande d'enregistrement sur notre serveur" + vbCrLf + "Informez également le numéro de série.", vbExclamation + vbOKOnly, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("¡No hay ningún correo electrónico registrado!" + vbCrLf + "Enviar correo electrónico a:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "solicitando registro en nuestro servidor" + vbCrLf + "Informar también el número de serie", vbExclamation + vbOKOnly, "LLAVE VIRTUAL")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALIDO ***", vbCritical + vbOKOnly, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical + vbOKOnly, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("EMAIL=" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical + vbOKOnly, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("EMAIL =" + XEMAIL + vbCrLf + vbCrLf + "*** INVALID ***", vbCritical + vbOKOnly, "VIRTUAL KEY")
                        End Select
                    End If
                    FLAGH = False
                End If
                ' When the server identifier is either of these two all-nines values, the typed
                ' identifier is copied into it, so the comparison below always passes for such
                ' records.
                If VCGC = "99999999999" Or VCGC = "99999999999999" Then VCGC = XCGC
                If XCGC = VCGC Then
                Else
                    ' An empty server identifier gets the message asking for registration, any
                    ' other mismatch gets the invalid-identifier message; both fail the check.
                    If VCGC = "" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há CPF ou CNPJ ou NIF cadastrado!" + vbCrLf + "Envie email para:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "solicitando o cadastro em nosso servidor" + vbCrLf + "Informe tambem o número de série.", vbExclamation + vbOKOnly, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no KEY registered!" + vbCrLf + "Send email to:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "requesting registration on our server" + vbCrLf + "Also inform the serial number.", vbExclamation + vbOKOnly, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("Il n'y a pas de CLÉ enregistrée !" + vbCrLf + "Envoyer un e-mail à :" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "demande d'enregistrement sur notre serveur" + vbCrLf + "Informez également le numéro de série.", vbExclamation + vbOKOnly, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("¡No hay ninguna LLAVE registrada!" + vbCrLf + "Enviar correo electrónico a:" + vbCrLf + ">>> contato@suporte.example <<<" + vbCrLf + "solicitando registro en nuestro servidor" + vbCrLf + "Informar también el número de serie", vbExclamation + vbOKOnly, "LLAVE VIRTUAL")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("CPF / CNPJ / NIF =" + XCGC + " INVALIDO!", vbCritical + vbOKOnly, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("KEY=" + XCGC + " INVALID!", vbCritical + vbOKOnly, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("CLÉ=" + XCGC + " INVALIDE !", vbCritical + vbOKOnly, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("CLAVE =" + XCGC + "¡NO VÁLIDO!", vbCritical + vbOKOnly, "CLAVE VIRTUAL")
                        End Select
                    End If
                    FLAGH = False
                End If

                ' Only when every check kept FLAGH True is the client name shown and the form
                ' closed; the V* globals then keep the server record.
                If FLAGH = True Then
                    Select Case XIDI
                        Case "BR"
                            MsgBox("SUCESSO PARA:" + vbCrLf + vbCrLf + ">>> " + VCLIENTE + " <<<", vbOKOnly + vbApplicationModal, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("SUCCESSFUL FOR:" + vbCrLf + vbCrLf + ">>> " + VCLIENTE + " <<<", vbOKOnly + vbApplicationModal, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("SUCCÈS POUR :" + vbCrLf + vbCrLf + ">>> " + VCLIENTE + " <<<", vbOKOnly + vbApplicationModal, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("EXITOSO PARA:" + vbCrLf + vbCrLf + ">>>" + VCLIENTE + "<<<", vbOKOnly + vbApplicationModal, "CLAVE VIRTUAL")
                    End Select
                    Me.Close()
                Else
                    FLAGH = False
                    Select Case XIDI
                        Case "BR"
                            MsgBox("NÃO HABILITADO!", vbCritical + vbOKOnly, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("NOT ENABLED!", vbCritical + vbOKOnly, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("NON ACTIVÉ !", vbCritical + vbOKOnly, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("¡NO HABILITADO!", vbCritical + vbOKOnly, "CLAVE VIRTUAL")
                    End Select

                    ' On a failed check the shared record values are cleared.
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
            Else            ' SE A CONDICAO "If JSONCant > 0" NAO FOI ATENDIDA
                ' Unknown serial: the shared record values are cleared and the typed serial is put
                ' in XXNSERIE just before SUBCONREGISTROVA runs.
                FLAGH = False
                Select Case XIDI
                    Case "BR"
                        MsgBox("NUMERO DE SERIE NÃO ENCONTRADO!", vbQuestion + vbOKOnly, "CHAVE VIRTUAL")
                    Case "EN"
                        MsgBox("SERIAL NUMBER NOT FOUND!", vbQuestion + vbOKOnly, "VIRTUAL KEY")
                    Case "FR"
                        MsgBox("NUMÉRO DE SÉRIE NON TROUVÉ !", vbQuestion + vbOKOnly, "CLÉ VIRTUELLE")
                    Case "ES"
                        MsgBox("¡NÚMERO DE SERIE NO ENCONTRADO! ", vbQuestion + vbOKOnly, " CLAVE VIRTUAL ")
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
        ' ELSE DA CONDICAO "if Len(JSON) > 0"
        Else
            ' The lookup failed, so the form closes; SUB_JSON has already shown a message and
            ' cleared the record values.
            Me.Close()
        End If
    End Sub

    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click

        Dim XT As New ProcessStartInfo

        ' The "runas" verb starts the external program with an elevation request, and WaitForExit
        ' blocks this form until that program ends.
        XT = New ProcessStartInfo("APISOLICITACHAVE.EXE")
        XT.Verb = "runas"
        XT.CreateNoWindow = True
        Process.Start(XT).WaitForExit()

    End Sub

    ''' <summary>
    ''' Fetches the full registration record for the typed serial into the shared JSON string; on
    ''' any failure it sets JSON to "", shows a message and clears the V* record values, which
    ''' SUBHABILITAR reads as a failed lookup.
    ''' </summary>
    Private Sub SUB_JSON()

        Dim Acaddoc As Gssoft.Gscad.ApplicationServices.Document = Gssoft.Gscad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim Aceddoc As Gssoft.Gscad.EditorInput.Editor = Acaddoc.Editor
        Dim XMSE As String

        Try
            Dim XJS As HttpWebRequest
            ' This local JSURL hides the shared one, so the URL kept from the count request in
            ' BTHABILITAR_Click is not overwritten here.
            Dim JSURL As String

            ' Unlike the count request, the lookup URL uses the serial alone, without the type.
            JSURL = "https://licencas.example/apiconregistro/" + TXTNSE.Text    'CONSULTA TOTALMENTE  *** CONSULTA
            XJS = DirectCast(WebRequest.Create(JSURL), HttpWebRequest)
            ' The lookup is allowed 15 seconds, compared with 10 seconds for the count request.
            XJS.Timeout = 15000
            Dim RESPXJS As HttpWebResponse = DirectCast(XJS.GetResponse(), HttpWebResponse)
            Dim STREAMRET As Stream = RESPXJS.GetResponseStream()
            Dim OBJREADER As New StreamReader(STREAMRET)
            Dim XRESP = OBJREADER.ReadToEnd()
            JSON = XRESP
            OBJREADER.Close()
            RESPXJS.Close()
        Catch
            ' Clearing JSON is what makes SUBHABILITAR take its close-the-form branch after this
            ' failure.
            JSON = ""

            Select Case XIDI
                Case "BR"
                    XMSE = "NÃO FOI POSSIVEL CONECTAR AO SERVIDOR" + vbCrLf +
                                "PARA REALIZAR A HABILITAÇÃO." + vbCrLf + vbCrLf +
                                "UM OUTRO PROCESSO SERÁ EXECUTADO" + vbCrLf +
                                "PARA TENTAR REALIZAR A HABILITAÇÃO" + vbCrLf + vbCrLf +
                                "CLIQUE EM >>> OK <<< PARA PROSSEGUIR"
                    MsgBox(XMSE, vbInformation + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    ' For EN, FR and ES the same Portuguese message with a support contact is
                    ' shown, instead of the BR text about another process.
                    MsgBox("Não foi possivel conectar ao servidor." + vbCrLf +
                               "Solicite suporte pelo email: contato@suporte.example", vbInformation + vbOKOnly, "CHAVE VIRTUAL")
                Case "FR"
                    MsgBox("Não foi possivel conectar ao servidor." + vbCrLf +
                               "Solicite suporte pelo email: contato@suporte.example", vbInformation + vbOKOnly, "CHAVE VIRTUAL")
                Case "ES"
                    MsgBox("Não foi possivel conectar ao servidor." + vbCrLf +
                              "Solicite suporte pelo email: contato@suporte.example", vbInformation + vbOKOnly, "CHAVE VIRTUAL")
            End Select

            ' The cleared record values match those cleared on the failure paths in SUBHABILITAR,
            ' so no earlier record stays visible after a failed lookup.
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
