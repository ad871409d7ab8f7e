Imports System.Net.Mail
Imports Newtonsoft.Json.Linq


''' <summary>
''' Form where a user enters a CPF/CNPJ and an email, looks the document up in the registration web
''' service, and has the serial key emailed to each returned record whose stored email matches the
''' typed one.
''' </summary>
Public Class FormSOLICITA

    ''' <summary>
    ''' Clears all four input fields on every load, so a reopened form starts blank, then puts the
    ''' cursor in the document field.
    ''' </summary>
    Private Sub FormSOLICITA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TXTCGC.Text = ""
        TXTEMAIL.Text = ""
        TXTCIDADE.Text = ""
        TXTUF.Text = ""

        TXTCGC.Focus()

    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds the lookup key from TXTCGC, performs an HTTP GET, parses the JSON and, for each
    ''' record whose email matches, fills the shared V* values and calls SUBENVIAEMAIL; RETCOD ends
    ''' as 1 (found), 2 (none) or 0 (any exception).
    ''' </summary>
    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click

        Try

            '----------------------------------------------
            'montando dados para GET
            '----------------------------------------------
            TXTCGC.Text = mascaraCNPJ_CPF(TXTCGC.Text)

            ' The lengths 11 and 14 are the CPF and CNPJ digit counts; any other length sends the
            ' masked text itself as the key instead of SomenteNumeros' result.
            If SomenteNumeros(TXTCGC.Text).Length = 14 Or SomenteNumeros(TXTCGC.Text).Length = 11 Then
                XCGC = SomenteNumeros(TXTCGC.Text)
            Else
                XCGC = TXTCGC.Text
            End If

            XEMAIL = TXTEMAIL.Text
            XUF = TXTUF.Text

            ' The key is appended to the path unencoded, e.g. a 14-character result
            ' "12345678000199" becomes the last path segment.
            JSURL = "https://registro.example/apilisregistro/" & XCGC

            '----------------------------------------------
            'enviando GET e interpretando aRESPOSTA
            '----------------------------------------------
            Dim request = TryCast(System.Net.WebRequest.Create(JSURL), System.Net.HttpWebRequest)
            ' Timeout is in milliseconds, so 10 seconds; when exceeded, GetResponse throws and the
            ' Catch below sets RETCOD to 0.
            request.Timeout = 10000

            Dim sResult As String
            Using response = TryCast(request.GetResponse(), System.Net.HttpWebResponse)
                Dim mThing = response.GetResponseStream()
                Using sReader As New System.IO.StreamReader(mThing)
                    sResult = sReader.ReadToEnd()
                End Using
            End Using

            Dim obj As Object
            ' Late binding on Object lets obj.COUNT and For Each work on whatever JToken the
            ' parser returns; an empty JSON array gives COUNT 0 and takes the "not found" branch.
            obj = Newtonsoft.Json.JsonConvert.DeserializeObject(sResult)

            If obj.COUNT > 0 Then

                MsgBox("ENCONTRADO " & obj.COUNT & " REGISTRO(S)")
                ' RETCOD is set before the loop, so a later exception inside the loop still
                ' overwrites it with 0.
                RETCOD = 1

                Dim contador As Integer = 0
                ' Each element must be a JObject; any other element type raises a cast exception
                ' and stops the loop.
                For Each l As Newtonsoft.Json.Linq.JObject In obj

                    contador = contador + 1

                    ' These shared V* values are overwritten on every record, and SUBENVIAEMAIL
                    ' reads them, so the send must happen inside the loop right after they are
                    ' assigned.
                    VNSERIE = CType(l("nserie"), String)
                    VTIPO = CType(l("tipo"), String)
                    VVERSAO = CType(l("versao"), String)
                    VCLIENTE = CType(l("cliente"), String)
                    VEMAIL = CType(l("email"), String)
                    VUF = CType(l("uf"), String)

                    ' The typed email is compared to the record's email with plain string
                    ' equality, so a difference in case or spacing falls into the invalid branch;
                    ' with several matching records, one email is sent per match.
                    If XEMAIL = VEMAIL Then

                        MsgBox(contador & "-CPF/CNPJ = " & XCGC & vbCrLf & vbCrLf & "--EMAIL = " & XEMAIL & vbCrLf & vbCrLf &
                               "Após clicar em OK será enviado email com a chave.")

                        SUBENVIAEMAIL()

                    Else

                        MsgBox(contador & "-CPF/CNPJ <> " & XCGC & vbCrLf & vbCrLf & "ou" & vbCrLf & vbCrLf & "--EMAIL <> " & XEMAIL & vbCrLf & vbCrLf &
                               " *** INVALIDO ***" & vbCrLf & vbCrLf &
                               "Envie solicitação para contato@fornecedor.example")

                    End If


                Next

            Else

                RETCOD = 2
                MsgBox("NÃO ENCONTRADO NENHUM REGISTRO")

            End If

        Catch
            ' Network, parsing and cast failures all end here without any message to the user.
            RETCOD = 0
        End Try

    End Sub

    ''' <summary>
    ''' Sends the HTML key email to XEMAIL using the V* values of the current record; only
    ''' BTSOLICITAR_Click calls it, after checking XEMAIL equals VEMAIL.
    ''' </summary>
    Private Sub SUBENVIAEMAIL()

        '----------------------------------------------
        'montando email padrão para envio
        '----------------------------------------------

        Dim XCONTA, XEMAILENVIO, XSENHA, XASSUNTO, XBODY, XSMTP, XPORTA, XNOMEENVIO As String

        XCONTA = "envio@fornecedor.example"
        XEMAILENVIO = XCONTA
        XSENHA = "YOUR_SMTP_PASSWORD"
        XNOMEENVIO = "FORNECEDOR-Computação Grafica e Sistemas"
        XSMTP = "smtp.gmail.com"
        ' XPORTA is a String, so 587 is stored as "587" and converted back to Integer when the
        ' SmtpClient is created.
        XPORTA = 587
        Dim XSSL = True

        ' The first character of VNSERIE selects the system name; any other or missing first
        ' character keeps the default, which equals the "T" case.
        Dim XNOMESISTEMA As String = "TOPOCAD2000"
        If Mid$(VNSERIE, 1, 1) = "T" Then XNOMESISTEMA = "TOPOCAD2000"
        If Mid$(VNSERIE, 1, 1) = "M" Then XNOMESISTEMA = "MEMORIALCAD"
        If Mid$(VNSERIE, 1, 1) = "P" Then XNOMESISTEMA = "PERFIS2000"
        If Mid$(VNSERIE, 1, 1) = "Q" Then XNOMESISTEMA = "QFCAD2000"

        ' For example, serial "Q77" with version "3" yields the mapped name, then " 3 - Nº DE
        ' SÉRIE: Q77".
        XASSUNTO = XNOMESISTEMA & " " & VVERSAO & " - Nº DE SÉRIE: " & VNSERIE
        XBODY = ""
        ' Accented letters in the fixed text are written as HTML entities because the body is sent
        ' with IsBodyHtml set.
        XBODY += "<p style='font-family:Arial,sans-serif;font-size:14px;color:#222222;'>Bom dia,</p>"
        XBODY += "<p style='font-family:Arial,sans-serif;font-size:14px;color:#222222;'>" &
                "Segue o n&uacute;mero de s&eacute;rie (CHAVE VIRTUAL) solicitado para o " & XNOMESISTEMA & " " & VVERSAO & ":</p>"

        ' A two-row table: a teal header row with the three labels, then a row showing serial,
        ' type and version in large text.
        XBODY += "<table cellpadding='0' cellspacing='0' style='margin:20px 0;border-collapse:collapse;'>"

        XBODY += "<tr>" &
                "<td style='background:#008080;padding:6px 14px;color:#ffffff;font-family:Arial,sans-serif;font-size:13px;font-weight:bold;'>" &
                "N&Uacute;MERO DE S&Eacute;RIE</td>" &
                "<td style='background:#008080;padding:6px 14px;color:#ffffff;font-family:Arial,sans-serif;font-size:13px;font-weight:bold;border-left:1px solid #ffffff;'>" &
                "TIPO</td>" &
                "<td style='background:#008080;padding:6px 14px;color:#ffffff;font-family:Arial,sans-serif;font-size:13px;font-weight:bold;border-left:1px solid #ffffff;'>" &
                "VERS&Atilde;O</td>" &
                "</tr>"

        XBODY += "<tr>" &
                "<td style='background:#ffffff;border:3px solid #008080;border-top:none;padding:18px 40px;text-align:center;" &
                "font-family:Arial,sans-serif;font-size:38px;font-weight:bold;letter-spacing:4px;color:#008080;'>" &
                VNSERIE & "</td>" &
                "<td style='background:#ffffff;border:3px solid #008080;border-top:none;border-left:none;padding:18px 20px;text-align:center;" &
                "font-family:Arial,sans-serif;font-size:38px;font-weight:bold;color:#008080;'>" & VTIPO & "</td>" &
                "<td style='background:#ffffff;border:3px solid #008080;border-top:none;border-left:none;padding:18px 20px;text-align:center;" &
                "font-family:Arial,sans-serif;font-size:38px;font-weight:bold;color:#008080;'>" & VVERSAO & "</td>"

        XBODY += "</table>"

        ' The footer repeats the full registration line, including client and state, so the key
        ' can be matched to its record.
        XBODY += "<p style='font-family:Arial,sans-serif;font-size:13px;color:#444444;'>" &
                "Guarde este n&uacute;mero. Ele ser&aacute; solicitado na ativa&ccedil;&atilde;o do sistema.<br>" &
                "Registro: " & XNOMESISTEMA & " " & VVERSAO & " - " & VNSERIE & " " & VTIPO &
                " &gt;&gt;&gt; " & VCLIENTE & "-" & VUF & "</p>"

        ' Since XNOMESISTEMA always holds one of the four names, exactly one of these blocks sets
        ' the signature.
        Dim XASSINATURA As String = ""
        If XNOMESISTEMA = "TOPOCAD2000" Then
            XASSINATURA = "<p style='font-family:Arial,sans-serif;color:black;'>Grato," &
                          "<br><br><b>Fornecedor Computa&ccedil;&atilde;o Grafica</b>" &
                          "<br><a href='https://www.fornecedor.example/' target='_blank'>www.fornecedor.example</a>" &
                          "<br><a href='https://www.produto1.example/' target='_blank'>www.produto1.example</a></p>"
        End If
        If XNOMESISTEMA = "MEMORIALCAD" Then
            XASSINATURA = "<p style='font-family:Arial,sans-serif;color:black;'>Grato," &
                          "<br><br><b>Fornecedor Computa&ccedil;&atilde;o Grafica</b>" &
                          "<br><a href='https://www.fornecedor.example/' target='_blank'>www.fornecedor.example</a>" &
                          "<br><a href='http://www.produto2.example/' target='_blank'>www.produto2.example</a></p>"
        End If
        If XNOMESISTEMA = "PERFIS2000" Then
            XASSINATURA = "<p style='font-family:Arial,sans-serif;color:black;'>Grato," &
                          "<br><br><b>Fornecedor Computa&ccedil;&atilde;o Grafica</b>" &
                          "<br><a href='https://www.fornecedor.example/' target='_blank'>www.fornecedor.example</a></p>"
        End If
        If XNOMESISTEMA = "QFCAD2000" Then
            XASSINATURA = "<p style='font-family:Arial,sans-serif;color:black;'>Grato," &
                          "<br><br><b>Fornecedor Computa&ccedil;&atilde;o Grafica</b>" &
                          "<br><a href='https://www.fornecedor.example/' target='_blank'>www.fornecedor.example</a></p>"
        End If

        '----------------------------------------------
        ' enviando email
        '----------------------------------------------
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        Dim Message As New System.Net.Mail.MailMessage
        Message.From = New MailAddress(XCONTA, XNOMEENVIO)
        Message.IsBodyHtml = True

        Dim Smtp As New SmtpClient(XSMTP, CType(XPORTA, Integer))
        Smtp.EnableSsl = XSSL '//habilita seguranca 
        Smtp.Credentials = New Net.NetworkCredential(XEMAILENVIO, XSENHA)

        Message.Subject = XASSUNTO
        Dim XHTML As String = "<html><body>" & XBODY & XASSINATURA & "</body></html>"
        Message.Body = XHTML
        ' The recipient is the typed address, which in the only calling path equals the record's
        ' email.
        Message.To.Add(XEMAIL)
        ' Send failures are reported in a message box and not rethrown, so the caller's loop
        ' continues with the next record.
        Try
            Smtp.Send(Message)
            MsgBox("EMAIL: " & XEMAIL & vbCrLf & " ENVIADO COM SUCESSO!", MsgBoxStyle.Information)
        Catch
            MsgBox("*** EMAIL: " & XEMAIL & vbCrLf & "  NÃO FOI ENVIADO. ***", MsgBoxStyle.Critical)
        Finally
            ' Finally releases the client and message whether or not sending succeeded.
            Smtp.Dispose()
            Message.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves focus through the fields in order: document, email, city, state, then the
    ''' request button, which is only focused, not clicked.
    ''' </summary>
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then TXTEMAIL.Focus()
    End Sub

    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then TXTCIDADE.Focus()
    End Sub

    Private Sub TXTCIDADE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCIDADE.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then TXTUF.Focus()
    End Sub

    Private Sub TXTUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTUF.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then BTSOLICITAR.Focus()
    End Sub

End Class
