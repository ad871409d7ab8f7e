Imports System.Net
Imports System.Threading
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Diagnostics

Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.EditorInput
Imports Gssoft.Gscad.Geometry
Imports Gssoft.Gscad.Runtime

''' <summary>
''' Collects a serial number, license type, email and tax id for a license activation, prefilled
''' from the current user's registry, and checks them against remote HTTP services before accepting
''' them. The load handler localizes the captions from XIDI, reads the stored values from a registry
''' subkey named by the IDEV value, and sets the serial length from the version. Enter keys and
''' full-length fields move focus along serial, type, email, tax id and then the enable button. The
''' enable click validates the input, fetches an activation count and, if the count is within the
''' limit, SUBHABILITAR writes the fields back to the registry, calls SUB_JSON for the registration
''' record and compares it field by field, leaving the shared V* values filled on success and
''' cleared on failure.
''' </summary>
Public Class FormCHAVEVIRTUAL
    ''' <summary>
    ''' FLAGHAB decides whether the enable click goes on to SUBHABILITAR after the count check.
    ''' FLAGH is set true once a non-empty record is parsed, and any field that fails to match
    ''' clears it.
    ''' </summary>
    Dim FLAGH, FLAGHAB As Boolean

    Private Sub FormCHAVEVIRTUAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim subKey As RegistryKey
        ' Only the four codes BR, EN, FR and ES are handled here and in every message below; any
        ' other XIDI value leaves the designer's captions and shows no message.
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
        End Select
        'Recupera dados da Licença 
        subKey = Registry.CurrentUser.CreateSubKey("Software\\VALNERO")
        ' The root subkey holds only the IDEV value; the license fields live in a child subkey
        ' named by it, so this read must come before the child is opened. CreateSubKey opens an
        ' existing key or creates it, so on a first run the key is empty and no error is raised.
        XIDEV = subKey.GetValue("IDEV")
        subKey.Close()
        subKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV)
        ' Missing values default to empty strings, so every box starts blank on a first run. Text
        ' is assigned while MaxLength still has its default, so TXTNSE_TextChanged does not move
        ' focus during load.
        TXTNSE.Text = subKey.GetValue("NSERIE", "")
        TXTTIPO.Text = subKey.GetValue("NTIPO", "")
        TXTVERSAO.Text = XIVE
        TXTEMAIL.Text = subKey.GetValue("NEMAIL", "")
        TXTCGC.Text = subKey.GetValue("NCGC", "")
        subKey.Close()

        Dim I As Integer

        ' Mid from position 2 drops the first character of XIVE, and the rest is converted
        ' implicitly to an integer. For example "V16" gives 16 and allows 7 serial characters,
        ' while "V15" gives 15 and allows 6.
        I = Mid(XIVE, 2)
        If I > 15 Then TXTNSE.MaxLength = 7 Else TXTNSE.MaxLength = 6

        TXTNSE.Focus()
        ' The string returned by INFORMAFW is appended after the localized title set above.
        Me.Text = Me.Text & INFORMAFW()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter in the serial box moves on to the type box; TXTNSE_TextChanged also does this once the
    ''' serial reaches full length.
    ''' </summary>
    Private Sub TXTNSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTNSE.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTTIPO.Focus()
        End If
    End Sub
    Private Sub TXTNSE_TextChanged(sender As Object, e As EventArgs) Handles TXTNSE.TextChanged
        ' Runs on every edit. As soon as the length equals the MaxLength set at load (6 or 7),
        ' focus jumps to the type box, so typing or pasting the last character advances without
        ' Enter.
        If TXTNSE.TextLength.Equals(TXTNSE.MaxLength) Then
            TXTTIPO.Focus()
        End If

    End Sub
    Private Sub TXTTIPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTIPO.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTEMAIL.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses whatever MaxLength the designer gave the type box, because load does not set it.
    ''' </summary>
    Private Sub TXTTIPO_TextChanged(sender As Object, e As EventArgs) Handles TXTTIPO.TextChanged
        If TXTTIPO.TextLength.Equals(TXTTIPO.MaxLength) Then
            TXTEMAIL.Focus()
        End If
    End Sub
    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(UCase$(Chr(KeyAscii)))
        ' Enter first focuses the enable button and then the tax id box, so the tax id box is the
        ' one that ends up with focus.
        If e.KeyChar = Chr(13) Then ' Enter
            BTHABILITAR.Focus()
        End If
        If e.KeyChar = Chr(13) Then ' Enter
            TXTCGC.Focus()
        End If
    End Sub
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        ' A key that SoNumeros maps to 0 is marked handled, so it never reaches the box; digits,
        ' backspace, Enter and space pass through.
        Dim Keyascii As Short = Asc(e.KeyChar)
        Keyascii = SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Chr(13) Then 'Enter
            BTHABILITAR.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns the key code for a digit, backspace (8), Enter (13) or space (32), and 0 for
    ''' anything else. The Select runs after the digit test, so these three codes override the 0 it
    ''' gave them. For example 'a' (97) gives 0, '5' (53) gives 53, and 8 first gets 0 from InStr
    ''' and then 8 from the Select.
    ''' </summary>
    Public Function SoNumeros(Keyascii As Short) As Short
        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8 'Backspace
                SoNumeros = Keyascii
            Case 13 ' Enter
                SoNumeros = Keyascii
            Case 32 'Space
                SoNumeros = Keyascii
        End Select
    End Function
    Private Sub BTHABILITAR_Click(sender As Object, e As EventArgs) Handles BTHABILITAR.Click
        Dim parametro As String
        Dim I As String

        ' Characters 4 to 7 of the serial are tested. "T010000" gives "0000" and is rejected,
        ' while a shorter text yields fewer characters, so "T000" yields "0" and passes this test.
        If Mid(TXTNSE.Text, 4, 4) = "0000" Then
            MsgBox("NUMERO DE SERIE INVALIDO!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
            TXTNSE.Focus()
            Exit Sub
        End If
        ' Only a serial that starts with "T" and has fewer than 6 characters is rejected here; a
        ' short serial with any other first letter goes on.
        If Len(TXTNSE.Text) < 6 And Mid(TXTNSE.Text, 1, 1) = "T" Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Numero de Serie!*****", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Serial Number!*****", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le numéro de série !*****", MsgBoxStyle.Question + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Ingrese el número de serie! *****", MsgBoxStyle.Question + vbOKOnly, "CLAVE VIRTUAL")
            End Select
            TXTNSE.Focus()
            Exit Sub
        End If
        ' Type D is refused outright, before the empty-type check, and its message is in
        ' Portuguese for every language.
        If TXTTIPO.Text = "D" Then
            MsgBox("Licença TIPO = D não pode ser ativada por Chave Virtual, somente Pendrivelock!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
            TXTTIPO.Focus()
            Exit Sub
        End If
        If Len(TXTTIPO.Text) < 1 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Tipo!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Type!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez le type !", MsgBoxStyle.Question + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("Enter Type!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
            End Select
            TXTTIPO.Focus()
            Exit Sub
        End If
        ' This check and the one below only warn; the click goes on whatever the user answers. 11
        ' digits is the length of a CPF and 14 the length of a CNPJ.
        If Len(TXTCGC.Text) = 11 And TXTTIPO.Text = "B" Then
            MsgBox("Para CPF TIPO = A")
        End If
        ' The CNPJ warning applies only when XIDS starts with "T" or "M".
        If Mid(XIDS, 1, 1) = "T" Or Mid(XIDS, 1, 1) = "M" Then
            If Len(TXTCGC.Text) = 14 And TXTTIPO.Text = "A" Then
                MsgBox("Para CNPJ TIPO = B, C ou D")
            End If
        End If
        ' RETCOD is reset to 0, so a request that fails and is swallowed by the empty Catch leaves
        ' a count of 0, which passes every limit below.
        RETCOD = 0

        Try
            ' The request path is the serial and type joined, for example "T0123456" plus "A". The
            ' whole response body is assigned to RETCOD as the activation count, and any
            ' exception, including a timeout after 10 seconds, leaves RETCOD at 0.
            JSURL = "https://servidor.example/apitotins/" & TXTNSE.Text & TXTTIPO.Text
            Dim httpReq As HttpWebRequest = TryCast(WebRequest.Create(JSURL), HttpWebRequest)
            httpReq.Timeout = 10000
            Dim httpResp As HttpWebResponse = TryCast(httpReq.GetResponse(), HttpWebResponse)
            Dim httpStream As Stream = httpResp.GetResponseStream()
            Dim httpReader As StreamReader = New StreamReader(httpStream)
            Dim JHAB As String = httpReader.ReadToEnd()
            httpReader.Close()
            httpResp.Close()
            RETCOD = JHAB
        Catch
        End Try
        FLAGHAB = True
        ' Type A warns from 3 activations but blocks only above 4, so counts of 3 and 4 warn and
        ' still proceed, while 5 blocks. Type B warns from 1 and blocks above 2. Type C warns and
        ' blocks at 10 or more. Any other type skips all the limits.
        If TXTTIPO.Text = "A" And RETCOD >= 3 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  3 )")
            If RETCOD > 4 Then
                FLAGHAB = False
            End If
        End If
        If TXTTIPO.Text = "B" And RETCOD >= 1 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  1 )")
            If RETCOD > 2 Then
                FLAGHAB = False
            End If
        End If
        If TXTTIPO.Text = "C" And RETCOD >= 10 Then
            MsgBox(TXTNSE.Text & TXTTIPO.Text & " * HABILITAÇÕES DETECTADAS= >> " & RETCOD & " << (MAXIMO=  10 )")
            FLAGHAB = False
        End If
        If FLAGHAB = True Then
            Call SUBHABILITAR()
        End If
    End Sub


    ''' <summary>
    ''' Requires an email of at least 3 characters and a tax id of at least 9. It saves the form
    ''' values to the registry before the server check, so they are kept and prefilled on the next
    ''' open even if activation then fails.
    ''' </summary>
    Private Sub SUBHABILITAR()
        Dim subKey As RegistryKey
        If Len(TXTEMAIL.Text) < 3 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o Email!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter Email!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez l'e-mail !", MsgBoxStyle.Question + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("Enter Email!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
            End Select
            TXTEMAIL.Focus()
            Exit Sub
        End If
        ' Trimming happens after the length check, so " a " passes with 3 characters and is then
        ' stored as "a".
        TXTEMAIL.Text = TXTEMAIL.Text.Trim
        If Len(TXTCGC.Text) < 9 Then
            Select Case XIDI
                Case "BR"
                    MsgBox("Informe o CPF ou CNPJ ou NIF!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Enter KEY!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
                Case "FR"
                    MsgBox("Entrez la CLÉ !", MsgBoxStyle.Question + vbOKOnly, "CLÉ VIRTUELLE")
                Case "ES"
                    MsgBox("¡Introduzca CLAVE!", MsgBoxStyle.Question + vbOKOnly, "CLAVE VIRTUAL")
            End Select
            TXTCGC.Focus()
            Exit Sub
        End If
        'Grava dados da Licença 
        subKey = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" & XIDEV, RegistryKeyPermissionCheck.ReadWriteSubTree)
        subKey.SetValue("NSERIE", TXTNSE.Text)
        subKey.SetValue("NTIPO", TXTTIPO.Text)
        subKey.SetValue("NEMAIL", TXTEMAIL.Text)
        subKey.SetValue("NCGC", TXTCGC.Text)
        subKey.Close()
        LBLAGUARDE.Visible = True
        ' The X* values hold the typed input for the comparisons below; SUB_JSON itself builds its
        ' URL from TXTNSE.Text.
        XNSERIE = TXTNSE.Text
        XTIPO = TXTTIPO.Text
        XVERSAO = XIVE
        XEMAIL = TXTEMAIL.Text
        XCGC = TXTCGC.Text
        SUB_JSON()
        LBLAGUARDE.Visible = False
        FLAGH = False
        ' An empty JSON means SUB_JSON failed and has already shown its own message, or the body
        ' was empty; either way the form closes at the final Else with nothing more shown.
        If Len(JSON) > 0 Then
            ' dados is typed Object, so indexing is late-bound. A key missing from the response
            ' returns Nothing, so every field except nndata, which is tested first, must be
            ' present.
            Dim dados As Object = JObject.Parse(JSON)
            ' A parsed object with no properties counts as "serial not found" and goes to the last
            ' branch.
            If dados.COUNT > 0 Then
                'retorna os dados
                FLAGH = True
                VNSERIE = dados("nserie").ToString
                VTIPO = dados("tipo").ToString
                ' VNSERIE0 joins serial and type in the same form as the count request path.
                VNSERIE0 = VNSERIE + VTIPO
                VVERSAO = dados("versao").ToString
                VCLIENTE = dados("cliente").ToString.Trim
                VCIDADE = dados("cidade").ToString
                VUF = dados("uf").ToString
                ' The server tax id is passed through SomenteNumeros before it is compared with
                ' XCGC, which the key filter limits to digits, backspace and space.
                VCGC = SomenteNumeros(dados("cgc").ToString)
                VEMAIL = dados("email").ToString
                VSERIAL = dados("serial").ToString
                VNSEANT = dados("nseant").ToString
                VVERANT = dados("verant").ToString
                VNDATA = If(dados("nndata") Is Nothing, "", dados("nndata").ToString)
                VNN = dados("nn").ToString
                VPP = dados("pp").ToString
                ' The type, version, email and tax id checks run independently, so several
                ' mismatches show several dialogs, and any one of them clears FLAGH.
                If XTIPO = VTIPO Then

                Else
                    Select Case XIDI
                        Case "BR"
                            MsgBox("TIPO=" & XTIPO & vbCrLf & vbCrLf &
                                   "*** INVALIDO ***", vbExclamation, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("TYPE=" & XTIPO & vbCrLf & vbCrLf &
                                   "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("TYPE=" & XTIPO & vbCrLf & vbCrLf &
                                   "*** INVALID ***", vbExclamation, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("TYPE =" & XTIPO & vbCrLf & vbCrLf &
                                   "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                    End Select
                    FLAGH = False
                End If
                If XVERSAO = VVERSAO Then

                Else
                    Select Case XIDI
                        Case "BR"
                            MsgBox("VERSÃO=" & XVERSAO & vbCrLf & vbCrLf &
                                   "*** INVALIDO ***", vbExclamation, "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("VERSION=" & XVERSAO & vbCrLf & vbCrLf &
                                   "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("VERSION=" & XVERSAO & vbCrLf & vbCrLf &
                                   "*** INVALIDE ***", vbExclamation, "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("VERSION =" & XVERSAO & vbCrLf & vbCrLf &
                                   "*** INVALID ***", vbExclamation, "VIRTUAL KEY")
                    End Select
                    FLAGH = False
                End If
                If XEMAIL = VEMAIL Then

                Else
                    ' A server email of "X" marks a record with no email on file and gets the
                    ' registration request message instead of the invalid-email one.
                    If VEMAIL = "X" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há Email cadastrado!" & vbCrLf &
                                       "Envie email para:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "solicitando o cadastro em nosso servidor" & vbCrLf &
                                       "Informe tambem o número de série.", vbExclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no Email registered!" & vbCrLf &
                                       "Send email to:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "requesting registration on our server" & vbCrLf &
                                       "Also inform the serial number.", vbExclamation, "VIRTUAL KEY")

                            Case "FR"
                                MsgBox("Il n'y a pas d'email enregistré !" & vbCrLf &
                                       "Envoyer un e-mail à :" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "demande d'enregistrement sur notre serveur" & vbCrLf &
                                       "Informez également le numéro de série.", vbExclamation, "CLÉ VIRTUELLE")

                            Case "ES"
                                MsgBox("¡No hay ningún correo electrónico registrado!" & vbCrLf &
                                       "Enviar correo electrónico a:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "solicitando registro en nuestro servidor" & vbCrLf &
                                       "Informar también el número de serie", vbExclamation, "LLAVE VIRTUAL")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf &
                                       "*** INVALIDO ***", vbCritical, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf &
                                       "*** INVALID ***", vbCritical, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("EMAIL=" & XEMAIL & vbCrLf & vbCrLf &
                                       "*** INVALID ***", vbCritical, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("EMAIL =" & XEMAIL & vbCrLf & vbCrLf &
                                       "*** INVALID ***", vbCritical, "VIRTUAL KEY")
                        End Select

                    End If
                    FLAGH = False
                End If

                ' An all-nines tax id of 11 or 14 digits from the server is replaced by the typed
                ' value, so that record matches whatever tax id is entered.
                If VCGC = "99999999999" Or VCGC = "99999999999999" Then VCGC = XCGC

                If XCGC = VCGC Then

                Else
                    ' An empty server tax id gets the registration request message instead of the
                    ' invalid tax id one.
                    If VCGC = "" Then
                        Select Case XIDI
                            Case "BR"
                                MsgBox("Não há CPF ou CNPJ ou NIF cadastrado!" & vbCrLf &
                                       "Envie email para:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "solicitando o cadastro em nosso servidor" & vbCrLf &
                                       "Informe tambem o número de série.", vbExclamation, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("There is no KEY registered!" & vbCrLf &
                                       "Send email to:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "requesting registration on our server" & vbCrLf &
                                       "Also inform the serial number.", vbExclamation, "VIRTUAL KEY")

                            Case "FR"
                                MsgBox("Il n'y a pas de CLÉ enregistrée !" & vbCrLf &
                                       "Envoyer un e-mail à :" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "demande d'enregistrement sur notre serveur" & vbCrLf &
                                       "Informez également le numéro de série.", vbExclamation, "CLÉ VIRTUELLE")

                            Case "ES"
                                MsgBox("¡No hay ninguna LLAVE registrada!" & vbCrLf &
                                       "Enviar correo electrónico a:" & vbCrLf &
                                       ">>> contato@suporte.example <<<" & vbCrLf &
                                       "solicitando registro en nuestro servidor" & vbCrLf &
                                       "Informar también el número de serie", vbExclamation, "LLAVE VIRTUAL")
                        End Select
                    Else
                        Select Case XIDI
                            Case "BR"
                                MsgBox("CPF / CNPJ / NIF =" & XCGC & " INVALIDO!", vbCritical, "CHAVE VIRTUAL")
                            Case "EN"
                                MsgBox("KEY=" & XCGC & " INVALID!", vbCritical, "VIRTUAL KEY")
                            Case "FR"
                                MsgBox("CLÉ=" & XCGC & " INVALIDE !", vbCritical, "CLÉ VIRTUELLE")
                            Case "ES"
                                MsgBox("CLAVE =" & XCGC & "¡NO VÁLIDO!", vbCritical, "CLAVE VIRTUAL")

                        End Select
                    End If
                    FLAGH = False
                End If
                ' On success the V* values stay filled for the rest of the program and the form
                ' closes; on failure the listed V* values are cleared and the form stays open for
                ' another try.
                If FLAGH Then
                    Select Case XIDI
                        Case "BR"
                            MsgBox("SUCESSO PARA:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", , "CHAVE VIRTUAL")
                        Case "EN"
                            MsgBox("SUCCESSFUL FOR:" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", , "VIRTUAL KEY")
                        Case "FR"
                            MsgBox("SUCCÈS POUR :" & vbCrLf & vbCrLf & ">>> " & VCLIENTE & " <<<", , "CLÉ VIRTUELLE")
                        Case "ES"
                            MsgBox("EXITOSO PARA:" & vbCrLf & vbCrLf & ">>>" & VCLIENTE & "<<<", , "CLAVE VIRTUAL")
                    End Select
                    Me.Close()
                    Exit Sub
                Else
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
            Else
                ' No record was found for the serial: the V* values are cleared, XXNSERIE takes
                ' the typed serial and SUBCONREGISTROVA is called with it.
                FLAGH = False
                Select Case XIDI
                    Case "BR"
                        MsgBox("NUMERO DE SERIE NÃO ENCONTRADO!", MsgBoxStyle.Question + vbOKOnly, "CHAVE VIRTUAL")
                    Case "EN"
                        MsgBox("SERIAL NUMBER NOT FOUND!", MsgBoxStyle.Question + vbOKOnly, "VIRTUAL KEY")
                    Case "FR"
                        MsgBox("NUMÉRO DE SÉRIE NON TROUVÉ !", MsgBoxStyle.Question + vbOKOnly, "CLÉ VIRTUELLE")
                    Case "ES"
                        MsgBox("¡NÚMERO DE SERIE NO ENCONTRADO! ", MsgBoxStyle.Question + vbOKOnly, " CLAVE VIRTUAL ")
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
                Call SUBCONREGISTROVA()

            End If
        Else
            ' With no JSON the form closes right away.
            Me.Close()
        End If
    End Sub

    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click
        ' The "runas" verb asks the shell to start the executable with elevation, and WaitForExit
        ' blocks this form until that process ends.
        Dim p As New ProcessStartInfo("APISOLICITACHAVE.EXE")
        p.Verb = "runas"
        p.CreateNoWindow = True
        Dim q As Process = Process.Start(p)
        q.WaitForExit()
    End Sub

    ''' <summary>
    ''' Sends a GET for the registration record of the typed serial with a 15-second timeout and
    ''' stores the raw body in the shared JSON for SUBHABILITAR to parse. On any exception JSON is
    ''' set to empty and the V* values are cleared, which SUBHABILITAR treats as a reason to close
    ''' the form.
    ''' </summary>
    Private Sub SUB_JSON()
        Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim msg As String

        Try
            ' executa API VALNERO WEB SISTEMA / CHAVEVIRTUAL/ consulta cadastro
            Dim ConteudoJSON As String
            Dim JSONURL As String = "https://servidor.example/apiconregistro/" & TXTNSE.Text
            Dim httpReq As HttpWebRequest = DirectCast(WebRequest.Create(JSONURL), HttpWebRequest)
            Dim httpResp As HttpWebResponse
            httpReq.Timeout = 15000
            httpResp = DirectCast(httpReq.GetResponse(), HttpWebResponse)

            Dim httpStream As Stream = httpResp.GetResponseStream()
            Dim httpReader As StreamReader = New StreamReader(httpStream)

            ConteudoJSON = httpReader.ReadToEnd()
            JSON = ConteudoJSON
            httpReader.Close()
            httpResp.Close()
        Catch
            JSON = ""
            ' The BR case builds its text in msg first; the EN, FR and ES cases show a shorter
            ' fixed text.
            Select Case XIDI
                Case "BR"
                    msg = "NÃO FOI POSSIVEL CONECTAR AO SERVIDOR" & vbCrLf &
                                   "PARA REALIZAR A HABILITAÇÃO." & vbCrLf &
                                   vbCrLf &
                                   "UM OUTRO PROCESSO SERÁ EXECUTADO" & vbCrLf &
                                   "PARA TENTAR REALIZAR A HABILITAÇÃO" & vbCrLf &
                                    vbCrLf &
                                   "CLIQUE EM >>> OK <<< PARA PROSSEGUIR"
                    MsgBox(msg, vbInformation, "CHAVE VIRTUAL")
                Case "EN"
                    MsgBox("Não foi possivel conectar ao servidor." & vbCrLf &
                           "Solicite suporte pelo email: contato@suporte.example", vbInformation, "CHAVE VIRTUAL")
                Case "FR"
                    MsgBox("Não foi possivel conectar ao servidor." & vbCrLf &
                           "Solicite suporte pelo email: contato@suporte.example", vbInformation, "CHAVE VIRTUAL")
                Case "ES"
                    MsgBox("Não foi possivel conectar ao servidor." & vbCrLf &
                           "Solicite suporte pelo email: contato@suporte.example", vbInformation, "CHAVE VIRTUAL")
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
        End Try

    End Sub

End Class
