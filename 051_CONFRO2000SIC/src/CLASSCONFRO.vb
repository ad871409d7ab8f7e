Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices

Public Class ClassCONFRO
    Implements IExtensionApplication
    'Implements interface methods
    Private Sub Initialize() Implements IExtensionApplication.Initialize

    End Sub
    Private Sub Terminate() Implements IExtensionApplication.Terminate

    End Sub
    <CommandMethod("CONFRO2000SICNET")>
    Public Sub NewCmd()

        Dim MyTSForm As New FRMCONFRO

        ' ShowModalDialog blocks the command until the form closes, with AutoCAD's main window as
        ' owner.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(MyTSForm)

    End Sub
    <LispFunction("FCUMAPSICAR")>
    Public Function FCUMAPSICAR(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        ' Arguments are read by position: CPF/CNPJ, latitude, longitude, UF. A missing one throws
        ' here, outside the Try.
        Dim tvCPF As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim CPFCNPJ As String = CStr(tvCPF.Value)
        Dim tvLAT As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(2), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)
        Dim tvUF As TypedValue = CType(tvs.GetValue(3), TypedValue)
        Dim CODE_UF As String = CStr(tvUF.Value)

        Dim isOK As Integer = 1

        Dim urlResult As String = ""

        ' Configurações
        Dim URL_UMBRELLA As String = "https://api.mapas.example/api/MapaApi/solicitar-token"
        ' Latitude and longitude go into the JSON unquoted, so they must be numeric text with "."
        ' as the decimal separator.
        Dim datajson As String = "{""cpfCnpj"":""" & CPFCNPJ & """,""latitude"":" & LATITUDE & ",""longitude"":" & LONGITUDE & ",""uf"":""" & CODE_UF & """}"

        Try

            ' Criar requisição HTTP
            ' 1. Configuração de protocolo
            Try
                System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            Catch
                MsgBox("Aviso: TLS 1.2 não disponível, usando protocolo padrão")
            End Try

            ' 2. Requisição da API
            Dim request As System.Net.WebRequest = Net.WebRequest.Create(URL_UMBRELLA)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Timeout = 30000  ' timeout de 30 segundos

            ' 3. Envio dos dados (necessário para a API funcionar)
            Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(datajson)
            request.ContentLength = byteArray.Length

            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            ' 4. Resposta da API
            Using response As System.Net.WebResponse = request.GetResponse()
            Dim streamRetorno As System.IO.Stream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(streamRetorno)
            Dim responseFromServer As String = reader.ReadToEnd()

            ' Extrai a URL da resposta JSON
            If responseFromServer.Contains("""url"":") Then
                ' "url":" is 7 characters. When the quoted form is absent (e.g. "url": null),
                ' IndexOf returns -1 and startPos becomes 6, which the next check rejects.
                Dim startPos As Integer = responseFromServer.IndexOf("""url"":""") + 7
                Dim endPos As Integer = responseFromServer.IndexOf("""", startPos)

                If startPos > 6 And endPos > startPos Then
                    urlResult = responseFromServer.Substring(startPos, endPos - startPos)

                    ' Abre a URL no navegador padrão
                    Dim startInfo As New ProcessStartInfo()
                    startInfo.FileName = urlResult
                    startInfo.UseShellExecute = True
                    startInfo.CreateNoWindow = True
                    startInfo.WindowStyle = ProcessWindowStyle.Maximized

                    ' Só abre endereços web (http/https)
                    Dim xUri As Uri = Nothing
                    ' Only http and https values reach Process.Start.
                    If Uri.TryCreate(urlResult, UriKind.Absolute, xUri) AndAlso
                       (xUri.Scheme = Uri.UriSchemeHttp OrElse xUri.Scheme = Uri.UriSchemeHttps) Then
                        Process.Start(startInfo)
                        isOK = 0 ' Sucesso
                    End If

                    ' isOK is 0 only when the map opened, 1 otherwise, returned inside a list. The other
                    ' map functions do the reverse and return 1 on success.
                End If
            End If

            ' 5. Finalização
            reader.Close()
            response.Close()
            End Using

        Catch ex As System.Net.WebException
            MsgBox("ERRO WEB: " & ex.Message)
            If ex.Response IsNot Nothing Then
                Dim messageStream As System.IO.Stream = ex.Response.GetResponseStream()
                Dim reader As New System.IO.StreamReader(messageStream)
                reader.Close()
            End If
            isOK = 1
        Catch ex As System.Exception
            MsgBox("ERRO: " & ex.Message)
            isOK = 1
        End Try


        ' Retorna o resultado
        Return New ResultBuffer(
            New TypedValue(5016),
            New TypedValue(5003, isOK),
            New TypedValue(5017)
        )
    End Function

    <LispFunction("FCCONFROSIGEF")>
    Public Function FCCONFROTOPO(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvLAT As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)
        Dim tvUF As TypedValue = CType(tvs.GetValue(2), TypedValue)
        Dim CODE_UF As String = CStr(tvUF.Value)

        ' Copies "lat,lon" to the clipboard, since the coordinates are not sent in the URL. This
        ' sits outside the Try, so a clipboard failure raises instead of returning 0.
        My.Computer.Clipboard.SetText(LATITUDE & "," & LONGITUDE)

        Try

            ' Abrir url do protocolo no navegador
            Dim urlResult As String
            ' Any value other than "0" to "5" opens the national map. An integer argument also
            ' works, because CStr turns 3 into "3".
            Select Case CODE_UF

                Case "0"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://norte.sigef-maps.example/"

                Case "1"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://nordeste.sigef-maps.example/"

                Case "2"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://centro-oeste.sigef-maps.example/"

                Case "3"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sp-rj-es.sigef-maps.example/"

                Case "4"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://mg.sigef-maps.example/"

                Case "5"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sul.sigef-maps.example/"

                Case Else

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://brasil.sigef-maps.example/"

            End Select

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = urlResult,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            ' Returns 1 when the browser was started. Otherwise it shows a message and returns 0.
            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function

    <LispFunction("FCCONFROSICAR")>
    Public Function FCCONFROSICARMICRO(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvLAT As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)
        Dim tvUF As TypedValue = CType(tvs.GetValue(2), TypedValue)
        Dim CODE_UF As String = CStr(tvUF.Value)

        My.Computer.Clipboard.SetText(LATITUDE & "," & LONGITUDE)

        Try

            ' Abrir url do protocolo no navegador
            Dim urlResult As String
            Select Case CODE_UF

                Case "0"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://norte.sicar-maps.example/"

                Case "1"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://nordeste.sicar-maps.example/"

                Case "2"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://centro-oeste.sicar-maps.example/"

                Case "3"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sp-rj-es.sicar-maps.example/"

                Case "4"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://mg.sicar-maps.example/"

                Case "5"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sul.sicar-maps.example/"

                Case Else

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://brasil.sicar-maps.example/"

            End Select

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = urlResult,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function


    <LispFunction("FCCONFROSIGEFWMS")>
    Public Function FCCONFROTOPOWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvLAT As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)
        Dim tvUF As TypedValue = CType(tvs.GetValue(2), TypedValue)
        Dim CODE_UF As String = CStr(tvUF.Value)

        My.Computer.Clipboard.SetText(LATITUDE & "," & LONGITUDE)

        Try

            ' Abrir url do protocolo no navegador
            Dim urlResult As String
            Select Case CODE_UF

                Case "0"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://norte.sigef-wms.example/"

                Case "1"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://nordeste.sigef-wms.example/"

                Case "2"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://centrooeste.sigef-wms.example/"

                Case "3"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sp-rj-es.sigef-wms.example/"

                Case "4"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://mg.sigef-wms.example/"

                Case "5"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sul.sigef-wms.example/"

                Case Else

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://brasil.sigef-wms.example/"

            End Select

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = urlResult,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function

    <LispFunction("FCCONFROSICARWMS")>
    Public Function FCCONFROSICARMICROWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvLAT As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)
        Dim tvUF As TypedValue = CType(tvs.GetValue(2), TypedValue)
        Dim CODE_UF As String = CStr(tvUF.Value)

        My.Computer.Clipboard.SetText(LATITUDE & "," & LONGITUDE)

        Try

            ' Abrir url do protocolo no navegador
            Dim urlResult As String
            Select Case CODE_UF

                Case "0"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://norte.sicar-wms.example/"

                Case "1"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://nordeste.sicar-wms.example/"

                Case "2"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://centro-oeste.sicar-wms.example/"

                Case "3"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sp-rj-es.sicar-wms.example/"

                Case "4"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://mg.sicar-wms.example/"

                Case "5"

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://sul.sicar-wms.example/"

                Case Else

                    ' Define a URL do mapa PelsaVia 2.0 dependendo do estado.
                    urlResult = "https://brasil.sicar-wms.example/"

            End Select

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = urlResult,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function

    <LispFunction("FCCONFROGEOSERVER")>
    Public Function FCCONFROGEOSERVER(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvID As TypedValue = CType(tvs.GetValue(0), TypedValue)
        ' CInt throws on non-numeric input here, outside the Try.
        Dim ID As Integer = CInt(tvID.Value)

        Try

            ' Abrir url do protocolo no navegador
            Dim urlResult As String
            ' Only 1 and 2 have an address. Any other ID leaves FileName empty, so Process.Start
            ' throws, the message is shown and 0 is returned.
            Select Case ID

                Case 1

                    ' Define a URL dependendo do GEOSERVER.
                    urlResult = "https://geoserver.mapas.example/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?2&filter=false"

                Case 2

                    ' Define a URL dependendo do GEOSERVER.
                    urlResult = "https://geoserver.car.gov.br/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?3&filter=false"

                Case Else

                    ' Define a URL vazia.
                    urlResult = ""

            End Select

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = urlResult,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function

    <LispFunction("FCCONFROUMAP")>
    Public Function FCCONFROUMAP(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim isOK As Integer

        ' Extrai argumentos do buffer de resultados
        Dim tvs As Array
        tvs = rbfArgs.AsArray()
        Dim tvLAT As TypedValue = CType(tvs.GetValue(0), TypedValue)
        Dim LATITUDE As String = CStr(tvLAT.Value)
        Dim tvLON As TypedValue = CType(tvs.GetValue(1), TypedValue)
        Dim LONGITUDE As String = CStr(tvLON.Value)

        Try

            Dim embedUrl As String = "https://webmaps.example/apps/Embed/index.html?webmap=YOUR_WEBMAP_ID"

            ' adicione em ordem os parametros abaixo:
            embedUrl += "&zoom=true" ' incluir o zoom do mapa
            embedUrl += "&previewImage=false" ' imagem de preview
            embedUrl += "&scale=true" ' incluir escala no mapa, caso true
            embedUrl += "&legendlayers=true" ' incluir as camadas da legenda, caso true
            embedUrl += "&disable_scroll=false" ' desabilitar o scroll, caso true
            embedUrl += "&theme=light" ' tema claro como padrão

            ' Adicione um marcador para a latitude e longitude especificadas.
            embedUrl += "&marker=" & LATITUDE & ";" & LONGITUDE
            ' The marker format is latitude;longitude;;label;;title. The label is already
            ' percent-encoded, but the coordinates are inserted as given, so they must not contain
            ' ";" or spaces.
            embedUrl += ";;Ponto%20Indicado;;PELSAVIA2000"

            ' Configura as informações de inicialização do processo para abrir a URL no navegador.
            Dim psi = New ProcessStartInfo() With {
            .FileName = embedUrl,
            .UseShellExecute = True,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Maximized
            }

            ' Inicia um novo processo com as informações de inicialização configuradas.
            Process.Start(psi)

            isOK = 1

        Catch ex As System.Exception
            ' Exibe "Mapa não pode ser aberto".
            isOK = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        ' Retorna o resultado
        Return New ResultBuffer(New TypedValue(5003, isOK))
    End Function
    <LispFunction("FCCONSULTASICAR")>
    Public Function FCCONSULTASICAR(rbfArgs As ResultBuffer) As ResultBuffer
        Dim codigo As String = ""
        Dim uf As String = ""
        Dim erro As String = ""
        Dim lista As List(Of String)

        '== parametro CODIGO do imóvel ==
        Try
            Dim args() As TypedValue = rbfArgs.AsArray()

            If args.Length > 0 Then codigo = CStr(args(0).Value).Trim
        Catch ex As System.Exception
            codigo = ""
        End Try

        ' Errors come back as a single string beginning with "ERRO:" instead of being raised, so
        ' the Lisp caller must test the result type.
        If codigo = "" Then Return New ResultBuffer(New TypedValue(5005,
            "ERRO: CODIGO NAO INFORMADO"))

        uf = ""
        ' The layer is picked from the first two characters of the code, lowercased. A code
        ' starting "MG" queries sicar:sicar_imoveis_mg. A one-character code ends with an error.
        If Not (codigo.Length < 2) Then uf = LCase(codigo.Substring(0, 2))
        If uf = "" Then Return New ResultBuffer(New TypedValue(5005,
            "ERRO: UF NAO IDENTIFICADA NO CODIGO"))

        '== configura o protocolo de segurança ==
        Try
            ' ServicePointManager.SecurityProtocol is process-wide, so this changes every later
            ' request made inside AutoCAD. The first assignment replaces the setting with TLS 1.2
            ' only, and the second adds TLS 1.1. Each step is tried separately so that one
            ' unsupported value does not skip the other.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Catch
        End Try
        Try
            Net.ServicePointManager.SecurityProtocol =
          Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls11
        Catch
        End Try

        ' lista and erro are set on the worker thread and read only after SICARPROGRESSO returns.
        ' That happens only once the worker has finished.
        lista = Nothing
        erro = ""

        '== baixa o GeoJSON exibindo uma barra de progresso ==
        SICARPROGRESSO("CONSULTANDO SICAR (CAR)...",
                   Sub()
                       Dim geoJson As String = ""
                       Try
                           ' Connection failures and any other exception are turned into
                           ' messages here. An empty or feature-less answer leaves erro empty.
                           geoJson = SICARBAIXAR(uf, codigo)
                       Catch ex As System.Net.WebException
                           erro = "ERRO: FALHA DE CONEXAO - " & ex.Message
                           geoJson = ""
                       Catch ex As System.Exception
                           erro = "ERRO: " & ex.Message
                           geoJson = ""
                       Catch ex As System.Exception
                           erro = "ERRO: " & ex.Message
                           geoJson = ""
                       End Try

                       If geoJson <> "" Then
                           Dim xFeats As List(Of String) = SICARFEATURES(geoJson)
                           If xFeats.Count > 0 Then lista = xFeats
                       End If
                   End Sub)
        ' Nil (5019) means the server answered but no feature came back. A string starting with
        ' "ERRO:" means the download failed.
        If lista Is Nothing OrElse lista.Count = 0 Then
            If erro <> "" Then
                Return New ResultBuffer(New TypedValue(5005, erro))
            Else
                Return New ResultBuffer(New TypedValue(5019))
            End If
        End If

        '== monta o Buffer de blocos ==
        Dim rb As New ResultBuffer()
        ' Result shape is ((cod_imovel municipio uf area m_fiscal tipo status condicao ((y x)
        ' ...)) ...). Codes 5016 and 5017 open and close a Lisp list. Every attribute is a string,
        ' empty when missing.
        rb.Add(New TypedValue(5016))
        Dim i As Integer

        For i = 0 To lista.Count - 1
            Dim xBloco As String = lista(i)
            Dim xPts As List(Of Double()) = SICARPTS(SICARCOORDS(xBloco))

            ' Features whose coordinates give fewer than three points are left out without an
            ' error.
            If xPts.Count < 3 Then Continue For

            rb.Add(New TypedValue(5016))
            rb.Add(New TypedValue(5005,
            SICARPROP(xBloco, "cod_imovel")))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"municipio", "nom_munici",
                                             "nome_munic"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"uf", "cod_estado", "sigla_uf"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"area", "num_area", "num_area_h"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"m_fiscal", "num_modulo",
                                             "modulo"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"tipo_imovel", "tipo_imove",
                                             "tipo"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"status_imovel", "ind_status",
                                             "status"})))
            rb.Add(New TypedValue(5005,
            SICARPROPQ(xBloco, New String() {"condicao", "des_condic",
                                             "condicao_i"})))
            rb.Add(New TypedValue(5016))

            Dim k As Integer
            For k = 0 To xPts.Count - 1
                rb.Add(New TypedValue(5016))
                ' GeoJSON positions are [x, y]. The second value is written first, so each pair
                ' reaches Lisp as (y x), which FCEXPORTASHP reads back in the same order.
                rb.Add(New TypedValue(5001, xPts(k)(1)))
                rb.Add(New TypedValue(5001, xPts(k)(0)))
                rb.Add(New TypedValue(5017))
            Next

            rb.Add(New TypedValue(5017))
            rb.Add(New TypedValue(5017))
        Next

        rb.Add(New TypedValue(5017))

        Return rb
    End Function
    Private Function SICARBAIXAR(ByVal XUF As String,
                             ByVal XCOD As String) As String

        ' Single quotes in the code are doubled so it stays one quoted CQL string literal.
        Dim xCql As String = "cod_imovel='" & XCOD.Replace("'", "''") & "'"

        '== monta a URL WFS do SICAR ==
        Dim xUrl As String =
        "https://geoserver.car.gov.br/geoserver/sicar/ows"
        xUrl &= "?service=WFS&version=1.0.0&request=GetFeature"
        xUrl &= "&typeName=" & Uri.EscapeDataString("sicar:sicar_imoveis_" _
                                          & XUF)
        xUrl &= "&outputFormat=" & Uri.EscapeDataString("application/json")
        ' maxFeatures=1 limits the answer to one feature, so FCCONSULTASICAR returns at most one
        ' entry.
        xUrl &= "&maxFeatures=1"
        ' EPSG:4674 is SIRGAS 2000 geographic, the same system FCEXPORTASHP writes to the .prj.
        xUrl &= "&srsName=EPSG:4674"
        xUrl &= "&CQL_FILTER=" & Uri.EscapeDataString(xCql)

        '== usa HttpWebRequest em seguida, faz webResponse recebe o resultado
        Dim xReq As Net.HttpWebRequest = CType(Net.WebRequest.Create(xUrl),
                                            Net.HttpWebRequest)
        xReq.Method = "GET"
        xReq.UserAgent = "Mozilla/5.0 (Windows NT 10.0; Win64; x64) PELSAVIA2000/1.0"
        ' 180000 ms is 3 minutes. Exceptions are not caught here and reach the caller.
        xReq.Timeout = 180000

        Using xResp As Net.WebResponse = xReq.GetResponse()
        Dim xSR As New System.IO.StreamReader(xResp.GetResponseStream(),
                                          System.Text.Encoding.UTF8)
        Dim xJSON As String = xSR.ReadToEnd()

        xSR.Close()
        xResp.Close()

        Return xJSON
        End Using
    End Function
    '== executa um trabalho em segundo plano exibindo uma barra de progresso,
    '== para evitar o congelamento da interface do usuário ==
    'Parâmetros:
    '* titulo: STRING com o título da janela
    '* worker: ThreadStart com o trabalho em segundo plano
    Private Sub SICARPROGRESSO(ByVal titulo As String,
                           ByVal worker As System.Threading.ThreadStart)


        '== cria o formulário ==
        Dim xForm As New System.Windows.Forms.Form()

        xForm.Text = titulo
        xForm.Width = 420
        xForm.Height = 130
        xForm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        xForm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        ' Without a control box the user cannot close the dialog; it closes only when the worker
        ' finishes.
        xForm.ControlBox = False
        xForm.MinimizeBox = False
        xForm.MaximizeBox = False
        xForm.ShowInTaskbar = False
        xForm.TopMost = True

        '== cria Labels ==
        Dim xLbl As New System.Windows.Forms.Label()
        xLbl.Text = "Consultando o servidor do CAR, aguarde..."
        xLbl.TextAlign = Drawing.ContentAlignment.MiddleCenter
        xLbl.SetBounds(10, 15, 390, 30)

        '== cria ProgressBar ==
        Dim xBar As New System.Windows.Forms.ProgressBar()
        xBar.Style = Windows.Forms.ProgressBarStyle.Marquee
        xBar.MarqueeAnimationSpeed = 30
        xBar.SetBounds(15, 55, 380, 22)

        xForm.Controls.Add(xLbl)
        xForm.Controls.Add(xBar)

        '== Thread de execução do download ==
        'Cria uma nova thread e configura a mesma como thread em segundo plano
        Dim xJob As New System.Threading.Thread(
        New System.Threading.ThreadStart(
            Sub()
                Try
                    worker()
                Finally
                    '== fecha o formulário ==
                    Try
                        If xForm.IsHandleCreated Then
                            ' Close is sent to the form's own thread with BeginInvoke, because the
                            ' worker runs on a different thread.
                            xForm.BeginInvoke(
                            New System.Windows.Forms.MethodInvoker(
                                Sub() xForm.Close()))
                        End If
                    Catch
                    End Try
                End Try
            End Sub))

        ' A background thread cannot keep the AutoCAD process alive on exit.
        xJob.IsBackground = True
        ' The thread starts on Shown so the form's handle exists when the worker's Finally posts
        ' Close. With an earlier start, a fast worker could find IsHandleCreated false and leave
        ' the dialog open.
        AddHandler xForm.Shown,
               Sub(s As Object, e As EventArgs)
                   xJob.Start()
               End Sub

        '== exibe formulário e aguarda a saída ==
        Try
            ' ShowDialog blocks until the worker closes the form. If ShowDialog throws, the worker
            ' runs on this thread instead, with no progress display.
            xForm.ShowDialog()
        Catch
            worker.Invoke()
        Finally
            xForm.Dispose()
        End Try
    End Sub
    '== divide o GeoJSON em muitos blocos de "features" ==
    Private Function SICARFEATURES(ByVal XJSON As String) _
    As List(Of String)

        Dim xFT As New List(Of String)

        ' Each top-level object of the "features" array is returned as its own substring. Objects
        ' are found by counting braces from the first "[" after the key, and scanning stops at the
        ' "]" that closes the array. With no "features" key or no "[" the list is empty.
        Dim xChv As Integer = XJSON.IndexOf("""features""")
        If xChv < 0 Then Return xFT

        Dim xArr As Integer = XJSON.IndexOf("["c, xChv)
        If xArr < 0 Then Return xFT

        Dim xDep As Integer = 0
        Dim xIni As Integer = -1

        Dim i As Integer
        For i = xArr + 1 To XJSON.Length - 1
            Dim c As Char = XJSON(i)

            If c = "{"c Then
                If xDep = 0 Then xIni = i
                xDep += 1
            ElseIf c = "}"c Then
                xDep -= 1
                If xDep = 0 AndAlso xIni >= 0 Then
                    xFT.Add(XJSON.Substring(xIni, i - xIni + 1))
                    xIni = -1
                End If
            ElseIf c = "]"c AndAlso xDep = 0 Then
                Exit For
            End If
        Next

        Return xFT
    End Function

    '== extrai o valor (String) de uma CHAVE dentro do bloco de "feature" ==
    Private Function SICARPROP(ByVal XFEAT As String,
                           ByVal XKEY As String) As String
        ' The first occurrence of the quoted key anywhere in the feature text is used. Quoted
        ' values are returned as the characters between the quotes. Other values run to the next
        ' "," or "}" and are trimmed, and null becomes "". Example: "area": 12.5, gives "12.5".
        Dim xChv As String = """" & XKEY & """"
        Dim xPos As Integer = XFEAT.IndexOf(xChv)
        If xPos < 0 Then Return ""

        Dim xCol As Integer = XFEAT.IndexOf(":"c, xPos + xChv.Length)
        If xCol < 0 Then Return ""

        Dim xIni As Integer = xCol + 1
        While xIni < XFEAT.Length AndAlso XFEAT(xIni) = " "c
            xIni += 1
        End While
        If xIni >= XFEAT.Length Then Return ""

        If XFEAT(xIni) = """"c Then
            Dim xFim As Integer = XFEAT.IndexOf(""""c, xIni + 1)
            If xFim < 0 Then Return ""
            Return XFEAT.Substring(xIni + 1, xFim - xIni - 1)
        End If

        Dim j As Integer = xIni
        While j < XFEAT.Length AndAlso XFEAT(j) <> ","c AndAlso
          XFEAT(j) <> "}"c
            j += 1
        End While

        Dim xVal As String = XFEAT.Substring(xIni, j - xIni).Trim
        If xVal = "null" Then xVal = ""

        Return xVal
    End Function
    ''' <summary>
    ''' Keys are tried in order and the first non-empty value wins, so the array order sets
    ''' priority. The result is "" when no key has a value.
    ''' </summary>
    Private Function SICARPROPQ(ByVal XFEAT As String,
                            ByVal XKEYS() As String) As String
        Dim i As Integer
        For i = 0 To XKEYS.Length - 1
            Dim xVal As String = SICARPROP(XFEAT, XKEYS(i))
            If xVal <> "" Then Return xVal
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Returns the bracket-balanced text from the first "[" after "coordinates" to its matching
    ''' "]", e.g. "[[[-47.1,-15.2],[-47.0,-15.3]]]". The result is "" when the key is missing or the
    ''' brackets never balance.
    ''' </summary>
    Private Function SICARCOORDS(ByVal XJSON As String) As String
        Dim xChv As Integer = XJSON.IndexOf("""coordinates""")
        If xChv < 0 Then Return ""

        Dim xOA As Integer = XJSON.IndexOf("["c, xChv)
        If xOA < 0 Then Return ""
        ' The block starts at the first ring, the last "[[" before its first number, so the
        ' holes and the other parts of a multipart parcel stay out of the one outline.
        Do While xOA + 2 < XJSON.Length AndAlso XJSON(xOA + 2) = "["c
            xOA += 1
        Loop

        Dim xDep As Integer = 0, xOF As Integer = -1
        Dim i As Integer
        For i = xOA To XJSON.Length - 1
            Dim c As Char = XJSON(i)
            If c = "["c Then
                xDep += 1
            ElseIf c = "]"c Then
                xDep -= 1
                If xDep = 0 Then
                    xOF = i
                    Exit For
                End If
            End If
        Next
        If xOF < 0 Then Return ""

        Return XJSON.Substring(xOA, xOF - xOA + 1)
    End Function
    '== FUNÇÕES PARA OBTER PONTOS DE COORDENADAS ==========================
    '== conta quantos valores há em cada coordenada do bloco GeoJSON (2 ou 3 com altitude) ==
    Private Function SICARPASSO(ByVal XBLOCO As String) As Integer
        Dim i As Integer
        Dim xDep As Integer = -1
        For i = 0 To XBLOCO.Length - 1
            Dim c As Char = XBLOCO(i)
            If c = "["c Then
                xDep = i
            ElseIf c = "]"c Then
                If xDep >= 0 Then
                    Dim xMid As String = _
          XBLOCO.Substring(xDep + 1, i - xDep - 1)
                    Dim xCnt As Integer = 1
                    Dim has As Boolean = False
                    Dim j As Integer
                    For j = 0 To xMid.Length - 1
                        Dim cc As Char = xMid(j)
                        If cc >= "0"c And cc <= "9"c Then has = True
                        If cc = ","c Then xCnt += 1
                    Next
                    If has Then Return xCnt
                End If
                xDep = -1
            End If
        Next
        Return 2
    End Function
    '== lê as coordenadas e cria uma lista de pontos ==
    Private Function SICARPTS(ByVal XBLOCO As String) As List(Of Double())
        Dim xVal As New List(Of Double)
        Dim xTk As New System.Text.StringBuilder

        Dim i As Integer
        ' Every run of number characters becomes one value, so all rings and polygons are
        ' flattened into one sequence in document order. Tokens that fail to parse are dropped.
        For i = 0 To XBLOCO.Length - 1
            Dim c As Char = XBLOCO(i)
            If (c >= "0"c And c <= "9"c) Or c = "."c Or c = "-"c Or
         c = "e"c Or c = "E"c Or c = "+"c Then
                xTk.Append(c)
            Else
                If xTk.Length > 0 Then
                    Dim xD As Double
                    ' Invariant culture keeps "." as the decimal separator whatever the Windows
                    ' locale.
                    If Double.TryParse(xTk.ToString(),
                           System.Globalization.NumberStyles.Float,
                           Globalization.CultureInfo.InvariantCulture, xD) Then
                        xVal.Add(xD)
                    End If
                    xTk.Length = 0
                End If
            End If
        Next
        If xTk.Length > 0 Then
            Dim fV As Double
            If Double.TryParse(xTk.ToString(),
                           System.Globalization.NumberStyles.Float,
                           Globalization.CultureInfo.InvariantCulture, fV) Then
                xVal.Add(fV)
            End If
        End If

        ' Values are taken in steps of the coordinate size, and only the first two of each tuple
        ' are kept. With size 3, [-47.1,-15.2,800,-47.0,-15.3,800] gives (-47.1,-15.2) and
        ' (-47.0,-15.3). A trailing lone value is ignored.
        Dim xSt As Integer = SICARPASSO(XBLOCO)
        If xSt < 2 Then xSt = 2

        Dim xOut As New List(Of Double())
        Dim xIdx As Integer = 0
        While xIdx + 1 < xVal.Count
            Dim pt(1) As Double
            pt(0) = xVal(xIdx)
            pt(1) = xVal(xIdx + 1)
            xOut.Add(pt)
            xIdx += xSt
        End While

        Return xOut
    End Function
    <LispFunction("FCEXPORTASHP")>
    Public Function FCEXPORTASHP(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        ' Arguments are the output path, then a tab-separated name/value string for the .dbf, then
        ' the ring. The ring comes as point values (5002/5009) or as lists of numbers, and only
        ' the first two numbers of each list are used. Returns the .shp path, or a string
        ' beginning with "ERRO:".
        Dim caminho As String = ""
        Dim campostr As String = ""
        Dim lx As New List(Of Double)
        Dim ly As New List(Of Double)

        '== parametros ==
        Try
            Dim tvs() As TypedValue = rbfArgs.AsArray()

            If tvs.Length < 3 Then Return New ResultBuffer(
            New TypedValue(5005, "ERRO: ARGUMENTOS INSUFICIENTES"))

            caminho = CStr(tvs(0).Value)
            campostr = CStr(tvs(1).Value)

            Dim pI As New List(Of Double)
            Dim iP As Boolean = False

            Dim i As Integer
            For i = 2 To tvs.Length - 1
                Select Case tvs(i).TypeCode

                    '== 5002 = ponto 2D, 5009 = ponto 3D ==
                    Case 5002, 5009
                        Try
                            Dim pI2() As Double = LERPARDOUBLE(tvs(i).Value.ToString())
                            If pI2.Length >= 2 Then
                                ' The first value of each incoming point goes to ly and the second
                                ' to lx, so points must arrive as (y x). This is the order
                                ' FCCONSULTASICAR returns.
                                ly.Add(pI2(0))
                                lx.Add(pI2(1))
                            End If
                        Catch
                        End Try

                    Case 5016
                        iP = True
                        pI = New List(Of Double)

                    Case 5017
                        If pI.Count >= 2 Then
                            ly.Add(pI(0)) : lx.Add(pI(1))
                        End If
                        pI = New List(Of Double)
                        iP = False

                    '== 5001 = real, 5010 = inteiro 32, 5003 = inteiro 16 ==
                    Case 5001, 5010, 5003
                        Dim vn As Double = 0
                        Try
                            vn = CDbl(tvs(i).Value)
                        Catch
                            vn = 0
                        End Try
                        pI.Add(vn)
                End Select
            Next
        Catch ex As System.Exception
            Return New ResultBuffer(
            New TypedValue(5005, "ERRO: " & ex.Message))
        End Try
        If caminho = "" Then Return New ResultBuffer(New TypedValue(5005, "ERRO: CAMINHO NAO INFORMADO"))

        ' A ".shp" extension in any letter case is stripped so the sibling files share one base
        ' name: "C:\x\lote.SHP" becomes "C:\x\lote".
        If caminho.ToLower().EndsWith(".shp") Then _
            caminho = caminho.Substring(0, caminho.Length - 4)

        ' At least three points are required, counted before the closing point is added.
        If lx.Count < 3 Then Return New ResultBuffer(New TypedValue(5005, "ERRO: GEOMETRIA INSUFICIENTE"))

        Try
            '== fecha o polígono se não estiver fechado ==
            If lx(0) <> lx(lx.Count - 1) OrElse ly(0) <> ly(ly.Count - 1) Then
                lx.Add(lx(0)) : ly.Add(ly(0))
            End If

            Dim area As Double = 0
            Dim i As Integer
            ' The shoelace sum over the closed ring gives twice the signed area. A positive sum
            ' means counter-clockwise with x to the right and y up. The ring is then reversed,
            ' because shapefile outer rings are clockwise. Reversing keeps the first and last
            ' points equal. Example: (0,0),(1,0),(1,1),(0,0) sums to +1 and is reversed.
            For i = 0 To lx.Count - 2
                area += lx(i) * ly(i + 1) - lx(i + 1) * ly(i)
            Next
            If area > 0 Then
                lx.Reverse()
                ly.Reverse()
            End If

            '== Grava SHP, SHX, DBF (e o PRJ) chamando as sub funções ==
            SHPGRAVA(caminho, lx, ly)
            ' The .shx is written from the same lists as the .shp, after the ring has been closed
            ' and oriented, because its offset and length describe that record.
            SHXGRAVA(caminho, lx, ly)
            DBFGRAVA(caminho, campostr)

            ' The .prj and .cpg use the same base name as the shapefile, and readers pair them by
            ' name.
            System.IO.File.WriteAllText(caminho & ".prj",
       "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_AmericaS_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101,AUTHORITY[""EPSG"",""7019""]],AUTHORITY[""EPSG"",""6674""]],PRIMEM[""Greenwich"",0,AUTHORITY[""EPSG"",""8901""]],UNIT[""degree"",0.0174532925199433,AUTHORITY[""EPSG"",""9122""]],AUTHORITY[""EPSG"",""4674""]]",
       System.Text.Encoding.ASCII)
            '== Grava o arquivo .CPG para especificar a codificação do dbf ==
            System.IO.File.WriteAllText(caminho & ".cpg", "ISO-8859-1",
       System.Text.Encoding.ASCII) 'o dbf do sicar usa a codificação ISO-8859-1

        Catch ex As System.Exception
            Return New ResultBuffer(New TypedValue(5005, "ERRO: " & ex.Message))
        End Try

        Return New ResultBuffer(New TypedValue(5005, caminho & ".shp"))
    End Function
    '== LER PARES DE COORDENADAS X,Y ==
    Private Function LERPARDOUBLE(ByVal s As String) As Double()
        ' This is the same number scan as in SICARPTS, applied to a point's text form. It returns
        ' the values in order, or an empty array when none parse, and the caller then skips the
        ' point.
        Dim v As New List(Of Double)
        Dim t As New System.Text.StringBuilder

        Dim i As Integer
        For i = 0 To s.Length - 1
            Dim c As Char = s(i)

            If (c >= "0"c And c <= "9"c) Or c = "."c Or c = "-"c Or
         c = "e"c Or c = "E"c Or c = "+"c Then
                t.Append(c)
            Else
                If t.Length > 0 Then
                    Dim xD As Double
                    If Double.TryParse(t.ToString(),
                           Globalization.NumberStyles.Float,
                           Globalization.CultureInfo.InvariantCulture, xD) Then
                        v.Add(xD)
                    End If
                    t.Length = 0
                End If
            End If
        Next

        If t.Length > 0 Then
            Dim fV As Double
            If Double.TryParse(t.ToString(),
                           Globalization.NumberStyles.Float,
                           Globalization.CultureInfo.InvariantCulture, fV) Then
                v.Add(fV)
            End If
        End If

        Return v.ToArray()
    End Function
    '== GRAVAÇÃO BINÁRIA DOS DADOS ==
    '== big endian ==
    '== grava um inteiro (int) de 32 bits em big endian ==
    Private Sub WBE32(ByVal BW As System.IO.BinaryWriter,
                                ByVal V As Integer)
        ' BinaryWriter always writes little-endian, so the big-endian header fields (file code,
        ' lengths, record number) are built byte by byte here. For example, 9994 (&H270A) is
        ' written as 00 00 27 0A.
        Dim b(3) As Byte
        b(0) = (V >> 24) And &HFF
        b(1) = (V >> 16) And &HFF
        b(2) = (V >> 8) And &HFF
        b(3) = V And &HFF
        BW.Write(b)
    End Sub
    '== bounding box de um shapefile ==
    Private Sub SHPBBOX(ByVal XS As List(Of Double),
                            ByVal YS As List(Of Double),
                            ByRef xmin As Double, ByRef ymin As Double,
                            ByRef xmax As Double, ByRef ymax As Double)
        xmin = XS(0) : xmax = XS(0)
        ymin = YS(0) : ymax = YS(0)
        Dim i As Integer
        For i = 1 To XS.Count - 1
            If XS(i) < xmin Then xmin = XS(i)
            If XS(i) > xmax Then xmax = XS(i)
            If YS(i) < ymin Then ymin = YS(i)
            If YS(i) > ymax Then ymax = YS(i)
        Next
    End Sub

    '== grava o arquivo .shp ==
    Private Sub SHPGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double),
                            ByVal YS As List(Of Double))
        Dim nP As Integer = XS.Count
        Dim xmin As Double, ymin As Double, xmax As Double, ymax As Double
        SHPBBOX(XS, YS, xmin, ymin, xmax, ymax)

        ' Shapefile lengths are counted in 16-bit words. The record content is 4 bytes for the
        ' type, 32 for the box, 8 for the part and point counts, 4 for the one part index, and 16
        ' per point, giving 48 + 16·nP bytes = 24 + 8·nP words. The file length adds the 100-byte
        ' header and the 8-byte record header, giving 78 + 8·nP words. With nP = 5 (a closed
        ' square) these are 64 and 118 words, a 236-byte file.
        Dim recCL As Integer = 24 + 8 * nP
        Dim totCL As Integer = 78 + 8 * nP

        Dim FS As New System.IO.FileStream(ARQ & ".shp",
                                    System.IO.FileMode.Create)
        Dim BW As New System.IO.BinaryWriter(FS)

        '== escreve CABEÇALHO DE ARQUIVO (100 bytes) ==
        '== arquivo: código, 5 valores não utilizados, comprimento do arquivo ==
        WBE32(BW, 9994)
        Dim g As Integer
        For g = 1 To 5
            WBE32(BW, 0)
        Next
        WBE32(BW, totCL)

        '== escreve versão 1000 (little endian 32) ==
        BW.Write(1000)
        '== escreve tipo de forma 5 = polígono (little endian 32) ==
        BW.Write(5)

        '== escreve bounding box (little endian 64) ==
        BW.Write(xmin) : BW.Write(ymin) : BW.Write(xmax) : BW.Write(ymax)
        '== escreve Z e M não utilizados (little endian 64) ==
        BW.Write(0.0) : BW.Write(0.0) : BW.Write(0.0) : BW.Write(0.0)

        '== CABEÇALHO DE REGISTRO (8 bytes) ==
        '== número de registro, baseado em 1 (big endian 32) ==
        '== comprimento de registro (big endian 32) ==
        WBE32(BW, 1)
        WBE32(BW, recCL)

        '== tipo de forma (little endian 32) ==
        BW.Write(5)

        '== bounding box (little endian 64) ==
        BW.Write(xmin) : BW.Write(ymin) : BW.Write(xmax) : BW.Write(ymax)

        '== aqui começam os dados do polígono ==
        BW.Write(1) : BW.Write(nP) : BW.Write(0)

        Dim i As Integer
        ' Points follow the one-part header written just above (1 part, nP points, part starting
        ' at index 0). Each point is x then y as little-endian doubles.
        For i = 0 To nP - 1
            BW.Write(XS(i)) : BW.Write(YS(i))
        Next

        BW.Flush() : BW.Close() : FS.Close()
    End Sub

    '== grava o arquivo .shx, para atender aos programas de sistema de informação geográfica
    Private Sub SHXGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double),
                             ByVal YS As List(Of Double))
        Dim nP As Integer = XS.Count
        Dim xmin As Double, ymin As Double, xmax As Double, ymax As Double
        SHPBBOX(XS, YS, xmin, ymin, xmax, ymax)

        Dim recCL As Integer = 24 + 8 * nP

        Dim FS As New System.IO.FileStream(ARQ & ".shx",
                                    System.IO.FileMode.Create)
        Dim BW As New System.IO.BinaryWriter(FS)

        WBE32(BW, 9994)
        Dim g As Integer
        For g = 1 To 5
            WBE32(BW, 0)
        Next
        '== comprimento do arquivo em WORDs = (100 + 1*8)/2=54 ==
        WBE32(BW, 54)
        BW.Write(1000)
        BW.Write(5)
        BW.Write(xmin) : BW.Write(ymin) : BW.Write(xmax) : BW.Write(ymax)
        BW.Write(0.0) : BW.Write(0.0) : BW.Write(0.0) : BW.Write(0.0)

        ' This is the only index entry. Offset 50 words is byte 100 of the .shp, where the single
        ' record header starts. The length is the same content length the .shp record carries, so
        ' both must change together if the layout in SHPGRAVA changes.
        WBE32(BW, 50) : WBE32(BW, recCL)

        BW.Flush() : BW.Close() : FS.Close()
    End Sub
    '== converte uma string em bytes de 8 bits (Latin-1) para o dbf ==
    Private Function DBFBYTES(ByVal s As String) As Byte()
        If s Is Nothing Then s = ""

        ' Code points 0..255 map to the same byte, which is ISO-8859-1 and matches the .cpg.
        ' Anything else becomes "?". Writing one byte per char keeps the width computed in
        ' DBFGRAVA equal to what is written.
        Dim b(s.Length - 1) As Byte
        Dim i As Integer
        For i = 0 To s.Length - 1
            Dim v As Integer = AscW(s(i))

            If v >= 0 AndAlso v <= 255 Then
                b(i) = CByte(v)
            Else
                b(i) = CByte(AscW("?"c))
            End If
        Next

        Return b
    End Function
    '== GRAVAÇÃO do DBF (versão DADOS SICAR) ==
    Private Sub DBFGRAVA(ByVal ARQ As String, ByVal CAMPOSTR As String)

        ' CAMPOSTR alternates names and values separated by tabs, as in
        ' "cod<tab>ABC<tab>uf<tab>MG". A trailing name without a value gets "". Pairs with an
        ' empty name are skipped.
        Dim pt() As String = CAMPOSTR.Split(ControlChars.Tab)
        Dim nms As New List(Of String)
        Dim vls As New List(Of String)

        Dim q As Integer = 0
        While q + 1 < pt.Length + 1 AndAlso q < pt.Length
            Dim nm As String = pt(q)
            Dim vA As String = ""
            If q + 1 < pt.Length Then vA = pt(q + 1)

            If nm <> "" Then
                nms.Add(nm)
                vls.Add(vA)
            End If
            q += 2
        End While

        Dim nC As Integer = nms.Count
        Dim lC(nC - 1) As Integer
        Dim rL As Integer = 1
        Dim ciii As Integer
        ' Each field is as wide as its value in bytes, clamped to 1..254. The record adds one byte
        ' for the deletion flag. For the example above the widths are 3 and 2, so rL = 6 and hL =
        ' 32 + 2·32 + 1 = 97.
        For ciii = 0 To nC - 1
            Dim lv As Integer = DBFBYTES(vls(ciii)).Length
            If lv < 1 Then lv = 1
            If lv > 254 Then lv = 254
            lC(ciii) = lv
            rL += lv
        Next

        Dim hL As Integer = 32 + 32 * nC + 1

        Dim FS As New System.IO.FileStream(ARQ & ".dbf",
                                    System.IO.FileMode.Create)
        Dim BW As New System.IO.BinaryWriter(FS)

        ' dBASE III header: version 3, the update date as years since 1900, month and day, then
        ' the record count (Integer 1, four bytes little-endian). Header and record lengths follow
        ' as 16-bit values, and 20 zero bytes fill the header to 32 bytes.
        BW.Write(CByte(3))
        Dim dt As Date = DateTime.Now
        BW.Write(CByte(dt.Year - 1900))
        BW.Write(CByte(dt.Month))
        BW.Write(CByte(dt.Day))
        BW.Write(1)
        BW.Write(CShort(hL))
        BW.Write(CShort(rL))
        Dim cBy As Integer
        For cBy = 1 To 20
            BW.Write(CByte(0))
        Next

        Dim ixh As Integer
        For ixh = 0 To nC - 1
            Dim fn As String = nms(ixh)
            ' Field names hold at most 10 bytes. The 11-byte slot is zero-padded, so a terminator
            ' always follows the name.
            If fn.Length > 10 Then fn = fn.Substring(0, 10)
            Dim bs() As Byte = DBFBYTES(fn)

            Dim zi As Integer
            For zi = 0 To 10
                If zi < bs.Length Then
                    BW.Write(bs(zi))
                Else
                    BW.Write(CByte(0))
                End If
            Next

            ' Type C (character), four zero bytes of data address, the width, zero decimals and 14
            ' reserved bytes complete the 32-byte descriptor.
            BW.Write(CByte(AscW("C"c)))
            BW.Write(0)
            BW.Write(CByte(lC(ixh)))

            BW.Write(CByte(0))
            For zi = 1 To 14
                BW.Write(CByte(0))
            Next
        Next

        ' 13 ends the field descriptors. The space that follows is the first record's deletion
        ' flag, meaning not deleted.
        BW.Write(CByte(13))
        BW.Write(CByte(AscW(" "c)))

        For ixh = 0 To nC - 1
            Dim bV() As Byte = DBFBYTES(vls(ixh))
            Dim tm As Integer = lC(ixh)
            Dim zi As Integer
            ' Values are space-padded to the field width, and bytes beyond 254 are not written.
            For zi = 0 To tm - 1
                If zi < bV.Length Then
                    BW.Write(bV(zi))
                Else
                    BW.Write(CByte(AscW(" "c)))
                End If
            Next
        Next

        ' 26 marks the end of the file.
        BW.Write(CByte(26))

        BW.Flush() : BW.Close() : FS.Close()
    End Sub



End Class
