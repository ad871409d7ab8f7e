Imports System.Net
Imports System.Text
Imports System.IO
Imports System.IO.Compression

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime.Exception
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports System.Drawing
Imports System.Security.Cryptography

''' <summary>
''' Hosts one AutoCAD command and a set of Lisp-callable functions. The class keeps no fields, so
''' every function works only from its ResultBuffer arguments and returns its own result buffer. The
''' private helpers below are shared by the map launchers, the CAR lookup, the shapefile writers and
''' the ZIP reader.
''' </summary>
Public Class ClassCONFRO
    Implements IExtensionApplication
    ''' <summary>
    ''' AutoCAD calls this once when the assembly loads, and calls Terminate when it unloads; both
    ''' are empty, so nothing is prepared before the commands run and nothing has to be released.
    ''' </summary>
    Private Sub IExtensionApplication_Initialize() Implements IExtensionApplication.Initialize

    End Sub

    Private Sub IExtensionApplication_Terminate() Implements IExtensionApplication.Terminate

    End Sub
    ''' <summary>
    ''' Registered as CONFRO2000SICNET at the AutoCAD command line. Application.ShowModalDialog
    ''' blocks the command until the user closes the form.
    ''' </summary>
    <CommandMethod("CONFRO2000SICNET")> Public Sub NewCmd()
        ' Creates and shows a new AutoCAD form
        Dim frm2 As New FRMCONFRO()
        Call Application.ShowModalDialog(frm2)
    End Sub


    'GERENCIAMENTO DE DADOS 
    <LispFunction("FCUMAPSICAR")>
    Public Function FCUMAPSICAR(rbfArgs As ResultBuffer) As ResultBuffer
        ' Arguments are read by position in the order the Lisp caller passes them: document code,
        ' latitude, longitude, state. This happens before the Try, so a call with fewer than four
        ' arguments throws into the Lisp caller instead of returning 1.
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        Dim codigo As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim latitude As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value
        Dim longitude As String = CType(VARIAVEIS_LISP.GetValue(2), TypedValue).Value
        Dim UF As String = CType(VARIAVEIS_LISP.GetValue(3), TypedValue).Value

        ' The result here follows the reverse of the map launchers below: 0 means the link was
        ' obtained and opened, and 1 means any failure.
        Dim retorno As Integer = 1
        Dim linkMapa As String = ""

        ' The body is built by concatenation. Code and state become quoted JSON strings, while
        ' latitude and longitude are inserted bare, so they must already be numeric text with a
        ' dot decimal, e.g. -15.79; a comma decimal would not give valid JSON.
        Dim jsonBody As String =
        "{""cpfCnpj"":""" & codigo & """," &
        """latitude"":" & latitude & "," &
        """longitude"":" & longitude & "," &
        """uf"":""" & UF & """}"


        Try
            ' GARANTE TLS 1.2 MESMO EM .NET FRAMEWORK MAIS ANTIGO
            Try
                ' SecurityProtocol is process-wide, so this setting also applies to every later
                ' request made in the AutoCAD session. The inner Catch only warns and lets the
                ' request go on with the protocol that was set before.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Catch
                MsgBox("Aviso: TLS 1.2 não disponível, usando protocolo padrão")
            End Try

            ' 1. SOLICITAR TOKEN
            Dim request As WebRequest = WebRequest.Create("https://api-mapas.example/api/MapaApi/solicitar-token")
            ' The content length must be set before GetRequestStream, and it comes from the UTF-8
            ' byte count rather than the string length, since accented characters take two bytes.
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Timeout = 30000 '30 segundos

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jsonBody)
            request.ContentLength = byteArray.Length

            ' Writing and closing the request stream sends the body. GetResponse then waits for
            ' the reply and throws a WebException on a non-success status, which the outer Catch
            ' turns into retorno 1.
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            Using response As WebResponse = request.GetResponse()
            Dim responseStream As Stream = response.GetResponseStream()
            Using reader As New StreamReader(responseStream)
            Dim responseFromServer As String = reader.ReadToEnd()

            ' The reply is searched as plain text, not parsed as JSON; only a "url" key whose
            ' value is a quoted string yields a link.
            If responseFromServer.Contains("""url"":") Then
                ' IndexOf returns -1 when the quoted form is absent, which makes the start 6, so
                ' the > 6 test below means "found". Example: if "url":" begins at index 10, the
                ' value starts at 17 and ends at the next double quote.
                Dim urlStartIndex As Integer = responseFromServer.IndexOf("""url"":""") + 7
                Dim urlEndIndex As Integer = responseFromServer.IndexOf("""", urlStartIndex)

                If urlStartIndex > 6 And urlEndIndex > urlStartIndex Then
                    linkMapa = responseFromServer.Substring(urlStartIndex, urlEndIndex - urlStartIndex)
                    Dim uriMapa As Uri = Nothing
                    ' Only absolute http or https links are handed to the shell. Any other scheme
                    ' or a malformed value leaves retorno at 1 without opening anything.
                    If Uri.TryCreate(linkMapa, UriKind.Absolute, uriMapa) AndAlso
                       (uriMapa.Scheme = Uri.UriSchemeHttps OrElse uriMapa.Scheme = Uri.UriSchemeHttp) Then
                        Dim browser As New ProcessStartInfo()
                        browser.FileName = linkMapa
                        ' UseShellExecute makes Windows open the URL with the default browser; the
                        ' window settings are passed along to that launch.
                        browser.UseShellExecute = True

                        browser.CreateNoWindow = True
                        browser.WindowStyle = ProcessWindowStyle.Maximized
                        Process.Start(browser)
                        retorno = 0
                    End If
                End If
            End If

            End Using
            End Using

        Catch ex As WebException
            ' Only the exception message reaches the user; the server's error body is not shown,
            ' and the function still returns the (1) list.
            MsgBox("ERRO WEB: " & ex.Message)
            If ex.Response IsNot Nothing Then
                Dim errorStream As Stream = ex.Response.GetResponseStream()
                Dim errorReader As New StreamReader(errorStream)
                errorReader.Close()
            End If
            retorno = 1
        Catch ex As System.Exception
            MsgBox("ERRO: " & ex.Message)
            retorno = 1
        End Try

        ' The result is a one-element list, e.g. (0) on success, while the other launchers return
        ' a bare integer.
        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.ListBegin), ' abre lista 
            New TypedValue(LispDataType.Int16, retorno),
            New TypedValue(LispDataType.ListEnd)) ' fecha a lista

        Return resbuf
    End Function
    <LispFunction("FCCONFROSIGEF")>
    Public Function FCCONFROTOPO(rbfArgs As ResultBuffer) As ResultBuffer
        ' 1 means the browser was launched and 0 means the launch threw; the region code only
        ' picks which site opens. Lisp calls this as FCCONFROSIGEF, the attribute name, not the
        ' method name.
        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        Dim lat As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim lon As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value
        Dim tipoMapaStr As String = CType(VARIAVEIS_LISP.GetValue(2), TypedValue).Value


        ' The coordinates go to the clipboard as "lat,lon", e.g. "-15.79,-47.88", so the user can
        ' paste them into the opened site. This runs outside the Try, so a clipboard failure is
        ' not turned into a 0 result.
        My.Computer.Clipboard.SetText(lat & "," & lon)

        Try
            Dim linkRegiao As String
            ' Region codes are compared as text. "0" to "5" pick a regional site; anything else,
            ' including "6" or an empty string, falls back to the general one.
            Select Case tipoMapaStr
                Case "0"
                    linkRegiao = "https://mapas-norte.example/"
                Case "1"
                    linkRegiao = "https://mapas-nordeste.example/"
                Case "2"
                    linkRegiao = "https://mapas-centro-oeste.example/"
                Case "3"
                    linkRegiao = "https://mapas-sudeste-sp-rj-es.example/"
                Case "4"
                    linkRegiao = "https://mapas-sudeste-mg.example/"
                Case "5"
                    linkRegiao = "https://mapas-sul.example/"
                Case Else
                    linkRegiao = "https://mapas-geral.example/"
            End Select

            ' Process.Start through the shell hands the URL to the default browser. A launch
            ' failure lands in the Catch, which returns 0 and shows the message.
            Dim browser As New ProcessStartInfo()
            browser.FileName = linkRegiao
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)

            retorno = 1
        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))
        Return resbuf
    End Function

    ''' <summary>
    ''' Same flow and 1/0 result as FCCONFROSIGEF, with the CAR set of sites; Lisp calls it as
    ''' FCCONFROSICAR.
    ''' </summary>
    <LispFunction("FCCONFROSICAR")>
    Public Function FCCONFROSICARMICRO(rbfArgs As ResultBuffer) As ResultBuffer

        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        Dim lat As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim lon As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value
        Dim tipoMapaStr As String = CType(VARIAVEIS_LISP.GetValue(2), TypedValue).Value


        ' The clipboard copy happens before the region choice, so it is done even when the launch
        ' later fails.
        My.Computer.Clipboard.SetText(lat & "," & lon)
        Try
            Dim linkRegiao As String
            Select Case tipoMapaStr
                Case "0"
                    linkRegiao = "https://mapas-sicar-norte.example/"
                Case "1"
                    linkRegiao = "https://mapas-sicar-nordeste.example/"
                Case "2"
                    linkRegiao = "https://mapas-sicar-centro-oeste.example/"
                Case "3"
                    linkRegiao = "https://mapas-sicar-sp-rj-es.example/"
                Case "4"
                    linkRegiao = "https://mapas-sicar-mg.example/"
                Case "5"
                    linkRegiao = "https://mapas-sicar-sul.example/"
                Case Else
                    linkRegiao = "https://mapas-sicar.example/"
            End Select


            Dim browser As New ProcessStartInfo()
            browser.FileName = linkRegiao
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)

            retorno = 1

        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))

        Return resbuf
    End Function

    ''' <summary>
    ''' Same flow and 1/0 result as FCCONFROSIGEF, with the WMS set of sites; Lisp calls it as
    ''' FCCONFROSIGEFWMS.
    ''' </summary>
    <LispFunction("FCCONFROSIGEFWMS")>
    Public Function FCCONFROTOPOWMS(rbfArgs As ResultBuffer) As ResultBuffer
        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        Dim lat As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim lon As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value
        Dim tipoMapaStr As String = CType(VARIAVEIS_LISP.GetValue(2), TypedValue).Value


        My.Computer.Clipboard.SetText(lat & "," & lon)

        Try
            Dim linkRegiao As String
            Select Case tipoMapaStr
                Case "0"
                    linkRegiao = "https://mapas-sigef-norte-wms.example/"
                Case "1"
                    linkRegiao = "https://mapas-sigef-nordeste-wms.example/"
                Case "2"
                    linkRegiao = "https://mapas-sigef-centrooeste-wms.example/"
                Case "3"
                    linkRegiao = "https://mapas-sigef-sp-rj-es-wms.example/"
                Case "4"
                    linkRegiao = "https://mapas-sigef-mg-wms.example/"
                Case "5"
                    linkRegiao = "https://mapas-sigef-sul-wms.example/"
                Case Else
                    linkRegiao = "https://mapas-sigef-wms.example/"
            End Select

            Dim browser As New ProcessStartInfo()
            browser.FileName = linkRegiao
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)

            retorno = 1
        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))
        Return resbuf
    End Function
    ''' <summary>
    ''' Same flow and 1/0 result as FCCONFROSIGEF, with the CAR WMS sites; Lisp calls it as
    ''' FCCONFROSICARWMS.
    ''' </summary>
    <LispFunction("FCCONFROSICARWMS")>
    Public Function FCCONFROSICARMICROWMS(rbfArgs As ResultBuffer) As ResultBuffer
        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        Dim lat As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim lon As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value
        Dim tipoMapaStr As String = CType(VARIAVEIS_LISP.GetValue(2), TypedValue).Value


        My.Computer.Clipboard.SetText(lat & "," & lon)

        Try
            Dim linkRegiao As String
            Select Case tipoMapaStr
                Case "0"
                    linkRegiao = "https://mapas-sicar-norte-wms.example/"
                Case "1"
                    linkRegiao = "https://mapas-sicar-nordeste-wms.example/"
                Case "2"
                    linkRegiao = "https://mapas-sicar-centro-oeste-wms.example/"
                Case "3"
                    linkRegiao = "https://mapas-sicar-sp-rj-es-wms.example/"
                Case "4"
                    linkRegiao = "https://mapas-sicar-mg-wms.example/"
                Case "5"
                    linkRegiao = "https://mapas-sicar-sul-wms.example/"
                Case Else
                    linkRegiao = "https://mapas-sicar-wms.example/"
            End Select

            Dim browser As New ProcessStartInfo
            browser.FileName = linkRegiao
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)
            retorno = 1
        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))
        Return resbuf
    End Function

    <LispFunction("FCCONFROGEOSERVER")>
    Public Function FCCONFROGEOSERVER(rbfArgs As ResultBuffer) As ResultBuffer

        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        ' The single argument is converted to Integer, so the Lisp side must pass a number; 1 and
        ' 2 select a GeoServer preview page.
        Dim tipoMapaStr As Integer = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value


        Try
            Dim linkGeoserver As String

            Select Case tipoMapaStr
                Case 1
                    linkGeoserver = "https://geoserver.example/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?2&filter=false"

                Case 2
                    linkGeoserver = "https://geoserver.car.gov.br/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?3&filter=false"

                ' Any other value leaves the file name empty. Process.Start then throws on the
                ' empty name, and the Catch returns 0 and shows the message.
                Case Else
                    linkGeoserver = ""
            End Select


            Dim browser As New ProcessStartInfo()
            browser.FileName = linkGeoserver
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)

            retorno = 1

        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))

        Return resbuf
    End Function
    <LispFunction("FCCONFROUMAP")>
    Public Function FCCONFROUMAP(rbfArgs As ResultBuffer) As ResultBuffer

        Dim retorno As Integer
        Dim VARIAVEIS_LISP As Array = rbfArgs.AsArray()

        ' Only latitude and longitude are read here; unlike the regional launchers, nothing is
        ' copied to the clipboard.
        Dim lat As String = CType(VARIAVEIS_LISP.GetValue(0), TypedValue).Value
        Dim lon As String = CType(VARIAVEIS_LISP.GetValue(1), TypedValue).Value

        Try
            Dim link As String = "https://mapas-arcgis.example/apps/Embed/index.html?webmap=WEBMAP_ID"
            link &= "&zoom=true"
            link &= "&previewImage=false"
            link &= "&scale=true"
            link &= "&legendlayers=true"
            link &= "&disable_scroll=false"
            link &= "&theme=light"
            ' Latitude and longitude are appended unescaped, separated by ";". The rest of the
            ' marker is fixed text, where %20 already escapes the space in the label.
            link &= "&marker=" & lat & ";" & lon
            link &= ";;Ponto%20Indicado;;TOPOCAD2000"


            Dim browser As New ProcessStartInfo
            browser.FileName = link
            browser.UseShellExecute = True
            browser.CreateNoWindow = True
            browser.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browser)
            retorno = 1

        Catch ex As System.Exception
            retorno = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim resbuf As New ResultBuffer(
            New TypedValue(LispDataType.Int16, retorno))

        Return resbuf
    End Function
    ''' <summary>
    ''' The result is one of three things: an "ERRO: ..." text; nil when the query worked but
    ''' returned no usable feature; or a list with one sublist per feature, holding eight text
    ''' fields followed by a list of two-number points.
    ''' </summary>
    <LispFunction("FCCONSULTASICAR")>
    Public Function FCCONSULTASICAR(rbfArgs As ResultBuffer) As ResultBuffer
        Dim codigo As String = ""
        Dim uf As String = ""
        Dim erro As String = ""
        Dim xmls As List(Of String) = Nothing

        Try
            Dim VARS As Array = rbfArgs.AsArray()
            If VARS.Length > 0 Then
                ' Any failure reading the first argument, including a missing or non-text one,
                ' leaves the code empty, so the function returns the "not informed" text instead
                ' of throwing.
                codigo = CStr(CType(VARS.GetValue(0), TypedValue).Value).Trim()
            End If
        Catch
            codigo = ""
        End Try

        If codigo = "" Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: CODIGO NAO INFORMADO"))
        End If

        uf = ""
        ' The state is the first two characters of the code, lowercased: a code starting "MT-"
        ' gives "mt", which SICARBAIXAR turns into the layer sicar_imoveis_mt. A one-character
        ' code leaves it empty.
        If codigo.Length >= 2 Then uf = LCase(codigo.Substring(0, 2))
        If uf = "" Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: UF NAO IDENTIFICADA NO CODIGO"))
        End If

        Try
            ' TLS 1.2 is set first, then TLS 1.1 is OR-ed in so both are allowed. Each step
            ' swallows its own failure and keeps the earlier setting, and the change applies to
            ' the whole process.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Catch
        End Try
        Try
            System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls11
        Catch
        End Try

        xmls = Nothing
        erro = ""
        ' The lambda runs on the worker thread started by SICARPROGRESSO and reports back only
        ' through the captured erro and xmls variables. They are read after SICARPROGRESSO
        ' returns, which happens only after the dialog has closed, and the dialog closes when the
        ' worker ends.
        Dim ativo As System.Threading.ThreadStart = Sub()
                                                        Dim res As String = ""
                                                        Try
                                                            res = SICARBAIXAR(uf, codigo)
                                                        Catch ex As WebException
                                                            erro = "ERRO: FALHA DE CONEXAO - " & ex.Message
                                                            res = ""
                                                        Catch ex As System.Exception
                                                            erro = "ERRO: " & ex.Message
                                                            res = ""
                                                        End Try
                                                        If res = "" Then Exit Sub
                                                        Dim fs = SICARFEATURES(res)
                                                        ' xmls stays Nothing when the response has no
                                                        ' features, so the code below returns nil rather
                                                        ' than an error text.
                                                        If fs.Count > 0 Then xmls = fs
                                                    End Sub
        SICARPROGRESSO("CONSULTANDO SICAR (CAR)...", ativo)

        If xmls Is Nothing OrElse xmls.Count = 0 Then
            If erro <> "" Then
                Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), erro))
            Else
                Return New ResultBuffer(New TypedValue(CInt(LispDataType.Nil)))
            End If
        End If

        Dim rbf As New ResultBuffer()
        rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))

        Dim i As Integer
        For i = 0 To xmls.Count - 1
            Dim feat As String = xmls.Item(i)
            ' Each feature is reduced to the coordinate pairs of its first ring. Features with
            ' fewer than three points fall into the empty Then branch and are skipped, so the list
            ' can hold fewer entries than the server returned.
            Dim pts As List(Of Double()) = SICARPTS(SICARCOORDS(feat))

            If pts.Count < 3 Then
            Else
                rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                ' Positions 1 to 8 of each sublist are always text. SICARPROPQ tries alternative
                ' field names in order, and a field found under none of them becomes "".
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROP(feat, "cod_imovel"))) '1
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"municipio", "nom_munici", "nome_munic"}))) '2
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"uf", "cod_estado", "sigla_uf"})))  '3
                Dim area = SICARPROPQ(feat, New String() {"area", "num_area", "num_area_h"}) '4
                rbf.Add(New TypedValue(CInt(LispDataType.Text), area))
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"m_fiscal", "num_modulo", "modulo"})))  '5
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"tipo_imovel", "tipo_imove", "tipo"})))  '6
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"status_imovel", "ind_status", "status"})))  '7
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICARPROPQ(feat, New String() {"condicao", "des_condic", "condicao_i"})))  '8

                rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                Dim j As Integer
                For j = 0 To pts.Count - 1
                    rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                    ' Each pair is emitted with its second value first: a position [-55.1,-12.3]
                    ' from SICARPTS becomes (-12.3 -55.1) in the Lisp list.
                    rbf.Add(New TypedValue(CInt(LispDataType.Double), pts.Item(j)(1)))
                    rbf.Add(New TypedValue(CInt(LispDataType.Double), pts.Item(j)(0)))
                    rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
                Next j
                rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
                rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
            End If
        Next i

        rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
        Return rbf
    End Function
    ''' <summary>
    ''' Builds a WFS 1.0.0 GetFeature request for the state's layer. It asks for GeoJSON output, at
    ''' most one feature, and coordinates in EPSG:4674. Network and HTTP errors propagate as
    ''' exceptions to the worker lambda in FCCONSULTASICAR.
    ''' </summary>
    Private Function SICARBAIXAR(XUF As String, XCOD As String) As String
        ' Single quotes in the code are doubled so they stay inside the CQL string literal: O'X
        ' becomes cod_imovel='O''X'. The whole filter is percent-escaped when it is appended to
        ' the URL.
        Dim FILTRO As String = "cod_imovel='" & XCOD.Replace("'", "''") & "'"

        Dim XURL As String = "https://geoserver.car.gov.br/geoserver/sicar/ows"
        XURL &= "?service=WFS&version=1.0.0&request=GetFeature"
        XURL &= "&typeName=" & System.Uri.EscapeDataString("sicar:sicar_imoveis_" & XUF)
        XURL &= "&outputFormat=" & System.Uri.EscapeDataString("application/json")
        XURL &= "&maxFeatures=1"
        XURL &= "&srsName=EPSG:4674"
        XURL &= "&CQL_FILTER=" & System.Uri.EscapeDataString(FILTRO)

        Dim RQ As System.Net.HttpWebRequest = System.Net.WebRequest.Create(XURL)
        RQ.Method = "GET"
        RQ.UserAgent = "Mozilla/5.0 (Windows NT 10.0; Win64; x64) TOPOCAD2000/1.0"
        ' 180000 ms is three minutes. The whole body is read as UTF-8 text and returned unparsed.
        RQ.Timeout = 180000
        Using RS As System.Net.WebResponse = RQ.GetResponse()
            Using SR As New System.IO.StreamReader(RS.GetResponseStream(), System.Text.Encoding.UTF8)
                Return SR.ReadToEnd()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Shows a modal marquee dialog while worker runs on a separate thread, and returns only after
    ''' the dialog has been closed.
    ''' </summary>
    Private Sub SICARPROGRESSO(titulo As String, worker As System.Threading.ThreadStart)
        Dim DLG As New System.Windows.Forms.Form()
        DLG.Text = titulo
        DLG.Width = 420
        DLG.Height = 130
        DLG.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        DLG.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' With ControlBox off the user has no close button, so the dialog ends only through the
        ' worker thread's Finally block.
        DLG.ControlBox = False
        DLG.MinimizeBox = False
        DLG.MaximizeBox = False
        DLG.ShowInTaskbar = False
        DLG.TopMost = True

        Dim LBL As New System.Windows.Forms.Label()
        LBL.Text = "Consultando o servidor do CAR, aguarde..."
        LBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        LBL.SetBounds(10, 15, 390, 30)

        Dim BARRA As New System.Windows.Forms.ProgressBar()
        BARRA.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        BARRA.MarqueeAnimationSpeed = 30
        BARRA.SetBounds(15, 55, 380, 22)

        DLG.Controls.Add(LBL)
        DLG.Controls.Add(BARRA)

        ' The Finally block runs whether worker returns or throws, so the dialog is always closed.
        ' BeginInvoke moves Close onto the UI thread that owns the form, because the form must not
        ' be touched from the worker thread.
        Dim TRD As New System.Threading.Thread(
            Sub()
                Try
                    worker.Invoke()
                Finally
                    Try
                        If DLG.IsHandleCreated Then
                            DLG.BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() DLG.Close()))
                        End If
                    Catch
                    End Try
                End Try
            End Sub)
        ' As a background thread, a request still running does not keep the process alive at exit.
        TRD.IsBackground = True

        ' Starting the thread from Shown ensures the form's handle exists before the worker can
        ' finish, so the IsHandleCreated check and BeginInvoke work even for a very fast worker.
        AddHandler DLG.Shown, Sub() TRD.Start()
        Try
            ' ShowDialog blocks this thread but keeps pumping messages, so the marquee animates.
            ' If ShowDialog itself throws, worker is run directly on this thread with no dialog.
            DLG.ShowDialog()
        Catch
            worker.Invoke()
        End Try
        DLG.Dispose()
    End Sub
    ''' <summary>
    ''' Splits the "features" array of a GeoJSON FeatureCollection into one string per feature by
    ''' counting brace depth from the array's '['. Example: {"features":[{"a":{}},{"b":1}]} yields
    ''' {"a":{}} and {"b":1}. With no "features" key or no '[' the list is empty.
    ''' </summary>
    Private Function SICARFEATURES(XJSON As String) As List(Of String)
        Dim SAIDA As New List(Of String)
        Dim IDXF As Integer = XJSON.IndexOf("""features""")
        If IDXF < 0 Then Return SAIDA
        Dim IDXA As Integer = XJSON.IndexOf("["c, IDXF)
        If IDXA < 0 Then Return SAIDA

        Dim NIVEL As Integer = 0
        Dim INICIO As Integer = -1
        Dim I As Integer
        For I = IDXA + 1 To XJSON.Length - 1
            Dim CH As Char = XJSON(I)
            If CH = "{"c Then
                ' Depth 0 marks the start of a top-level feature object; nested objects such as
                ' geometry and properties only raise the depth.
                If NIVEL = 0 Then INICIO = I
                NIVEL += 1
            ElseIf CH = "}"c Then
                NIVEL -= 1
                If NIVEL = 0 AndAlso INICIO >= 0 Then
                    SAIDA.Add(XJSON.Substring(INICIO, I - INICIO + 1))
                    INICIO = -1
                End If
            ElseIf CH = "]"c AndAlso NIVEL = 0 Then
                Exit For
            End If
        Next I
        Return SAIDA
    End Function
    ''' <summary>
    ''' Returns the value after the first occurrence of the quoted key anywhere in the feature text,
    ''' geometry included. Quoted values come back without quotes. Bare values run to the next comma
    ''' or '}', so "area": 12.5, gives "12.5". JSON null and a missing key both give "".
    ''' </summary>
    Private Function SICARPROP(XFEAT As String, XKEY As String) As String
        Dim PADRAO As String = """" & XKEY & """"
        Dim POS As Integer = XFEAT.IndexOf(PADRAO)
        If POS < 0 Then Return ""

        Dim DP As Integer = XFEAT.IndexOf(":"c, POS + PADRAO.Length)
        If DP < 0 Then Return ""

        Dim I As Integer = DP + 1
        ' Spaces after the colon are skipped, so "area":12.5 and "area": 12.5 read the same.
        Do While I < XFEAT.Length AndAlso XFEAT(I) = " "c
            I += 1
        Loop
        If I >= XFEAT.Length Then Return ""

        If XFEAT(I) = """"c Then
            Dim FIM As Integer = XFEAT.IndexOf(""""c, I + 1)
            If FIM < 0 Then Return ""
            Return XFEAT.Substring(I + 1, FIM - I - 1)
        Else
            Dim FIM As Integer = I
            Do While FIM < XFEAT.Length AndAlso XFEAT(FIM) <> ","c AndAlso XFEAT(FIM) <> "}"c
                FIM += 1
            Loop
            Dim V As String = XFEAT.Substring(I, FIM - I).Trim()
            If V = "null" Then V = ""
            Return V
        End If
    End Function
    ''' <summary>
    ''' Returns the first non-empty value among the candidate keys, in order. For
    ''' {"municipio","nom_munici"}, a feature that has only nom_munici yields that value; "" if none
    ''' matches.
    ''' </summary>
    Private Function SICARPROPQ(XFEAT As String, XKEYS As String()) As String
        Dim J As Integer
        For J = 0 To XKEYS.Length - 1
            Dim V As String = SICARPROP(XFEAT, XKEYS(J))
            If V <> "" Then Return V
        Next J
        Return ""
    End Function
    ''' <summary>
    ''' Returns the bracketed text of the first ring of the first geometry. For
    ''' "coordinates":[[[1,2],[3,4]]] the result is [[1,2],[3,4]]. It returns "" when the key or the
    ''' matching bracket is missing.
    ''' </summary>
    Private Function SICARCOORDS(XJSON As String) As String
        Dim P As Integer = XJSON.IndexOf("""coordinates""")
        If P < 0 Then Return ""
        Dim I1 As Integer = XJSON.IndexOf("["c, P)
        If I1 < 0 Then Return ""
        ' The block starts at the first ring, the last "[[" before its first number, so the
        ' holes and the other parts of a multipart parcel stay out of the one outline.
        Do While I1 + 2 < XJSON.Length AndAlso XJSON(I1 + 2) = "["c
            I1 += 1
        Loop
        ' Depth counting starts at the ring's own '[', so the matching ']' closes exactly that
        ' ring. For [[1,2],[3,4]] the depth goes 1,2,1,2,1,0 and stops on the last character.
        Dim NIVEL As Integer = 0
        Dim I2 As Integer = -1
        Dim I As Integer
        For I = I1 To XJSON.Length - 1
            Dim CH As Char = XJSON(I)
            If CH = "["c Then
                NIVEL += 1
            ElseIf CH = "]"c Then
                NIVEL -= 1
                If NIVEL = 0 Then
                    I2 = I
                    Exit For
                End If
            End If
        Next I
        If I2 < 0 Then Return ""

        Return XJSON.Substring(I1, I2 - I1 + 1)
    End Function
    ''' <summary>
    ''' Returns how many numbers make up one position: the commas plus one in the first innermost
    ''' bracket that holds a digit. [[1,2,3],[4,5,6]] gives 3 and [[1,2]] gives 2. With no such
    ''' bracket it returns 2.
    ''' </summary>
    Private Function SICARPASSO(XBLOCO As String) As Integer
        Dim ULT As Integer = -1
        Dim I As Integer
        For I = 0 To XBLOCO.Length - 1
            Dim CH As Char = XBLOCO(I)
            If CH = "["c Then
                ULT = I
            ElseIf CH = "]"c Then
                If ULT >= 0 Then
                    Dim CONTEUDO As String = XBLOCO.Substring(ULT + 1, I - ULT - 1)
                    Dim VIR As Integer = 1
                    Dim K As Integer
                    Dim TEMDIG As Boolean = False
                    For K = 0 To CONTEUDO.Length - 1
                        Dim CC As Char = CONTEUDO(K)
                        If (CC >= "0"c And CC <= "9"c) Then TEMDIG = True
                        If CC = ","c Then VIR += 1
                    Next K
                    If TEMDIG Then Return VIR
                End If
                ' Resetting after each ']' means an outer bracket, whose content spans inner
                ' brackets, is never measured.
                ULT = -1
            End If
        Next I
        Return 2
    End Function
    ''' <summary>
    ''' Pulls every number from the block in order, then pairs them by stepping through the flat
    ''' list by the position size. With three values per position, 1,2,3,4,5,6 becomes (1,2),(4,5),
    ''' dropping each third value. A trailing lone number is dropped because a pair needs K+1 in
    ''' range.
    ''' </summary>
    Private Function SICARPTS(XBLOCO As String) As List(Of Double())
        Dim NUMS As New List(Of Double)
        Dim TOKEN As New System.Text.StringBuilder()
        Dim I As Integer
        For I = 0 To XBLOCO.Length - 1
            Dim CH As Char = XBLOCO(I)
            ' Digits, point, sign and exponent letters build a token, and any other character ends
            ' it. Tokens that do not parse, such as a lone "-", are skipped.
            If (CH >= "0"c And CH <= "9"c) Or CH = "."c Or CH = "-"c Or CH = "e"c Or CH = "E"c Or CH = "+"c Then
                TOKEN.Append(CH)
            Else
                If TOKEN.Length > 0 Then
                    Dim NUM As Double
                    If Double.TryParse(TOKEN.ToString(), System.Globalization.NumberStyles.Float,
                                       System.Globalization.CultureInfo.InvariantCulture, NUM) Then NUMS.Add(NUM)
                    TOKEN.Length = 0
                End If
            End If
        Next I
        ' The last token is flushed after the loop, since no separator follows it.
        If TOKEN.Length > 0 Then
            Dim NUM As Double
            If Double.TryParse(TOKEN.ToString(), System.Globalization.NumberStyles.Float,
                               System.Globalization.CultureInfo.InvariantCulture, NUM) Then NUMS.Add(NUM)
        End If

        Dim PASSO As Integer = SICARPASSO(XBLOCO)
        ' The step is kept at two or more, so pairs never overlap.
        If PASSO < 2 Then PASSO = 2

        Dim SAIDA As New List(Of Double())
        Dim K As Integer = 0
        Do While K + 1 < NUMS.Count
            Dim PAR(1) As Double
            PAR(0) = NUMS.Item(K)
            PAR(1) = NUMS.Item(K + 1)
            SAIDA.Add(PAR)
            K += PASSO
        Loop
        Return SAIDA
    End Function
    ''' <summary>
    ''' Writes a single-polygon shapefile set (.shp, .shx, .dbf, .prj, .cpg). The Lisp call passes
    ''' the path, a tab-separated attribute string, then the vertices. It returns the .shp path as
    ''' text, or an "ERRO: ..." text.
    ''' </summary>
    <LispFunction("FCEXPORTASHP")>
    Public Function FCEXPORTASHP(rbfArgs As ResultBuffer) As ResultBuffer

        Dim XCAMINHO As String = ""
        Dim XCAMPOS As String = ""
        Dim XXS As New List(Of Double)
        Dim XYS As New List(Of Double)

        Try
            Dim VARS As TypedValue() = rbfArgs.AsArray()
            If VARS.Length < 3 Then
                Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: ARGUMENTOS INSUFICIENTES"))
            End If

            XCAMINHO = CType(VARS(0).Value, String)
            XCAMPOS = CType(VARS(1).Value, String)

            Dim POLIATUAL As New List(Of Double) : Dim ini As Boolean = False

            Dim I As Integer
            For I = 2 To VARS.Length - 1
                Dim TT As Integer = VARS(I).TypeCode

                ' A point value is parsed from its text form. Its first number is stored as Y and
                ' its second as X, so the file's X comes from the second value.
                If TT = LispDataType.Point2d Or TT = LispDataType.Point3d Then 'strings para par de cordenadas
                    'SE TIVER AS DUAS INFORMAÇÕES EX: (CODIGO_NASTRO, (COORDENADAS))

                    Try
                        Dim P() As Double = LERPARDOUBLE(VARS(I).Value.ToString())
                        If P.Length >= 2 Then
                            XYS.Add(P(0))
                            XXS.Add(P(1))
                        End If
                    Catch : End Try
                ElseIf TT = LispDataType.ListBegin Then
                    'SE NÃO TIVER A INFORMAÇÃO EX: ((COORDENADAS))
                    ini = True : POLIATUAL = New List(Of Double)
                ElseIf (TT = LispDataType.ListEnd) Then
                    ' On each closing bracket, the first two numbers collected since the last
                    ' opening bracket become one vertex, in the same Y-then-X order. Extra numbers
                    ' such as a height are ignored, and a list with fewer than two numbers adds
                    ' nothing, so closing an outer list is harmless.
                    If POLIATUAL.Count >= 2 Then
                        XYS.Add(POLIATUAL(0))
                        XXS.Add(POLIATUAL(1))
                    End If
                    POLIATUAL = New List(Of Double)
                    ini = False
                ElseIf TT = LispDataType.Double Or TT = LispDataType.Int32 Or TT = LispDataType.Int16 Then
                    Dim V As Double = 0.0
                    ' Integers from Lisp are converted to Double; a value that fails conversion
                    ' becomes 0.0 instead of stopping the export.
                    Try : V = CType(VARS(I).Value, Double) : Catch : V = 0.0 : End Try
                    POLIATUAL.Add(V)

                End If
            Next I

        Catch ex As System.Exception
            ' A failure while reading arguments, such as a non-text path, returns the message
            ' instead of raising into Lisp.
            Return New ResultBuffer(
                New TypedValue(CInt(LispDataType.Text), "ERRO: " & ex.Message))
        End Try

        If XCAMINHO = "" Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: CAMINHO NAO INFORMADO"))
        End If
        ' The extension is stripped case-insensitively, so ".SHP" and ".shp" give the same base
        ' name. Every file below is named as the base plus its own extension.
        If XCAMINHO.ToLower().EndsWith(".shp") Then XCAMINHO = XCAMINHO.Substring(0, XCAMINHO.Length - 4)

        ' At least three vertices are needed before closing. XYS always has the same count,
        ' because both lists are filled together.
        If XXS.Count < 3 Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: GEOMETRIA INSUFICIENTE"))
        End If

        Try
            ' The ring is closed by repeating the first vertex when the first and last differ;
            ' input that is already closed is left as it is.
            If (XXS(0) <> XXS(XXS.Count - 1)) OrElse (XYS(0) <> XYS(XYS.Count - 1)) Then
                XXS.Add(XXS(0))
                XYS.Add(XYS(0))
            End If
            ' ARCSOMA is twice the signed area (the shoelace sum), and a positive value means
            ' counter-clockwise. In that case the lists are reversed so the ring is written
            ' clockwise, as shapefile outer rings require. Example: (0,0),(1,0),(1,1),(0,0) sums
            ' 0+1+0 = 1, so it is reversed.
            Dim ARCSOMA As Double = 0.0
            Dim M As Integer
            For M = 0 To XXS.Count - 2
                ARCSOMA += XXS(M) * XYS(M + 1) - XXS(M + 1) * XYS(M)
            Next M
            If ARCSOMA > 0.0 Then
                XXS.Reverse() : XYS.Reverse()
            End If

            ' The .shp and .shx are written from the same lists, so their record lengths agree.
            ' The .dbf gets one record, matching the one shape.
            SHPGRAVA(XCAMINHO, XXS, XYS)
            SHXGRAVA(XCAMINHO, XXS, XYS)
            DBFGRAVA(XCAMINHO, XCAMPOS)

            ' The .prj declares geographic SIRGAS 2000 (EPSG:4674), the system the CAR query asks
            ' for, so readers take the coordinates as degrees.
            File.WriteAllText(XCAMINHO & ".prj", "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_AmericaS_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101,AUTHORITY[""EPSG"",""7019""]],AUTHORITY[""EPSG"",""6674""]],PRIMEM[""Greenwich"",0,AUTHORITY[""EPSG"",""8901""]],UNIT[""degree"",0.0174532925199433,AUTHORITY[""EPSG"",""9122""]],AUTHORITY[""EPSG"",""4674""]]", Encoding.ASCII)
            ' The .cpg declares ISO-8859-1, matching DBFBYTES, which writes each character code up
            ' to 255 as one byte.
            File.WriteAllText(XCAMINHO & ".cpg", "ISO-8859-1", Encoding.ASCII)
        Catch ex As System.Exception
            Return New ResultBuffer(
                New TypedValue(CInt(LispDataType.Text), "ERRO: " & ex.Message))
        End Try

        Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), XCAMINHO & ".shp"))

    End Function
    Private Function LERPARDOUBLE(ByVal s As String) As Double()
        ' Converte uma string do tipo:
        '   "(515690.500000 8329163.180000)" ---> {515690.500000, 8329163.180000}
        '   "515690.500000 8329163.180000"    ---> {515690.500000, 8329163.180000}

        Dim numeros As New List(Of Double)
        Dim buffer As New System.Text.StringBuilder
        Dim I As Integer

        For I = 0 To s.Length - 1
            Dim ch As Char = s.Chars(I)
            If (ch >= "0"c AndAlso ch <= "9"c) OrElse
               ch = "."c OrElse
               ch = "-"c OrElse
               ch = "e"c OrElse
               ch = "E"c OrElse
               ch = "+"c Then

                buffer.Append(ch)
            Else
                ' Any character outside the numeric set, including comma, space and parentheses,
                ' ends a number: "(1.5,2e3)" gives {1.5, 2000}.
                If buffer.Length > 0 Then
                    Dim valor As Double
                    If Double.TryParse(buffer.ToString,
                                       Globalization.NumberStyles.Float,
                                       Globalization.CultureInfo.InvariantCulture,
                                       valor) Then
                        numeros.Add(valor)
                    End If
                    buffer.Length = 0
                End If
            End If
        Next

        '  Pegar último número se houver
        If buffer.Length > 0 Then
            Dim valor As Double
            If Double.TryParse(buffer.ToString,
                               Globalization.NumberStyles.Float,
                               Globalization.CultureInfo.InvariantCulture,
                               valor) Then
                numeros.Add(valor)
            End If
        End If

        Return numeros.ToArray
    End Function
    Private Sub WBE32(ByVal bw As BinaryWriter, ByVal v As Integer)
        ' Grava inteiro de 32 bits em big-endian (ordem dos bytes inversa)
        Dim B(3) As Byte

        ' Shift binds tighter than And, so each line isolates one byte: 9994 gives 0, 0, 39, 10,
        ' since 39*256+10 = 9994. The shapefile uses this big-endian form only for file code, file
        ' length and record headers; BinaryWriter writes everything else little-endian.
        B(0) = CByte(v >> 24 And 255)
        B(1) = CByte(v >> 16 And 255)
        B(2) = CByte(v >> 8 And 255)
        B(3) = CByte(v And 255)

        bw.Write(B)
    End Sub
    Private Sub SHPBBOX(ByVal XS As List(Of Double), ByVal YS As List(Of Double), ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
        ' Calcula e retorna a caixa delimitadora dos pontos
        Dim I As Integer

        ' Needs at least one point, and YS at least as long as XS; an empty list throws on
        ' Item(0).
        xmin = XS.Item(0)
        xmax = XS.Item(0)
        ymin = YS.Item(0)
        ymax = YS.Item(0)

        For I = 1 To XS.Count - 1
            If XS.Item(I) < xmin Then xmin = XS.Item(I)
            If XS.Item(I) > xmax Then xmax = XS.Item(I)
            If YS.Item(I) < ymin Then ymin = YS.Item(I)
            If YS.Item(I) > ymax Then ymax = YS.Item(I)
        Next I
    End Sub
    Private Sub SHPGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))
        ' Grava nuvem formando FEIÇÃO no formato "Polygon" SHAPEFILE .SHP (Shape Format)
        Dim NP As Integer = XS.Count
        Dim XMIN As Double, YMIN As Double, XMAX As Double, YMAX As Double
        SHPBBOX(XS, YS, XMIN, YMIN, XMAX, YMAX)
        ' Lengths are in 16-bit words. The record content is 48 bytes of fixed fields (type, box,
        ' part and point counts, one part index) plus 16 bytes per point: 24 + 8·NP words. The
        ' file adds the 100-byte header and the 8-byte record header, 54 words more. Example: NP =
        ' 5 gives 64 and 118 words, a 236-byte file.
        Dim TAMREGSHX As Integer = 24 + 8 * NP
        Dim TAMANHO As Integer = 78 + 8 * NP
        Dim FS As FileStream = New FileStream(ARQ & ".shp", FileMode.Create)
        Dim BW As BinaryWriter = New BinaryWriter(FS)
        Dim I As Integer
        ' File header: code 9994 and five unused zeros, then the file length, all big-endian.
        ' Version 1000 and shape type 5 (Polygon) follow as 4-byte little-endian Int32s, because
        ' the literals are Integers.
        WBE32(BW, 9994)
        For I = 1 To 5
            WBE32(BW, 0)
        Next I
        WBE32(BW, TAMANHO)
        BW.Write(1000)
        BW.Write(5)
        ' The same box goes into the file header and the record. The four zero doubles fill the Z
        ' and M ranges, which type 5 does not use.
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        BW.Write(0.000000)
        BW.Write(0.000000)
        BW.Write(0.000000)
        BW.Write(0.000000)
        ' Record header: record number 1 and the content length in words, both big-endian.
        WBE32(BW, 1)
        WBE32(BW, TAMREGSHX)
        BW.Write(5)
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        ' One part whose index array holds the single start index 0, so all NP points form one
        ' ring.
        BW.Write(1)
        BW.Write(NP)
        BW.Write(0)
        For I = 0 To NP - 1
            BW.Write(XS.Item(I))
            BW.Write(YS.Item(I))
        Next I
        BW.Flush()
        BW.Close()
        FS.Close()
    End Sub
    Private Sub SHXGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))
        ' Grava nuvem formando FEIÇÃO no formato "Polygon" índice do SHAPEFILE .SHX (Shape Position)
        Dim NP As Integer = XS.Count
        Dim XMIN As Double, YMIN As Double, XMAX As Double, YMAX As Double
        SHPBBOX(XS, YS, XMIN, YMIN, XMAX, YMAX)
        ' The index holds one 8-byte entry, so its file length is always 54 words (108 bytes).
        Dim TAMREGSHX As Integer = 24 + 8 * NP
        Dim FS As FileStream = New FileStream(ARQ & ".shx", FileMode.Create)
        Dim BW As BinaryWriter = New BinaryWriter(FS)
        Dim I As Integer
        WBE32(BW, 9994)
        For I = 1 To 5
            WBE32(BW, 0)
        Next I
        WBE32(BW, 54)
        BW.Write(1000)
        BW.Write(5)
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        BW.Write(0.000000)
        BW.Write(0.000000)
        BW.Write(0.000000)
        BW.Write(0.000000)
        ' The entry points at word 50, byte 100 of the .shp, where the only record starts. It
        ' repeats the record content length, which must equal the value SHPGRAVA wrote.
        WBE32(BW, 50)
        WBE32(BW, TAMREGSHX)
        BW.Flush()
        BW.Close()
        FS.Close()
    End Sub
    ''' <summary>
    ''' Writes one byte per character. Codes 0 to 255 are kept as they are, so "ç" becomes 0xE7;
    ''' anything higher becomes '?'. The byte count therefore equals the character count, and
    ''' Nothing gives an empty array.
    ''' </summary>
    Private Function DBFBYTES(ByVal s As String) As Byte()
        If s Is Nothing Then s = ""
        Dim b(0 To s.Length - 1) As Byte

        Dim I As Integer
        For I = 0 To s.Length - 1
            Dim c As Integer = AscW(s.Chars(I))
            If c >= 0 AndAlso c <= 255 Then
                b(I) = CByte(c)
            Else
                b(I) = CByte(AscW("?"c))
            End If
        Next I

        Return b
    End Function
    Private Sub DBFGRAVA(ByVal ARQ As String, ByVal CAMPOSTR As String)
        ' grava tabela de atributos com a estrutura de tabela .DBF format (Database File)
        Dim PARTES() As String = CAMPOSTR.Split(New Char() {Chr(9)})
        Dim NOMES As List(Of String) = New List(Of String) ' cria lista
        Dim VALORES As List(Of String) = New List(Of String)
        Dim p As Integer = 0
        ' The condition reduces to p < PARTES.Length; p steps by two so it always lands on a name.
        Do While (p + 1 < PARTES.Length + 1 And p < PARTES.Length())
            Dim NOME As String = PARTES(p)
            Dim VALOR As String = ""
            If p + 1 < PARTES.Length Then VALOR = PARTES(p + 1)
            If NOME <> "" Then
                NOMES.Add(NOME)
                VALORES.Add(VALOR)
            End If
            p = p + 2
        Loop

        Dim NCOL As Integer = NOMES.Count
        Dim LCOL() As Integer = Nothing
        ReDim LCOL(0 To NCOL - 1)
        Dim LTOTAL As Integer = 1
        Dim I As Integer
        For I = 0 To NCOL - 1
            ' Each column is exactly as wide as its value in bytes, clamped to 1..254 because the
            ' width is stored in one byte. LTOTAL starts at 1 for the deletion flag. Example:
            ' values "123" and "45.6" give widths 3 and 4, and a record length of 8.
            Dim LBYTES As Integer = DBFBYTES(VALORES.Item(I)).Length
            If LBYTES < 1 Then LBYTES = 1
            If LBYTES > 254 Then LBYTES = 254
            LCOL(I) = LBYTES
            LTOTAL += LBYTES
        Next I

        ' Header length is 32 fixed bytes, plus 32 per field, plus the 0x0D terminator: 97 for two
        ' fields.
        Dim TAMCAB As Integer = 32 + 32 * NCOL + 1
        Dim FS As FileStream = New FileStream(ARQ & ".dbf", FileMode.Create)
        Dim BW As BinaryWriter = New BinaryWriter(FS)

        ' The dBASE III header starts with version 3 and the date as year minus 1900, month and
        ' day. BW.Write(1) writes Int32 1 as the record count. The Int16 header and record lengths
        ' and 20 reserved zeros follow, 32 bytes in all.
        BW.Write(CByte(3))
        Dim DATA As Date = Now
        BW.Write(CByte(DATA.Year - 1900))
        BW.Write(CByte(DATA.Month))
        BW.Write(CByte(DATA.Day))
        BW.Write(1)
        BW.Write(CShort(TAMCAB))
        BW.Write(CShort(LTOTAL))
        For I = 1 To 20
            BW.Write(CByte(0))
        Next I

        Dim J As Integer
        For I = 0 To NCOL - 1
            Dim NOME As String = NOMES(I)
            ' Names are cut to 10 characters, so the 11-byte slot always ends with at least one
            ' zero byte.
            If NOME.Length > 10 Then NOME = NOME.Substring(0, 10)
            Dim NB() As Byte = DBFBYTES(NOME)

            For J = 0 To 10
                If J < NB.Length Then
                    BW.Write(NB(J))
                Else
                    BW.Write(CByte(0))
                End If
            Next J
            ' Field type C (character), a 4-byte Int32 zero for the reserved address, the width,
            ' zero decimals and 14 reserved bytes make up the 32-byte descriptor.
            BW.Write(CByte(AscW("C"c)))
            BW.Write(0)
            BW.Write(CByte(LCOL(I)))
            BW.Write(CByte(0))

            For J = 1 To 14
                BW.Write(CByte(0))
            Next J
        Next I

        ' 0x0D ends the field descriptors; the space that follows is the single record's
        ' not-deleted flag.
        BW.Write(CByte(13))
        BW.Write(CByte(32))

        For I = 0 To NCOL - 1
            Dim VALOR As String = VALORES(I)
            Dim VB() As Byte = DBFBYTES(VALOR)
            Dim LFIELD As Integer = LCOL(I)

            ' Values are padded with spaces, or cut, to the column width, so the record length
            ' matches LTOTAL. The 0x1A written afterwards marks the end of file.
            For J = 0 To LFIELD - 1
                If J < VB.Length Then
                    BW.Write(VB(J))
                Else
                    BW.Write(CByte(32))
                End If
            Next J
        Next I

        BW.Write(CByte(26))
        BW.Flush() : BW.Close() : FS.Close()
    End Sub

    ''' <summary>
    ''' Reads a ZIP from the given path and returns one list of polygons with attributes, gathered
    ''' from each inner ZIP that holds a shapefile. If no inner ZIP yields a feature, the outer
    ''' archive is read as one shapefile group. Errors, and a result with no feature, come back as
    ''' "ERRO: ..." text.
    ''' </summary>
    <LispFunction("FCSICARZIP")>
    Public Function FCSICARZIP(rbfArgs As ResultBuffer) As ResultBuffer
        Dim arq As String = ""
        Try
            Dim VARS As Array = rbfArgs.AsArray()
            If VARS.Length > 0 Then
                arq = CStr(CType(VARS.GetValue(0), TypedValue).Value).Trim()
            End If
        Catch
            arq = ""
        End Try
        If arq = "" OrElse Not File.Exists(arq) Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: ARQUIVO NAO ENCONTRADO"))
        End If

        Dim rbf As New ResultBuffer()
        Try
            Dim DADOS() As Byte = File.ReadAllBytes(arq)
            Dim ENTRADAS As List(Of String) = SICZIPNOMES(DADOS)
            Dim TOTAL As Integer = 0

            rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
            Dim NOME As String

            For Each NOME In ENTRADAS
                If NOME.ToLower().EndsWith(".zip") Then
                    Dim GBYTES() As Byte = SICZIPEXTRAI(DADOS, NOME)
                    ' 22 bytes is the size of an end record alone, so an inner entry no larger
                    ' than that cannot hold files.
                    If GBYTES IsNot Nothing AndAlso GBYTES.Length > 22 Then
                        TOTAL += SICGRUPO(rbf, NOME, GBYTES)
                    End If
                End If
            Next
            ' The fallback appends to the same open list; when it still finds nothing, the list is
            ' discarded and the error text is returned.
            If TOTAL = 0 Then TOTAL = SICGRUPO(rbf, arq, DADOS)
            rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))

            If TOTAL = 0 Then
                Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: NENHUMA FEICAO ENCONTRADA NO ZIP"))
            End If
        Catch ex As System.Exception
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: " & ex.Message))
        End Try
        Return rbf
    End Function

    ''' <summary>
    ''' Reads one shapefile group from ZIP bytes, appends one sublist per feature to rbf, and
    ''' returns how many it appended. The theme name comes from the group's file name:
    ''' "SP/AREA_IMOVEL.zip" gives "AREA_IMOVEL".
    ''' </summary>
    Private Function SICGRUPO(rbf As ResultBuffer, NOMEGRU As String, GB() As Byte) As Integer
        Dim BASE As String = NOMEGRU.Replace("/", "\")
        If BASE.LastIndexOf("\"c) >= 0 Then BASE = BASE.Substring(BASE.LastIndexOf("\"c) + 1)
        If BASE.LastIndexOf("."c) >= 0 Then BASE = BASE.Substring(0, BASE.LastIndexOf("."c))
        Dim TEMA As String = SICSAN(BASE)

        Dim ENTRADAS As List(Of String)
        Try
            ENTRADAS = SICZIPNOMES(GB)
        Catch
            Return 0
        End Try

        Dim SHP As String = ""
        Dim DBF As String = ""
        Dim I As Integer
        For I = 0 To ENTRADAS.Count - 1
            ' Only the first .shp and the first .dbf are used, matched case-insensitively; a group
            ' lacking either contributes nothing.
            If ENTRADAS.Item(I).ToLower().EndsWith(".shp") AndAlso SHP = "" Then SHP = ENTRADAS.Item(I)
            If ENTRADAS.Item(I).ToLower().EndsWith(".dbf") AndAlso DBF = "" Then DBF = ENTRADAS.Item(I)
        Next I
        If SHP = "" OrElse DBF = "" Then Return 0

        Dim POLIGONOS As List(Of List(Of List(Of Double()))) = SICSHPLE(SICZIPEXTRAI(GB, SHP))
        Dim ATRIBUTOS As List(Of Dictionary(Of String, String)) = SICDBFLE(SICZIPEXTRAI(GB, DBF))

        ' Shapes and records are paired by position, up to the shorter count. A deleted DBF record
        ' is a Nothing placeholder, so its shape is skipped and later pairs stay aligned.
        Dim N As Integer = POLIGONOS.Count
        If ATRIBUTOS.Count < N Then N = ATRIBUTOS.Count

        Dim GRAVADAS As Integer = 0
        Dim K As Integer
        For K = 0 To N - 1
            Dim POLIGONO As List(Of List(Of Double())) = POLIGONOS.Item(K)
            If POLIGONO.Count > 0 AndAlso ATRIBUTOS.Item(K) IsNot Nothing Then
                Dim REG As Dictionary(Of String, String) = ATRIBUTOS.Item(K)

                ' CAMPOS COMUNS DO SICAR, QUALQUER OUTRO ACRESCENTAR AI 
                Dim TEMARAW As String = SICDBFVAL(REG, "tema")
                ' Field keys are lowercase, because SICDBFLE lowercases names; a missing field
                ' gives "".
                Dim AREA As String = SICAREA(SICDBFVAL(REG, "area"))
                Dim RECIBO As String = SICDBFVAL(REG, "recibo")
                '=================================================

                rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                rbf.Add(New TypedValue(CInt(LispDataType.Text), TEMA))    ' Texto 1 (nome enxuto do camada CAR SP)
                rbf.Add(New TypedValue(CInt(LispDataType.Text), TEMARAW))  ' Texto 2 (tema)
                rbf.Add(New TypedValue(CInt(LispDataType.Text), SICSAN(TEMARAW)))  ' Texto 3 (tema enxuto)
                rbf.Add(New TypedValue(CInt(LispDataType.Text), AREA))  ' Texto 4 (area)
                rbf.Add(New TypedValue(CInt(LispDataType.Text), RECIBO))  ' Texto 5 (recibo)

                ' Ring list: each ring is a list of (Y X) pairs, Y first as SICSHPLE stores them.
                ' Holes and extra parts appear as further rings.
                rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                Dim J As Integer
                For J = 0 To POLIGONO.Count - 1
                    rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                    Dim ANEL As List(Of Double()) = POLIGONO.Item(J)
                    Dim Q As Integer
                    For Q = 0 To ANEL.Count - 1
                        rbf.Add(New TypedValue(CInt(LispDataType.ListBegin)))
                        rbf.Add(New TypedValue(CInt(LispDataType.Double), ANEL.Item(Q)(0)))
                        rbf.Add(New TypedValue(CInt(LispDataType.Double), ANEL.Item(Q)(1)))
                        rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
                    Next Q
                    rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
                Next J
                rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))
                rbf.Add(New TypedValue(CInt(LispDataType.ListEnd)))

                GRAVADAS += 1
            End If
        Next K
        Return GRAVADAS
    End Function
    ''' <summary>
    ''' Finds the end-of-central-directory record by scanning backwards for the signature PK 05 06.
    ''' The scan starts at the last place a 22-byte record fits and goes back at most 65535 bytes,
    ''' the largest comment the record allows. It returns the index or -1.
    ''' </summary>
    Private Function SICZIPEOCD(b() As Byte) As Integer
        If b Is Nothing OrElse b.Length < 22 Then Return -1
        Dim IMIN As Integer = b.Length - 22
        Dim ILIM As Integer = b.Length - 22 - 65535
        If ILIM < 0 Then ILIM = 0
        Dim I As Integer = IMIN
        Do While I >= ILIM
            If b(I) = &H50 AndAlso b(I + 1) = &H4B AndAlso b(I + 2) = &H5 AndAlso b(I + 3) = &H6 Then
                Return I
            End If
            I -= 1
        Loop
        Return -1
    End Function
    ''' <summary>
    ''' Lists entry names from the central directory. The entry count is at end record +10 and the
    ''' directory offset at +16. Each entry has a 46-byte fixed header followed by name, extra field
    ''' and comment, whose lengths sit at offsets 28, 30 and 32. Names are read as ASCII. The walk
    ''' stops early at a bad signature or the end of the buffer.
    ''' </summary>
    Private Function SICZIPNOMES(b() As Byte) As List(Of String)
        Dim nomes As New List(Of String)
        Dim IOCD As Integer = SICZIPEOCD(b)
        If IOCD < 0 Then Return nomes
        Dim totalRegs As Integer = BitConverter.ToUInt16(b, IOCD + 10)
        Dim pos As Integer = BitConverter.ToInt32(b, IOCD + 16)

        Dim i As Integer
        For i = 1 To totalRegs
            If pos + 46 > b.Length Then Exit For
            If b(pos) <> &H50 OrElse b(pos + 1) <> &H4B OrElse b(pos + 2) <> &H1 OrElse b(pos + 3) <> &H2 Then Exit For

            Dim lenNome As Integer = BitConverter.ToUInt16(b, pos + 28)
            Dim lenExtra As Integer = BitConverter.ToUInt16(b, pos + 30)
            Dim lenComent As Integer = BitConverter.ToUInt16(b, pos + 32)

            nomes.Add(System.Text.Encoding.ASCII.GetString(b, pos + 46, lenNome))
            pos = pos + 46 + lenNome + lenExtra + lenComent
        Next i

        Return nomes
    End Function
    ''' <summary>
    ''' Returns the bytes of the named entry, matched case-insensitively. It returns Nothing when
    ''' the entry is absent or uses a method other than stored (0) or deflate (8).
    ''' </summary>
    Private Function SICZIPEXTRAI(b() As Byte, NOME As String) As Byte()
        Dim IOCD As Integer = SICZIPEOCD(b)
        If IOCD < 0 Then Return Nothing
        Dim totalRegs As Integer = BitConverter.ToUInt16(b, IOCD + 10)
        Dim pos As Integer = BitConverter.ToInt32(b, IOCD + 16)

        Dim i As Integer
        For i = 1 To totalRegs
            If pos + 46 > b.Length Then Exit For

            Dim lenNome As Integer = BitConverter.ToUInt16(b, pos + 28)
            Dim lenExtra As Integer = BitConverter.ToUInt16(b, pos + 30)
            Dim lenComent As Integer = BitConverter.ToUInt16(b, pos + 32)
            Dim nomeEntrada As String = System.Text.Encoding.ASCII.GetString(b, pos + 46, lenNome)

            If nomeEntrada.ToLower() = NOME.ToLower() Then
                ' From the central header: method at 10, compressed size at 20, uncompressed size
                ' at 24, and local header offset at 42.
                Dim metodo As Integer = BitConverter.ToUInt16(b, pos + 10)
                Dim comp As Integer = BitConverter.ToInt32(b, pos + 20)
                Dim desc As Integer = BitConverter.ToInt32(b, pos + 24)
                Dim offLocal As Integer = BitConverter.ToInt32(b, pos + 42)
                ' Data starts after the local header's 30 fixed bytes plus its own name and extra
                ' field. The local extra length can differ from the central one, so it is read
                ' here. Example: a local header at 0 with a 12-byte name and no extra puts the
                ' data at 42.
                Dim lenNomeL As Integer = BitConverter.ToUInt16(b, offLocal + 26)
                Dim lenExtraL As Integer = BitConverter.ToUInt16(b, offLocal + 28)
                Dim inicioDados As Integer = offLocal + 30 + lenNomeL + lenExtraL

                If metodo = 0 Then
                    Dim arr() As Byte = New Byte(0 To comp - 1) {}
                    If comp > 0 Then Array.Copy(b, inicioDados, arr, 0, comp)
                    Return arr
                ElseIf metodo = 8 Then
                    Dim arr() As Byte = New Byte(0 To desc - 1) {}
                    Dim ms As New System.IO.MemoryStream(b, inicioDados, comp)
                    Dim df As New System.IO.Compression.DeflateStream(ms, System.IO.Compression.CompressionMode.Decompress)
                    Dim total As Integer = 0
                    ' Read may return fewer bytes than asked, so it loops until desc bytes have
                    ' been read or the stream ends.
                    While total < desc
                        Dim lido As Integer = df.Read(arr, total, desc - total)
                        If lido <= 0 Then Exit While
                        total += lido
                    End While
                    df.Close()
                    ms.Close()
                    Return arr
                End If

                Return Nothing
            End If

            pos = pos + 46 + lenNome + lenExtra + lenComent
        Next i
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads four bytes as a big-endian integer for the .shp record header: 00 00 00 30 gives 48.
    ''' </summary>
    Private Function SICBE32(b() As Byte, p As Integer) As Integer
        Return (CLng(b(p)) << 24) Or (CLng(b(p + 1)) << 16) Or (CLng(b(p + 2)) << 8) Or CLng(b(p + 3))
    End Function
    ''' <summary>
    ''' Parses a .shp into one entry per record, each a list of rings of (Y X) pairs. Non-polygon
    ''' records still add an empty polygon, so index i stays aligned with DBF record i.
    ''' </summary>
    Private Function SICSHPLE(b() As Byte) As List(Of List(Of List(Of Double())))
        Dim poligonos As New List(Of List(Of List(Of Double())))
        If b Is Nothing OrElse b.Length < 100 Then Return poligonos

        Dim pos As Integer = 100 ' cabeçalho do .shp fixo de 100 bytes

        Do While pos + 12 <= b.Length
            ' The record header holds the content length in 16-bit words, so 48 becomes 96 bytes;
            ' the content starts after the 8-byte header.
            Dim tamReg As Integer = SICBE32(b, pos + 4) * 2 ' em words de 16 bits
            Dim inicio As Integer = pos + 8
            ' A record shorter than the 4-byte shape type, or one that runs past the buffer, ends
            ' the parse.
            If tamReg < 4 OrElse inicio + tamReg > b.Length Then Exit Do

            Dim poligono As New List(Of List(Of Double())) ' novo polígono
            Dim tipoForma As Integer = BitConverter.ToInt32(b, inicio)

            ' 5 polígono, 15 polígono com z, e 25 polígono com m.
            If tipoForma = 5 Or tipoForma = 15 Or tipoForma = 25 Then
                If tamReg >= 44 Then
                    ' Polygon content: type (4 bytes), box (32), part count at 36, point count at
                    ' 40, part start indexes from 44, then 16-byte X/Y points. The Z and M blocks
                    ' of types 15 and 25 follow the points and are not read.
                    Dim numPartes As Integer = BitConverter.ToInt32(b, inicio + 36)
                    Dim numPontos As Integer = BitConverter.ToInt32(b, inicio + 40)
                    Dim iDadosPt As Integer = inicio + 40 + 4 + 4 * numPartes
                    Dim iParts As Integer = inicio + 40 + 4

                    Dim d As Integer
                    For d = 0 To numPartes - 1
                        Dim iniPartes As Integer = BitConverter.ToInt32(b, iParts + 4 * d)
                        ' Each ring runs from its part start to the next part's start, and the
                        ' last ring runs to the point count: parts 0 and 5 with 9 points give
                        ' rings 0–4 and 5–8.
                        Dim fimPartes As Integer = numPontos
                        If d + 1 < numPartes Then fimPartes = BitConverter.ToInt32(b, iParts + 4 * (d + 1))

                        Dim anel As New List(Of Double())
                        Dim e As Integer

                        For e = iniPartes To fimPartes - 1
                            Dim X As Double = BitConverter.ToDouble(b, iDadosPt + 16 * e)
                            Dim Y As Double = BitConverter.ToDouble(b, iDadosPt + 16 * e + 8)
                            Dim par(1) As Double
                            ' Y is stored first, matching the (Y X) order the Lisp side receives.
                            par(0) = Y
                            par(1) = X
                            anel.Add(par)
                        Next e

                        If anel.Count > 0 Then poligono.Add(anel)
                    Next d
                End If
            End If

            poligonos.Add(poligono)
            ' Advances past the 8-byte header and the content, whatever the shape type.
            pos = pos + 8 + tamReg

        Loop

        Return poligonos
    End Function
    ''' <summary>
    ''' Parses DBF records into dictionaries keyed by lowercase field name, with every value as
    ''' text. Deleted records become Nothing entries, so position i still matches shape i.
    ''' </summary>
    Private Function SICDBFLE(b() As Byte) As List(Of Dictionary(Of String, String))
        Dim reg As New List(Of Dictionary(Of String, String))
        If b Is Nothing OrElse b.Length < 33 Then Return reg

        ' Header fields, little-endian: record count at 4, header length at 8, record length at
        ' 10.
        Dim totalRegs As Integer = BitConverter.ToInt32(b, 4)
        Dim offsetDados As Integer = BitConverter.ToInt16(b, 8)
        Dim tamReg As Integer = BitConverter.ToInt16(b, 10)

        Dim campos As New List(Of String)
        Dim tamCampos As New List(Of Integer)
        Dim pos As Integer = 32
        ' le cabeçalho de campos a partir do offset 32 ate o 13
        Do While pos + 32 <= b.Length AndAlso b(pos) <> 13
            Dim i As Integer = 0
            ' A field name is up to 11 bytes and stops at the first zero byte.
            Do While i < 11 AndAlso b(pos + i) <> 0
                i += 1
            Loop
            campos.Add(System.Text.Encoding.ASCII.GetString(b, pos, i).ToLower())
            ' The field width is byte 16 of the descriptor; decimal counts are ignored because
            ' every value is returned as text.
            tamCampos.Add(CInt(b(pos + 16)))
            pos = pos + 32
        Loop

        ' le os registros
        Dim p As Integer = offsetDados
        Dim k As Integer
        For k = 1 To totalRegs
            If p + tamReg > b.Length Then Exit For
            If b(p) <> &H2A Then ' checa se tem registro apagado (asterisco)

                Dim d As New Dictionary(Of String, String)
                Dim q As Integer = p + 1

                Dim j As Integer
                For j = 0 To campos.Count - 1
                    Dim valor As String = ""
                    Try
                        ' Values are decoded as UTF-8 and trimmed of spaces and zero bytes. Fields
                        ' are read one after another after the 1-byte deletion flag, so their
                        ' widths plus the flag must add up to the record length.
                        valor = System.Text.Encoding.UTF8.GetString(b, q, tamCampos(j)).Trim(" "c, Microsoft.VisualBasic.ChrW(0))
                    Catch
                        valor = ""
                    End Try

                    ' When two fields share a name, the first value is kept.
                    If Not d.ContainsKey(campos.Item(j)) Then d.Add(campos.Item(j), valor)
                    q += tamCampos.Item(j)
                Next j

                reg.Add(d)
            Else
                reg.Add(Nothing) ' registro apagado: guarda a posição, a forma dele fica de fora
            End If
            p += tamReg
        Next k

        Return reg
    End Function
    ''' <summary>
    ''' A missing key gives "" rather than an exception.
    ''' </summary>
    Private Function SICDBFVAL(D As Dictionary(Of String, String), K As String) As String
        If D.ContainsKey(K) Then Return D(K)
        Return ""
    End Function
    ''' <summary>
    ''' Reformats a numeric area to four decimals with a dot: "12.3" gives "12.3000". Text that does
    ''' not parse in the invariant culture, such as "12,3", is returned unchanged.
    ''' </summary>
    Private Function SICAREA(S As String) As String
        Dim v As Double
        If Double.TryParse(S, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, v) Then
            Return v.ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return S
    End Function
    ''' <summary>
    ''' Turns free text into an uppercase identifier: "Área de Preservação" gives
    ''' "AREA_DE_PRESERVACAO". Nothing gives "".
    ''' </summary>
    Private Function SICSAN(S As String) As String
        If S Is Nothing Then S = ""
        ' FormD splits accented letters into a base letter plus a combining mark, and the marks
        ' are dropped next, so "ç" becomes "c".
        Dim n As String = S.Normalize(System.Text.NormalizationForm.FormD)
        Dim sb As New System.Text.StringBuilder()
        Dim i As Integer
        For i = 0 To n.Length - 1
            Dim c As Char = n(i)
            If System.Globalization.CharUnicodeInfo.GetUnicodeCategory(c) = System.Globalization.UnicodeCategory.NonSpacingMark Then Continue For
            Dim u As Char = System.Char.ToUpperInvariant(c)
            If (u >= "A"c And u <= "Z"c) OrElse (u >= "0"c And u <= "9"c) Then
                sb.Append(u)
            Else
                sb.Append("_"c)
            End If
        Next i
        Dim r As String = sb.ToString()
        ' Every other character became '_'; runs are collapsed to one, edges trimmed, and the
        ' result capped at 60 characters.
        Do While r.IndexOf("__") >= 0
            r = r.Replace("__", "_")
        Loop
        r = r.Trim("_"c)
        If r.Length > 60 Then r = r.Substring(0, 60)
        Return r
    End Function

    ''' <summary>
    ''' Writes a shapefile set with one multi-part polygon record. Input is the path, the attribute
    ''' string, then a list of polygons, each a list of (Y X) number pairs or point values. It
    ''' returns the .shp path, or an "ERRO: ..." text.
    ''' </summary>
    <LispFunction("FCSICARSHP")>
    Public Function FCSICARSHP(rbfArgs As ResultBuffer) As ResultBuffer
        Dim XCAMINHO As String = ""
        Dim XCAMPOS As String = ""
        Dim XPOLIS As New List(Of List(Of Double()))

        Try
            Dim VARS As TypedValue() = rbfArgs.AsArray()
            If VARS.Length < 3 Then
                Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: ARGUMENTOS INSUFICIENTES"))
            End If
            XCAMINHO = CType(VARS(0).Value, String)
            XCAMPOS = CType(VARS(1).Value, String)

            ' NIVEL counts open lists: 1 is the outer list, 2 a polygon, 3 a coordinate pair. In
            ' (((-12.3 -55.1) ...)) the numbers arrive at level 3.
            Dim NIVEL As Integer = 0
            Dim POLY As List(Of Double())
            Dim GPAR As List(Of Double)

            Dim I As Integer
            For I = 2 To VARS.Length - 1
                Dim TT As Integer = VARS(I).TypeCode
                If TT = LispDataType.ListBegin Then
                    NIVEL += 1
                    If NIVEL = 2 Then POLY = New List(Of Double())
                    If NIVEL = 3 Then GPAR = New List(Of Double)
                ElseIf TT = LispDataType.ListEnd Then
                    ' Closing a pair adds its first two numbers as one point. Closing a polygon
                    ' keeps it only when it has at least three points.
                    If NIVEL = 3 AndAlso Not GPAR Is Nothing AndAlso GPAR.Count >= 2 AndAlso Not POLY Is Nothing Then
                        Dim PT(1) As Double
                        PT(0) = GPAR(0) : PT(1) = GPAR(1)
                        POLY.Add(PT)
                        GPAR = Nothing
                    ElseIf NIVEL = 2 Then
                        If Not POLY Is Nothing AndAlso Not (POLY.Count < 3) Then XPOLIS.Add(POLY)
                        POLY = Nothing
                    End If
                    NIVEL -= 1
                ElseIf TT = LispDataType.Point2d Or TT = LispDataType.Point3d Then
                    ' Point values are accepted directly inside a polygon, parsed from their text
                    ' form.
                    If Not POLY Is Nothing Then
                        Dim P() As Double = LERPARDOUBLE(VARS(I).Value.ToString())
                        If P.Length >= 2 Then
                            Dim PT(1) As Double
                            PT(0) = P(0) : PT(1) = P(1)
                            POLY.Add(PT)
                        End If
                    End If
                ElseIf TT = LispDataType.Double Or TT = LispDataType.Int32 Or TT = LispDataType.Int16 Then
                    If Not GPAR Is Nothing Then
                        Dim V As Double = 0.0
                        Try : V = CType(VARS(I).Value, Double) : Catch : V = 0.0 : End Try
                        GPAR.Add(V)
                    End If
                End If
            Next I
        Catch ex As System.Exception
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: " & ex.Message))
        End Try

        If XCAMINHO = "" Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: CAMINHO NAO INFORMADO"))
        End If
        If XCAMINHO.ToLower().EndsWith(".shp") Then XCAMINHO = XCAMINHO.Substring(0, XCAMINHO.Length - 4)
        If XPOLIS.Count < 1 Then
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: GEOMETRIA INSUFICIENTE"))
        End If

        Try
            Dim XXS As New List(Of Double)
            Dim XYS As New List(Of Double)
            Dim PARTES As New List(Of Integer)

            Dim P As Integer
            For P = 0 To XPOLIS.Count - 1
                Dim POLY As List(Of Double()) = XPOLIS.Item(P)
                ' PARTES records where each polygon's points start in the flat lists. A first
                ' polygon of 4 open points becomes 5 after closing, so the second starts at 5.
                PARTES.Add(XXS.Count)

                Dim Q As Integer
                For Q = 0 To POLY.Count - 1
                    ' The first stored value is written as Y and the second as X, as in
                    ' FCEXPORTASHP.
                    XYS.Add(POLY.Item(Q)(0))   ' Y
                    XXS.Add(POLY.Item(Q)(1))   ' X
                Next Q

                If Not ((POLY.Item(0)(0) = POLY.Item(POLY.Count - 1)(0)) AndAlso (POLY.Item(0)(1) = POLY.Item(POLY.Count - 1)(1))) Then
                    XYS.Add(POLY.Item(0)(0))   ' Y (fecha anel)
                    XXS.Add(POLY.Item(0)(1))   ' X (fecha anel)
                End If
            Next P

            ' All polygons become parts of the single shape record, and the .dbf gets one record
            ' for it.
            SHPGRAVAM(XCAMINHO, XXS, XYS, PARTES)
            SHXGRAVAM(XCAMINHO, XXS, XYS, PARTES)
            DBFGRAVA(XCAMINHO, XCAMPOS)

            File.WriteAllText(XCAMINHO & ".prj", "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_AmericaS_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101,AUTHORITY[""EPSG"",""7019""]],AUTHORITY[""EPSG"",""6674""]],PRIMEM[""Greenwich"",0,AUTHORITY[""EPSG"",""8901""]],UNIT[""degree"",0.0174532925199433,AUTHORITY[""EPSG"",""9122""]],AUTHORITY[""EPSG"",""4674""]]", Encoding.ASCII)
            File.WriteAllText(XCAMINHO & ".cpg", "ISO-8859-1", Encoding.ASCII)
        Catch ex As System.Exception
            Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), "ERRO: " & ex.Message))
        End Try

        Return New ResultBuffer(New TypedValue(CInt(LispDataType.Text), XCAMINHO & ".shp"))
    End Function
    Private Sub SHPGRAVAM(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double), ByVal PARTES As List(Of Integer))
        ' Grava nuvem em FEIÇÃO Poly formatado polygon SHAPEFILE .SHP (Shape File)
        Dim NP As Integer = XS.Count
        Dim NQ As Integer = PARTES.Count
        Dim XMIN As Double, YMIN As Double, XMAX As Double, YMAX As Double
        Dim TAMREGSHX As Integer ' (Shape Position) .shx
        Dim TAMANHO As Integer ' (Shape File) .shp


        SHPBBOX(XS, YS, XMIN, YMIN, XMAX, YMAX)
        ' SHAPEFILE .SHP
        TAMREGSHX = (44 + 4 * NQ + 16 * NP) \ 2
        ' Content is 44 fixed bytes, plus 4 per part index and 16 per point, halved to words.
        ' Example: 2 parts and 9 points give 196 bytes, 98 words, and a file of 152 words (304
        ' bytes).
        TAMANHO = TAMREGSHX + 54 ' TAMREGSHX + cabeçalho do arquivo (50) + cabeçalho do registro (4)

        Dim FS As FileStream = New FileStream(ARQ & ".shp", FileMode.Create)
        Dim BW As BinaryWriter = New BinaryWriter(FS)
        Dim I As Integer


        WBE32(BW, 9994)
        For I = 1 To 5
            WBE32(BW, 0)
        Next I
        WBE32(BW, TAMANHO)
        BW.Write(1000)
        BW.Write(5)
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        BW.Write(0.0#)
        BW.Write(0.0#)
        BW.Write(0.0#)
        BW.Write(0.0#)
        WBE32(BW, 1)
        WBE32(BW, TAMREGSHX)
        BW.Write(5)
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        ' Part count and point count, then every part's start index, then all points, each X
        ' before Y.
        BW.Write(NQ)
        BW.Write(NP)
        For I = 0 To NQ - 1
            BW.Write(PARTES.Item(I))
        Next I
        For I = 0 To NP - 1
            BW.Write(XS.Item(I))
            BW.Write(YS.Item(I))
        Next I
        BW.Flush()
        BW.Close() : FS.Close()
    End Sub
    Private Sub SHXGRAVAM(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double), ByVal PARTES As List(Of Integer))
        ' Grava nuvem em FEIÇÃO Poly formatado polygon índice do SHAPEFILE .SHX (Shape Position)
        Dim NP As Integer = XS.Count
        Dim NQ As Integer = PARTES.Count
        Dim XMIN As Double, YMIN As Double, XMAX As Double, YMAX As Double
        Dim TAMREGSHX As Integer ' (Shape Position) .shx

        ' SHAPEFILE .SHX (Shape Position)
        TAMREGSHX = (44 + 4 * NQ + 16 * NP) \ 2

        SHPBBOX(XS, YS, XMIN, YMIN, XMAX, YMAX)
        Dim FS As FileStream = New FileStream(ARQ & ".shx", FileMode.Create)
        Dim BW As BinaryWriter = New BinaryWriter(FS)
        Dim I As Integer
        WBE32(BW, 9994)
        For I = 1 To 5
            WBE32(BW, 0)
        Next I
        ' Same single-entry index as SHXGRAVA: the file is 54 words long, and the entry points at
        ' word 50.
        WBE32(BW, 54)
        BW.Write(1000)
        BW.Write(5)
        BW.Write(XMIN)
        BW.Write(YMIN)
        BW.Write(XMAX)
        BW.Write(YMAX)
        BW.Write(0.0#)
        BW.Write(0.0#)
        BW.Write(0.0#)
        BW.Write(0.0#)
        WBE32(BW, 50)
        ' The content length comes from the same formula as SHPGRAVAM and must stay equal to it.
        WBE32(BW, TAMREGSHX)
        BW.Flush()
        BW.Close()
        FS.Close()
    End Sub
End Class
