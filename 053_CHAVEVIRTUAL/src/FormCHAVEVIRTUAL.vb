Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq

Public Class FormCHAVEVIRTUAL

    ''' <summary>
    ''' Reads the device identifier and version from the software's base key under
    ''' HKEY_CURRENT_USER, then loads the saved serial, type, email and CPF/CNPJ from the per-device
    ''' subkey named by that identifier, so the form opens filled in from any earlier activation;
    ''' GetValue returns the "" default when a value is missing.
    ''' </summary>
    Private Sub FormCHAVEVIRTUAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SKEY = "HKEY_CURRENT_USER\Software\Valnero"
        XIDEV = Microsoft.Win32.Registry.GetValue(SKEY, "IDEV", "")
        XIVE = Microsoft.Win32.Registry.GetValue(SKEY, "IVE", "")
        TXTVERSAO.Text = XIVE
        ' The per-device path is rebuilt from XIDEV, and the click handler later opens the same
        ' path for writing, so both depend on this identifier being the same.
        SKEY = "HKEY_CURRENT_USER\Software\Valnero" & "\" & XIDEV
        TXTNSE.Text = Microsoft.Win32.Registry.GetValue(SKEY, "NSERIE", "")
        TXTTIPO.Text = Microsoft.Win32.Registry.GetValue(SKEY, "NTIPO", "")

        TXTEMAIL.Text = Microsoft.Win32.Registry.GetValue(SKEY, "NEMAIL", "")
        TXTCGC.Text = Microsoft.Win32.Registry.GetValue(SKEY, "NCGC", "")
        ' Starting with focus on the button lets a filled-in form be submitted with a single
        ' Enter.
        BTHABILITAR.Select()
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter moves to the next field, so the form can be completed from the keyboard in the order
    ''' serial, type, email, CPF/CNPJ, then the button.
    ''' </summary>
    Private Sub TXTNSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTNSE.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTTIPO.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the serial reaches the box's MaxLength, focus jumps to the type field without the user
    ''' pressing Enter.
    ''' </summary>
    Private Sub TXTNSE_TextChanged(sender As Object, e As EventArgs) Handles TXTNSE.TextChanged
        If TXTNSE.TextLength.Equals(TXTNSE.MaxLength) Then
            TXTTIPO.Focus()
        End If
    End Sub

    Private Sub TXTTIPO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTTIPO.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTEMAIL.Focus()
        End If
    End Sub

    Private Sub TXTTIPO_TextChanged(sender As Object, e As EventArgs) Handles TXTTIPO.TextChanged
        If TXTTIPO.TextLength.Equals(TXTTIPO.MaxLength) Then
            TXTEMAIL.Focus()
        End If
    End Sub

    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        Dim XW As Integer
        XW = Asc(UCase(Chr(XW)))
        ' Both Enter checks run, and the later Focus call is the last one made, so focus ends in
        ' the CPF/CNPJ box.
        If e.KeyChar = Chr(13) Then
            BTHABILITAR.Focus()
        End If
        If e.KeyChar = Chr(13) Then
            TXTCGC.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Filters keystrokes in the CPF/CNPJ box: SoNumeros returns 0 for a key it rejects, and
    ''' setting Handled then keeps that character out of the box.
    ''' </summary>
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        Dim KA As Short
        Dim xw As Short

        KA = Asc(e.KeyChar)

        xw = SoNumeros(KA)

        If xw = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Chr(13) Then
            BTHABILITAR.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the key code unchanged for a digit, backspace (8), Enter (13) or space, and 0 for
    ''' anything else. For example, "7" (55) is found by InStr and returns 55, and "A" (65) gives
    ''' InStr 0 and returns 0.
    ''' </summary>
    Public Function SoNumeros(Keyascii As Short) As Short

        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If

        ' This Select Case runs after the digit check, so its cases replace that 0 for backspace,
        ' Enter and space. Backspace, for example, fails InStr but still returns 8.
        Select Case Keyascii
            Case 8
                SoNumeros = Keyascii
            Case 13 'enter
                SoNumeros = Keyascii
            Case Asc(" ")
                SoNumeros = Keyascii
        End Select

    End Function

    ''' <summary>
    ''' The yellow background marks the button while it has focus.
    ''' </summary>
    Private Sub BTHABILITAR_GotFocus(sender As Object, e As EventArgs) Handles BTHABILITAR.GotFocus
        Dim objBtn As Button
        objBtn = sender
        objBtn.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Checks the four inputs, asks the registration service for the serial and compares the
    ''' returned record with the typed values. Only when type, version, email and CPF/CNPJ all match
    ''' does it write the activation values to the per-device key and close the form.
    ''' </summary>
    Private Sub BTHABILITAR_Click(sender As Object, e As EventArgs) Handles BTHABILITAR.Click
        ' Each failed check shows a message, puts focus on the field involved and returns before
        ' any network call is made.
        If Len(TXTNSE.Text) < 6 And Mid(TXTNSE.Text, 1, 1) = "T" Then
            MsgBox("Informe o Numero de Serie!*****", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTNSE.Focus()
            Exit Sub
        End If
        If Len(TXTTIPO.Text) < 1 Then
            MsgBox("Informe o Tipo!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTTIPO.Focus()
            Exit Sub
        End If
        If Len(TXTEMAIL.Text) < 3 Then
            MsgBox("Informe o Email!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTEMAIL.Focus()
            Exit Sub
        End If

        ' A CPF has 11 digits and a CNPJ has more, so this check only rejects input that is too
        ' short for either.
        If Len(TXTCGC.Text) < 11 Then
            MsgBox("Informe o CPF ou CNPJ!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
            TXTCGC.Focus()
            Exit Sub
        End If

        ' The inputs are copied to shared variables because SUB_JSON builds its URL from XNSERIE.
        XNSERIE = TXTNSE.Text
        XTIPO = TXTTIPO.Text
        XVERSAO = TXTVERSAO.Text
        XEMAIL = TXTEMAIL.Text
        XCGC = TXTCGC.Text

        ' The wait label is shown around a blocking call: SUB_JSON runs on the UI thread and can
        ' wait up to its 15-second timeout.
        LBLAGUARDE.Visible = True
        SUB_JSON()
        LBLAGUARDE.Visible = False

        Dim A As Boolean = False
        ' An empty JSON means SUB_JSON failed and has already shown its message, so nothing more
        ' happens here. A parsed object with no properties is reported as serial not found.
        If Len(JSON) > 0 Then
            Dim jsonmodelo = JObject.Parse(JSON)
            If jsonmodelo.Count > 0 Then
                A = True
                VNSERIE = jsonmodelo("nserie").ToString
                VTIPO = jsonmodelo("tipo").ToString
                ' The combined serial joins serial and type, so "123456" and "A" give "123456A";
                ' it is later stored as NSERIE0.
                VNSERIE0 = VNSERIE & VTIPO
                VVERSAO = jsonmodelo("versao").ToString
                VCLIENTE = jsonmodelo("cliente").ToString.Trim
                VUF = jsonmodelo("uf").ToString
                ' The server's cgc goes through SomenteNumeros before it is compared with the
                ' typed value, which the key filter limits to digits and spaces.
                VCGC = SomenteNumeros(jsonmodelo("cgc").ToString)
                VEMAIL = jsonmodelo("email").ToString

                ' Each mismatch shows its own message and clears A instead of returning, so the
                ' user sees every failing field in one attempt.
                If XTIPO <> VTIPO Then
                    MsgBox("TIPO=" & XTIPO & vbCrLf + vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                    A = False
                End If

                If XVERSAO <> VVERSAO Then
                    MsgBox("VERSÃO=" & XVERSAO & vbCrLf + vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                    A = False
                End If
                If XEMAIL <> VEMAIL Then
                    ' An "X" email or an empty cgc from the server means nothing is registered for
                    ' the serial, so the user is asked to request registration rather than told
                    ' the input is wrong.
                    If VEMAIL = "X" Then
                        MsgBox("Não há Email cadastrado!" & vbCrLf &
                                "Envie email para:" & vbCrLf &
                                ">>> contato@suporte.example <<<" & vbCrLf &
                                "solicitando o cadastro em nosso servidor" & vbCrLf &
                                "Informe tambem o número de série.", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                    Else
                        MsgBox("EMAIL=" & XEMAIL & vbCrLf + vbCrLf & "*** INVALIDO ***", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                    End If

                    A = False
                End If
                If XCGC <> VCGC Then
                    If VCGC = "" Then
                        MsgBox("Não há CPF ou CNPJ cadastrado!" & vbCrLf &
                               "Envie email para:" & vbCrLf &
                               ">>> contato@suporte.example <<<" & vbCrLf &
                               "solicitando o cadastro em nosso servidor" & vbCrLf &
                               "Informe tambem o número de série.", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                    Else
                        MsgBox("CGC=" & XCGC & " INVALIDO!", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                    End If
                    A = False
                End If
                ' Opens the per-device key for writing and sets protection type 3, "Chave
                ' VIRTUAL". It replaces serial, type, email and CPF/CNPJ with the server's values
                ' and stores the company as client-UF, so "LOJA" and "SP" give "LOJA-SP".
                If A = True Then
                    RKEY = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Valnero" & "\" & XIDEV, True)
                    RKEY.SetValue("XCHAVEV", "3X")
                    RKEY.SetValue("ITIPOPROT", 3)
                    RKEY.SetValue("TIPOPROT", "Chave VIRTUAL")
                    RKEY.SetValue("NSERIE0", VNSERIE & VTIPO)
                    RKEY.SetValue("NSERIE", VNSERIE)
                    RKEY.SetValue("NTIPO", VTIPO)
                    RKEY.SetValue("NUSUARIO", "")
                    RKEY.SetValue("NEMPRESA", VCLIENTE & "-" & VUF)
                    RKEY.SetValue("NCHAVEX", "")
                    RKEY.SetValue("NEMAIL", VEMAIL)
                    RKEY.SetValue("NCGC", VCGC)
                    RKEY.Close()
                    MsgBox("HABILITADO COM SUCESSO PARA:" & vbCrLf + vbCrLf & ">>> " & VCLIENTE & " <<<", MsgBoxStyle.OkOnly, "CHAVE VIRTUAL")
                    Me.Close()
                Else
                    ' On rejection the V variables are cleared so that server data from this
                    ' attempt does not remain in shared state.
                    A = False
                    MsgBox("NÃO HABILITADO!", MsgBoxStyle.Critical, "CHAVE VIRTUAL")
                    VNSERIE = ""
                    VTIPO = ""
                    VVERSAO = ""
                    VCLIENTE = ""
                    VUF = ""
                    VCGC = ""
                    VEMAIL = ""
                End If
            Else
                A = False
                MsgBox("NUMERO DE SERIE NÃO ENCONTRADO!", MsgBoxStyle.Question, "CHAVE VIRTUAL")
                VNSERIE = ""
                VTIPO = ""
                VVERSAO = ""
                VCLIENTE = ""
                VUF = ""
                VCGC = ""
                VEMAIL = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends an HTTPS GET for the serial's registration record and stores the response body text in
    ''' JSON for the caller to parse.
    ''' </summary>
    Private Sub SUB_JSON()
        Try
            Dim sURL As String
            sURL = "https://registro.example/apiconregistro/" + XNSERIE
            ' SecurityProtocol is a process-wide setting, so TLS 1.2 also applies to any later
            ' requests in the application.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim HTTPWRQ As HttpWebRequest
            HTTPWRQ = HttpWebRequest.Create(sURL)
            ' Setting Proxy to Nothing bypasses any system proxy, and Timeout caps the wait for
            ' the response at 15000 ms.
            HTTPWRQ.Proxy = Nothing
            HTTPWRQ.Timeout = 15000

            Dim HTTPWRS As HttpWebResponse
            Dim SR As Stream
            ' GetResponse throws a WebException for an error HTTP status as well as for connection
            ' failures, so a missing record also ends up in the Catch block.
            HTTPWRS = HTTPWRQ.GetResponse
            SR = HTTPWRS.GetResponseStream
            Dim STREAMREADER As StreamReader

            STREAMREADER = New StreamReader(SR)
            JSON = STREAMREADER.ReadToEnd()
            STREAMREADER.Close()
            HTTPWRS.Close()
        Catch ex As Exception
            JSON = ""
            VNSERIE = ""
            VTIPO = ""
            VVERSAO = ""
            VCLIENTE = ""
            VUF = ""
            VCGC = ""
            VEMAIL = ""
            TXTMSG = "Não foi possivel conectar ao servidor para realizar a habilitação." & vbCrLf & vbCrLf &
                    "Segue procedimentos a serem feitos para tenta solucionar este problema: " & vbCrLf &
                    "1-Ligue para 00-0000-0000 (ligação normal, não por WhatsApp)" & vbCrLf &
                    "2-Envie para o email do suporte informando seu numero de dispositivo do ANYDESK.COM para um acesso remoto." & vbCrLf &
                    "3-Se tiver urgencia em utilizar o programa habilite para 30 dias" & vbCrLf &
                    "4-Caso deseje solicite por email habilitação por chave pendrivelock" & vbCrLf & vbCrLf &
                    "Suporte pelo email: contato@suporte.example" & vbCrLf &
                    "Suporte ao usuário por e-mail 24hs. Por acesso remoto de 2ª. A 6ª. Feira das 10: 00 às 17:00hs." & vbCrLf & vbCrLf &
                    "Clique em OK e depois em SAIR. "
            MsgBox(TXTMSG, MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
        End Try

    End Sub
End Class
