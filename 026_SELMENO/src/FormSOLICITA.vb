' Looks up a typed document number in a remote registry service and, for each returned record
' whose e-mail matches the typed one, e-mails that address an HTML message naming the program,
' version, serial and type from the record. The click handler fills shared variables, with typed
' values in the X-prefixed ones and record fields in the V-prefixed ones, and the mail routine
' then reads them. So the record fields must be set before SUBENVIAEMAIL runs. RETCOD reports the
' outcome. Text compare mode makes every string equality here case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports Newtonsoft.Json


Public Class FormSOLICITA
    ''' <summary>
    ''' Clears the four input boxes each time the form loads, so a reopened form starts empty.
    ''' </summary>
    Private Sub FormSOLICITA_Load(sender As Object, e As EventArgs) Handles Me.Load
        TXTEMAIL.Text = ""
        TXTCGC.Text = ""
        TXTCIDADE.Text = ""
        TXTUF.Text = ""
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()
    End Sub

    Private Sub BTSOLICITAR_Click(sender As Object, e As EventArgs) Handles BTSOLICITAR.Click
        Try
            XCGC = TXTCGC.Text
            XEMAIL = TXTEMAIL.Text
            XUF = TXTUF.Text

            ' The typed document number is appended as typed as the last path segment of the
            ' lookup URL.
            JSURL = "https://api-registro.example/apilisregistro/" & XCGC

            Dim request = CType(WebRequest.Create(JSURL), HttpWebRequest)
            ' Timeout is in milliseconds, so the lookup gives up after 10 seconds and lands in the
            ' Catch.
            request.Timeout = 10000

            Dim st As String
            Using response = CType(request.GetResponse(), HttpWebResponse)
                Dim responseStream = response.GetResponseStream()
                Using resp = New StreamReader(responseStream)
                    st = resp.ReadToEnd()
                    resp.Close()
                End Using
                response.Close()
            End Using

            ' With no target type the JSON becomes a JToken. The late-bound COUNT and the loop
            ' below expect an array of objects, each with nserie, tipo, versao, email and uf.
            Dim mydata = JsonConvert.DeserializeObject(st)
            If mydata.COUNT > 0 Then
                MsgBox("ENCONTRADO " & mydata.COUNT & " REGISTRO(S)")
                ' RETCOD is 1 when records are found, 2 when none are found, and 0 when the
                ' request, read or parse throws.
                RETCOD = 1
                Dim idx As Integer = 0
                For Each r As Newtonsoft.Json.Linq.JObject In mydata
                    idx += 1
                    VNSERIE = CType(r("nserie"), String)
                    VTIPO = CType(r("tipo"), String)
                    VVERSAO = CType(r("versao"), String)
                    VEMAIL = CType(r("email"), String)
                    VUF = CType(r("uf"), String)

                    If XEMAIL = VEMAIL Then
                        MsgBox(idx & "-CPF/CNPJ=" & XCGC & " -EMAIL=" & XEMAIL & " -UF=" & XUF & " *OK")
                        ' The V-variables just set carry this record's data into the mail routine.
                        SUBENVIAEMAIL()
                    Else
                        MsgBox(idx & "-CPF/CNPJ=" & XCGC & " -EMAIL<>" & XEMAIL & " ou -UF<>" & XUF & " *")
                    End If
                Next
            Else
                RETCOD = 2
                MsgBox("NÃO ENCONTRADO NENHUM REGISTRO")
            End If

        Catch
            ' Any failure from the request, read or parse ends here with no message shown to the
            ' user.
            RETCOD = 0
        End Try
    End Sub

    Private Sub SUBENVIAEMAIL()

        Dim USUARIOEMAIL = "contato@empresa-exemplo.example"
        Dim USUARIONOME = "Empresa Exemplo"
        Dim USUARIOSENHA = "<SMTP_PASSWORD>"
        Dim SMTPNOME = "smtp.terra.com.br"
        Dim SMTPPORTA = 587

        Dim eEMAIL = USUARIOEMAIL
        Dim eNOME = USUARIONOME
        Dim eSENHA = USUARIOSENHA
        Dim ehost = SMTPNOME
        ' The port passes through a string and is turned back by CInt on the SmtpClient line,
        ' giving 587 again.
        Dim eporta As String = SMTPPORTA


        Dim essl = True
        Dim esubject As String
        Dim emessagem As String
        Dim eprograma As String
        Dim eprodutos As String
        Dim eassinatura As String

        ' The default holds unless the serial starts with T, M, P or Q. Under text compare a
        ' lowercase letter also matches, so a serial starting with m picks the second name.
        eprograma = "TOPOCAD2000"
        If Mid(VNSERIE, 1, 1) = "T" Then eprograma = "TOPOCAD2000"
        If Mid(VNSERIE, 1, 1) = "M" Then eprograma = "MEMORIALCAD"
        If Mid(VNSERIE, 1, 1) = "P" Then eprograma = "PERFIS2000"
        If Mid(VNSERIE, 1, 1) = "Q" Then eprograma = "QFCAD2000"

        ' For example, version 5, serial M123 and type REDE give the chosen name followed by "5 -
        ' M123 REDE * CHAVE VIRTUAL SOLICITADA".
        esubject = eprograma & " " & VVERSAO & " - " & VNSERIE & " " & VTIPO & " * CHAVE VIRTUAL SOLICITADA"
        eprodutos = ""
        ' Besides the record fields, the body line carries XCLIENTE and the typed UF. XCLIENTE is
        ' not assigned in this form, so its value comes from shared state.
        eprodutos += "<p class=MsoNormal><span style='margin-bottom:10.0pt'><span style='font-family:""Arial"",""sans-serif""'>*" & eprograma & " " & VVERSAO & " - " & VNSERIE & " " & VTIPO & " >>> " & XCLIENTE & "-" & XUF & "<br><br></span>"
        eprodutos += "<br></p>"
        eassinatura = ""
        ' Each program name has its own signature. Because eprograma is always one of the four
        ' names, exactly one of these lines assigns it.
        If eprograma = "TOPOCAD2000" Then eassinatura = "<p class=MsoNormal style='background:white'><span style='font-family:""Arial"",""sans-serif"";color: " & " black() '>Grato, <br><br><b>Empresa Exemplo</b><br><a href="" https://www.empresa-exemplo.example/"" target=""_blank"">www.empresa-exemplo.example</a><br><a href="" https://www.topocad2000.example/"" target=""_blank"">www.topocad2000.example</a></span><span style='font-family:""Arial"",""sans-serif""'><o:p></o:p></span></p>"
        If eprograma = "MEMORIALCAD" Then eassinatura = "<p class=MsoNormal style='background:white'><span style='font-family:""Arial"",""sans-serif"";color: " & " black() '>Grato, <br><br><b>Empresa Exemplo</b><br><a href="" https://www.empresa-exemplo.example/"" target=""_blank"">www.empresa-exemplo.example</a><br><a href="" http://www.memorialcad.example/"" target=""_blank"">www.memorialcad.example</a></span><span style='font-family:""Arial"",""sans-serif""'><o:p></o:p></span></p>"
        If eprograma = "PERFIS2000" Then eassinatura = "<p class=MsoNormal style='background:white'><span style='font-family:""Arial"",""sans-serif"";color: " & " black() '>Grato, <br><br><b>Empresa Exemplo</b><br><a href="" https://www.empresa-exemplo.example/"" target=""_blank"">www.empresa-exemplo.example</a><br></span><span style='font-family:""Arial"",""sans-serif""'><o:p></o:p></span></p>"
        If eprograma = "QFCAD2000" Then eassinatura = "<p class=MsoNormal style='background:white'><span style='font-family:""Arial"",""sans-serif"";color: " & " black() '>Grato, <br><br><b>Empresa Exemplo</b><br><a href="" https://www.empresa-exemplo.example/"" target=""_blank"">www.empresa-exemplo.example</a><br></span><span style='font-family:""Arial"",""sans-serif""'><o:p></o:p></span></p>"
        Dim MAIL = New MailMessage()
        MAIL.From = New MailAddress(eEMAIL, eNOME)
        MAIL.IsBodyHtml = True
        Dim smtp = New SmtpClient(ehost, CInt(eporta))
        smtp.EnableSsl = essl
        smtp.Credentials = New NetworkCredential(eEMAIL, eSENHA)

        MAIL.Subject = esubject
        Dim msgtxt = ("<html><body>" & eprodutos & eassinatura & "</body></html>")
        MAIL.Body = msgtxt
        ' The recipient is the typed address, which matched the record's e-mail under text
        ' compare.
        MAIL.To.Add(XEMAIL)

        ' A send failure only shows a message and leaves RETCOD unchanged. Finally releases the
        ' client and the message in both cases.
        Try
            smtp.Send(MAIL)
            MsgBox("EMAIL: " & XEMAIL & vbCrLf & " ENVIADO COM SUCESSO!", vbInformation)
        Catch
            MsgBox("*** EMAIL: " & XEMAIL & vbCrLf & "  NÃO FOI ENVIADO. ***", vbCritical)
        Finally
            smtp.Dispose()
            MAIL.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Enter moves focus from the document field to e-mail, then to city, then to UF, and finally
    ''' to the request button.
    ''' </summary>
    Private Sub TXTCGC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCGC.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTEMAIL.Focus()
        End If
    End Sub
    Private Sub TXTEMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTEMAIL.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTCIDADE.Focus()
        End If
    End Sub
    Private Sub TXTCIDADE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTCIDADE.KeyPress
        If e.KeyChar = Chr(13) Then
            TXTUF.Focus()
        End If
    End Sub
    Private Sub TXTUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTUF.KeyPress
        If e.KeyChar = Chr(13) Then
            BTSOLICITAR.Focus()
        End If
    End Sub
End Class
