' Adds map lookups, a parcel query and a one-polygon shapefile export to the CAD host, as one
' command and several Lisp-callable functions. The map functions take coordinate and zone text
' from Lisp. They either copy the coordinates to the clipboard or post them to a web service, then
' open a page through the shell and return a small integer status. FCCONSULTASNCI runs a WFS query
' inside a worker, splits the GeoJSON reply with hand-written text scanners, and returns each
' parcel's attributes and (lat lon) outline as nested Lisp lists. FCEXPORTASHP takes such a point
' list back and writes .shp, .shx, .dbf, .prj and .cpg files through the binary writers at the
' end. Option Compare Text makes every = and Select Case on strings here ignore letter case, for
' example when matching zone codes or the text null.
Option Compare Text

Imports System
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.EditorInput
Imports Gssoft.Gscad.Colors
Imports Gssoft.Gscad
Imports Gssoft.Gscad.Runtime

''' <summary>
''' Registered with the host as an extension application. The interface methods run at load and
''' unload and do no setup, and the class has no fields, so each entry point below keeps all of its
''' state in locals.
''' </summary>
Public Class ClassCONFRO
    Implements IExtensionApplication
    Private Sub Initialize() Implements IExtensionApplication.Initialize
    End Sub
    Private Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub
    ''' <summary>
    ''' Creates a new FRMCONFRO on each run and shows it modally, so the command does not return
    ''' until the dialog closes.
    ''' </summary>
    <CommandMethod("CONFRO2000SIGNET")>
    Public Sub NewCmd1()

        'MODAL
        Dim FRM As New FRMCONFRO
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(FRM)

    End Sub
    ''' <summary>
    ''' Sends three text arguments as JSON to the token service, pulls a url value out of the reply
    ''' by plain text search, and opens it in the default browser. Unlike the other map functions,
    ''' it returns a one-element list: (0) when the page was opened and (1) for every other outcome,
    ''' including a reply without a usable url.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROUMAPX")> _
    Function FCCONFROUMAPX(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        ' The arguments are cast straight to TypedValue and read as strings. This happens before
        ' the Try, so a list shorter than three raises an error to the Lisp caller instead of
        ' returning (1).
        Dim XX As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim YY As String = DirectCast(args.GetValue(1), TypedValue).Value
        Dim XZONA As String = DirectCast(args.GetValue(2), TypedValue).Value
        ' Starts as failure and becomes 0 only after Process.Start returns, so every early exit
        ' leaves 1.
        Dim XCOD As Integer = 1

        'VARIAVEIS
        Dim XURL As String = ""
        ' Only XX is quoted. YY and XZONA go in bare as the latitude and longitude values, so the
        ' body is valid JSON only when they are numeric text with a dot decimal. Example: 123,
        ' -15.7 and -47.9 give {"cpfCnpj":"123","latitude":-15.7,"longitude":-47.9}.
        Dim XDATAX As String = "{" + Chr(34) + "cpfCnpj" + Chr(34) + ":" + Chr(34) + XX + Chr(34) + "," + Chr(34) + "latitude" + Chr(34) + ":" + YY + "," + Chr(34) + "longitude" + Chr(34) + ":" + XZONA + "}"

        Try

            'FORCAR USO DO TLS 1.2
            Try
                ' SecurityProtocol is process-wide ServicePointManager state. This assignment
                ' replaces whatever set an earlier call chose, including the TLS 1.1 flag that
                ' FCCONSULTASNCI adds.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Catch
                ' A failure here only shows a warning; the request still goes out with the
                ' existing protocol setting.
                MsgBox("Aviso: TLS 1.2 não disponível, usando protocolo padrão")
            End Try

            'ACESSO API
            Dim request = WebRequest.Create("https://api.example/api/MapaApi/solicitar-token")
            request.Method = "POST"
            request.ContentType = "application/json"
            ' The timeout is in milliseconds, so 30 seconds each for GetRequestStream and
            ' GetResponse.
            request.Timeout = 30000

            'ENVIAR PARAMETROS
            Dim byteArray As Byte() = Text.Encoding.UTF8.GetBytes(XDATAX)
            ' ContentLength must be set before GetRequestStream and must be the UTF-8 byte count,
            ' not the character count, because accented text takes more than one byte.
            request.ContentLength = byteArray.Length
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            ' Closing the stream completes the body. GetResponse then throws WebException for HTTP
            ' error statuses, and the outer Catch turns that into status 1.
            dataStream.Close()

            'RECEBER NOVO TOKEN
            Dim response As WebResponse = request.GetResponse()
            Dim read As StreamReader = Nothing
            Dim content As String = ""
            Try
                Dim stream As Stream = response.GetResponseStream()
                read = New StreamReader(stream)
                content = read.ReadToEnd()
            Finally
                'ENCERRAR CONSULTA
                If read IsNot Nothing Then read.Close()
                ' The Finally closes the reader and the response even if ReadToEnd throws. read
                ' stays Nothing when GetResponseStream fails, which is why it is checked.
                response.Close()
            End Try

            'ANALISAR AS INFORMACOES
            If content.Contains("""url"":") Then

                'ENCONTRAR URL
                Dim XINI As Integer = content.IndexOf("""url"":""") + 7
                ' The search text "url":" is 7 characters long, so XINI lands just past its
                ' opening quote. For {"url":"abc"} the key starts at 1, so XINI = 8 and XFIM = 11,
                ' the closing quote. If that exact text is missing, for example when a space
                ' follows the colon, IndexOf gives -1 and XINI becomes 6, which the test below
                ' rejects.
                Dim XFIM As Integer = content.IndexOf("""", XINI)

                'VALIDACAO
                If XINI > 6 And XFIM > XINI Then

                    'SEPARACAO URL
                    XURL = content.Substring(XINI, XFIM - XINI)

                    'ENDERECO WEB ABSOLUTO (HTTP/HTTPS)
                    Dim XURI As Uri = Nothing
                    ' Only an absolute http or https address reaches the shell. A reply holding a
                    ' file path or another scheme leaves the status at 1 and opens nothing.
                    If Uri.TryCreate(XURL, UriKind.Absolute, XURI) AndAlso (XURI.Scheme = Uri.UriSchemeHttps OrElse XURI.Scheme = Uri.UriSchemeHttp) Then

                        'MAPA
                        Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
                        XRUN.FileName = XURL
                        XRUN.UseShellExecute = True
                        XRUN.CreateNoWindow = True
                        XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized

                        ' Exceptions from Process.Start fall to the general Catch below, which
                        ' keeps the status at 1.
                        Process.Start(XRUN)

                        'ABERTO COM SUCESSO
                        XCOD = 0

                    End If

                End If

            End If

        Catch ex As WebException

            MsgBox("ERRO WEB: " & ex.Message)
            ' The error reply's stream is opened and closed without being read, so only ex.Message
            ' reaches the user.
            If Not ex.Response Is Nothing Then
                Dim stream As Stream = ex.Response.GetResponseStream()
                Dim read As New StreamReader(stream)
                read.Close()
            End If
            XCOD = 1

        Catch ex As System.Exception

            MsgBox("ERRO: " & ex.Message)
            XCOD = 1

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.ListBegin),
                                New TypedValue(LispDataType.Int16, XCOD),
                                New TypedValue(LispDataType.ListEnd))

    End Function
    ''' <summary>
    ''' Copies the first two arguments to the clipboard as "X,Y", then opens a regional map page
    ''' chosen by the third argument. Zone codes "0" to "5" pick a region, and any other text falls
    ''' through to the general page. Returns a bare Int16: 1 when the shell accepted the page and 0
    ''' when it threw, the opposite convention to FCCONFROUMAPX.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROTOPO")> _
    Function FCCONFROTOPO(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        Dim XX As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim YY As String = DirectCast(args.GetValue(1), TypedValue).Value
        Dim XZONA As String = DirectCast(args.GetValue(2), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        'COPIAR COORDENADAS PARA TRANSFERENCIA
        Dim XTRANS As String = XX + "," + YY
        ' This runs before the Try, so a clipboard failure reaches the caller rather than
        ' returning 0. For example, XX = 512300 and YY = 8251000 put 512300,8251000 on the
        ' clipboard.
        Clipboard.SetText(XTRANS)

        Try

            'DEFINICAO MAPA CONFORME ZONA
            Dim XHTTP As String = ""
            ' Matches the text of the third argument exactly apart from letter case, so " 3" or
            ' "03" goes to Case Else.
            Select Case XZONA
                Case "0"
                    XHTTP = "https://mapa-norte.example/"
                Case "1"
                    XHTTP = "https://mapa-nordeste.example/"
                Case "2"
                    XHTTP = "https://mapa-centro-oeste.example/"
                Case "3"
                    XHTTP = "https://mapa-sudeste-sp-rj-es.example/"
                Case "4"
                    XHTTP = "https://mapa-sudeste-mg.example/"
                Case "5"
                    XHTTP = "https://mapa-sul.example/"
                Case Else
                    XHTTP = "https://mapas.example/"
            End Select

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            ' Any failure in opening the page ends here: a message is shown and 0 is returned.
            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    ''' <summary>
    ''' Same flow as FCCONFROTOPO, with its own six regional pages and a general default: clipboard
    ''' first, then open the page, returning 1 on success and 0 on failure.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROSICARMICRO")> _
    Function FCCONFROSICARMICRO(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        Dim XX As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim YY As String = DirectCast(args.GetValue(1), TypedValue).Value
        Dim XZONA As String = DirectCast(args.GetValue(2), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        'COPIAR COORDENADAS PARA TRANSFERENCIA
        Dim XTRANS As String = XX + "," + YY
        Clipboard.SetText(XTRANS)

        Try

            'DEFINICAO MAPA CONFORME ZONA
            Dim XHTTP As String = ""
            Select Case XZONA
                Case "0"
                    XHTTP = "https://mapa-sicar-norte.example/"
                Case "1"
                    XHTTP = "https://mapa-sicar-nordeste.example/"
                Case "2"
                    XHTTP = "https://mapa-sicar-centro-oeste.example/"
                Case "3"
                    XHTTP = "https://mapa-sicar-sp-rj-es.example/"
                Case "4"
                    XHTTP = "https://mapa-sicar-mg.example/"
                Case "5"
                    XHTTP = "https://mapa-sicar-sul.example/"
                Case Else
                    XHTTP = "https://mapa-sicar.example/"
            End Select

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    ''' <summary>
    ''' Same flow as FCCONFROTOPO over a separate set of six regional pages plus a default. Returns
    ''' 1 when the page opens and 0 when the shell call fails.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROTOPOWMS")> _
    Function FCCONFROTOPOWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        Dim XX As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim YY As String = DirectCast(args.GetValue(1), TypedValue).Value
        Dim XZONA As String = DirectCast(args.GetValue(2), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        'COPIAR COORDENADAS PARA TRANSFERENCIA
        Dim XTRANS As String = XX + "," + YY
        Clipboard.SetText(XTRANS)

        Try

            'DEFINICAO MAPA CONFORME ZONA
            Dim XHTTP As String = ""
            Select Case XZONA
                Case "0"
                    XHTTP = "https://mapa-sigef-norte-wms.example/"
                Case "1"
                    XHTTP = "https://mapa-sigef-nordeste-wms.example/"
                Case "2"
                    XHTTP = "https://mapa-sigef-centrooeste-wms.example/"
                Case "3"
                    XHTTP = "https://mapa-sigef-sp-rj-es-wms.example/"
                Case "4"
                    XHTTP = "https://mapa-sigef-mg-wms.example/"
                Case "5"
                    XHTTP = "https://mapa-sigef-sul-wms.example/"
                Case Else
                    XHTTP = "https://mapas-wms-sigef.example/"
            End Select

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    ''' <summary>
    ''' Same flow as FCCONFROTOPO with its own regional pages and default. The clipboard copy
    ''' happens before the page is opened, and the return is 1 on success and 0 on failure.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROSICARMICROWMS")> _
    Function FCCONFROSICARMICROWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        Dim XX As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim YY As String = DirectCast(args.GetValue(1), TypedValue).Value
        Dim XZONA As String = DirectCast(args.GetValue(2), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        'COPIAR COORDENADAS PARA TRANSFERENCIA
        Dim XTRANS As String = XX + "," + YY
        Clipboard.SetText(XTRANS)

        Try

            'DEFINICAO MAPA CONFORME ZONA
            Dim XHTTP As String = ""
            Select Case XZONA
                Case "0"
                    XHTTP = "https://mapa-sicar-norte-wms.example/"
                Case "1"
                    XHTTP = "https://mapa-sicar-nordeste-wms.example/"
                Case "2"
                    XHTTP = "https://mapa-sicar-centro-oeste-wms.example/"
                Case "3"
                    XHTTP = "https://mapa-sicar-sp-rj-es-wms.example/"
                Case "4"
                    XHTTP = "https://mapa-sicar-mg-wms.example/"
                Case "5"
                    XHTTP = "https://mapa-sicar-sul-wms.example/"
                Case Else
                    XHTTP = "https://mapas-wms-sicar.example/"
            End Select

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROGEOSERVER")> _
    Function FCCONFROGEOSERVER(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        ' The first argument must convert to Integer. A value that cannot convert throws here,
        ' outside the Try.
        Dim XLIMITE As Integer = DirectCast(args.GetValue(0), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        Try

            'MONTAR URL DO MAPA 2000
            Dim XHTTP As String
            Select Case XLIMITE
                Case Is = 1
                    XHTTP = "https://geo.example/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?2&filter=false"
                Case Is = 2
                    XHTTP = "https://geoserver.car.gov.br/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?3&filter=false"
                Case Else
                    ' Any other value leaves FileName empty. Process.Start throws on an empty file
                    ' name, so the Catch reports the map as not opened and returns 0.
                    XHTTP = ""
            End Select

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    ''' <summary>
    ''' Builds an embedded web-map address with a marker at the given longitude and latitude and
    ''' opens it. Returns 1 when the page opened and 0 on failure.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROUMAP")> _
    Function FCCONFROUMAP(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim args As Array = rbfArgs.AsArray
        Dim XLON As String = DirectCast(args.GetValue(0), TypedValue).Value
        Dim XLAT As String = DirectCast(args.GetValue(1), TypedValue).Value

        'VARIAVEIS
        Dim XCOD As Integer = 0

        Try

            'MONTAR URL DO MAPA 2000
            Dim XHTTP As String = "https://arcgis-org.example/apps/Embed/index.html?webmap=WEBMAP_ID"
            'opções arcgis
            XHTTP += "&zoom=true"
            XHTTP += "&previewImage=false"
            XHTTP += "&scale=true"
            XHTTP += "&legendlayers=true"
            XHTTP += "&disable_scroll=false"
            XHTTP += "&theme=light"
            'Incluir marker
            XHTTP += "&marker=" & XLON & ";" & XLAT
            'Colocar marcador no mapa
            XHTTP += ";;Ponto%20Indicado;;GEOMAPA"

            'MAPA
            Dim XRUN As Object = New System.Diagnostics.ProcessStartInfo()
            XRUN.FileName = XHTTP
            XRUN.UseShellExecute = True
            XRUN.CreateNoWindow = True
            XRUN.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(XRUN)

            'ABERTO COM SUCESSO
            XCOD = 1

        Catch

            XCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")

        End Try

        'RETORNAR CODIGO DE ACESSO
        Return New ResultBuffer(New TypedValue(LispDataType.Int16, XCOD))

    End Function
    ''' <summary>
    ''' Looks up certified parcels by a code, trying it first as cod_imovel and then as num_certif.
    ''' With matches, the result is a list with one entry per parcel: eight header strings followed
    ''' by a list of (lat lon) points. With no match it returns nil, or an error string if a
    ''' download failed. Downloading and splitting run in the worker handed to MOSTRARPROGRESSO; the
    ''' Lisp list is built on the calling thread after that call returns.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONSULTASNCI")> _
    Function FCCONSULTASNCI(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        'PARAMETROS
        Dim XCOD As String = ""
        Try
            Dim args As Array = rbfArgs.AsArray()
            If args.Length > 0 Then
                ' CStr also accepts a numeric argument and uses its text. Trim removes spaces that
                ' would otherwise become part of the filter value.
                XCOD = CStr(DirectCast(args.GetValue(0), TypedValue).Value).Trim()
            End If
        Catch
            XCOD = ""
        End Try
        If XCOD = "" Then
            ' An empty, blank or unreadable argument stops here with an error string, before any
            ' network work.
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: CODIGO NAO INFORMADO"))
        End If

        'TLS 1.2
        Try
            ' The two settings are in separate Try blocks, so if adding TLS 1.1 fails, TLS 1.2
            ' stays set. Normally the process ends up with TLS 1.2 plus 1.1.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Catch
        End Try
        Try
            System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls11
        Catch
        End Try

        'RESULTADOS DA WORKER THREAD
        Dim XCAMPOS() As String = {"cod_imovel", "num_certif"}
        Dim XERR As String = ""
        Dim XFEATS As List(Of String) = Nothing

        Dim worker As New Threading.ThreadStart(
            Sub()
                'CONSULTAR POR CODIGO OU NUMERO DE CERTIFICACAO
                Dim IX As Integer
                ' The first field whose reply yields at least one feature wins. A failed or empty
                ' reply moves on to the next field. XERR keeps the last error seen, so it can be
                ' returned even when the later field simply found nothing.
                For IX = 0 To XCAMPOS.Length - 1
                    Dim XJSON As String = ""
                    Try
                        XJSON = SNCIBAIXAR(XCAMPOS(IX), XCOD)
                    Catch Ew As System.Net.WebException
                        XERR = "ERRO: FALHA DE CONEXAO - " & Ew.Message
                        XJSON = ""
                    Catch Ex As System.Exception
                        XERR = "ERRO: " & Ex.Message
                        XJSON = ""
                    End Try
                    If XJSON <> "" Then
                        Dim Fs As List(Of String) = SNCIFEATURES(XJSON)
                        If Fs.Count > 0 Then
                            XFEATS = Fs
                            Exit For
                        End If
                    End If
                Next
            End Sub)
        MOSTRARPROGRESSO("CONSULTANDO SNCI (1a./2a. NORMA)...", worker)

        ' If there are no features and no error, the result is nil, which tells "not found" apart
        ' from a failed download.
        If XFEATS Is Nothing OrElse XFEATS.Count = 0 Then
            If XERR <> "" Then
                Return New ResultBuffer(New TypedValue(LispDataType.Text, XERR))
            End If
            Return New ResultBuffer(New TypedValue(LispDataType.Nil))
        End If

        'REUNIR RESULTADOS DA CONSULTA, UM BLOCO POR IMOVEL (CABECALHO + PONTOS)
        Dim XTUDO As New ResultBuffer()
        ' XTUDO is built as a flat sequence. Each ListBegin/ListEnd pair becomes one nesting level
        ' on the Lisp side, so every level opened must be closed in reverse order.
        XTUDO.Add(New TypedValue(LispDataType.ListBegin))

        Dim IXFEAT As Integer
        For IXFEAT = 0 To XFEATS.Count - 1

            Dim XFEAT As String = XFEATS(IXFEAT)
            ' Only the first ring of each geometry is used. SNCICOORDS isolates it, and SNCINUMS
            ' flattens it into numbers in the server's order: lon, lat, lon, lat and so on.
            Dim Fnums As List(Of Double) = SNCINUMS(SNCICOORDS(XFEAT))
            ' An odd trailing number is dropped: 9 numbers give Fnmax = 8, which is four points.
            ' Fewer than 6 numbers (three points) is not an outline, so that parcel is left out of
            ' the result.
            Dim Fnmax As Integer = Fnums.Count - (Fnums.Count Mod 2)
            If Fnmax < 6 Then Continue For

            'MONTAR LISTA DE PONTOS DE CADA FEICAO (CABECALHO + PONTOS)
            XTUDO.Add(New TypedValue(LispDataType.ListBegin))

            'CABECALHO DO IMOVEL
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "nome_imove")))
            ' Together with the line above and the six below, this always writes eight strings in
            ' a fixed order, with "" for a missing or null property, so Lisp code can read them by
            ' position.
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "cod_imovel")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "num_certif")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "num_proces")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "data_certi")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "qtd_area_p")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "sr")))
            XTUDO.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "uf_municip")))

            XTUDO.Add(New TypedValue(LispDataType.ListBegin))

            'PONTOS DO IMOVEL = LAT, LON
            Dim IX As Integer
            ' Each pair is swapped on output because GeoJSON gives lon before lat. Numbers -47.9
            ' and -15.8 become (-15.8 -47.9). The closing point that GeoJSON repeats is kept.
            For IX = 0 To Fnmax - 1 Step 2
                XTUDO.Add(New TypedValue(LispDataType.ListBegin))
                XTUDO.Add(New TypedValue(LispDataType.Double, Fnums(IX + 1)))
                XTUDO.Add(New TypedValue(LispDataType.Double, Fnums(IX)))
                XTUDO.Add(New TypedValue(LispDataType.ListEnd))
            Next
            XTUDO.Add(New TypedValue(LispDataType.ListEnd))
            ' The first ListEnd closes the point list; the second closes the parcel entry.
            XTUDO.Add(New TypedValue(LispDataType.ListEnd))

        Next

        ' If every feature was skipped, the result is an empty list, which Lisp reads as nil.
        XTUDO.Add(New TypedValue(LispDataType.ListEnd))
        Return XTUDO

    End Function

    'FC PARA BAIXAR SNCI
    Private Function SNCIBAIXAR(ByVal XCAMPO As String, ByVal XCOD As String) As String
        ' SNCI is the server workspace and SNCI:SNCI-Brasil is the layer. XCAMPO names the
        ' attribute compared with XCOD.
        Return GEOSBAIXAR("SNCI", "SNCI:SNCI-Brasil", XCAMPO, XCOD)
    End Function

    'FC PARA BAIXAR DE QUALQUER SERVIDOR WFS GEOJSON
    'FORMATO DA CHAMADA PARA BAIXAR JSON NO GEOSERVER, VALOR DO FILTRO SANITIZADO POR ASPAS SIMPLES
    Private Function GEOSBAIXAR(ByVal XWS As String, ByVal XTYPE As String, ByVal XCAMPO As String, ByVal XCOD As String) As String

        ' Single quotes are doubled inside the quoted CQL literal, so the code 12'3 searched by
        ' num_certif becomes num_certif='12''3'.
        Dim XFILTRO As String = XCAMPO & "='" & XCOD.Replace("'", "''") & "'"
        Dim XURL As String = "https://geo.example/geoserver/" & XWS & "/ows"
        XURL &= "?service=WFS"
        XURL &= "&version=1.0.0"
        XURL &= "&request=GetFeature"
        ' Each query value is percent-escaped, so the whole filter, including its quotes and the =
        ' sign, travels as one parameter value.
        XURL &= "&typeName=" & Uri.EscapeDataString(XTYPE)
        XURL &= "&outputFormat=" & Uri.EscapeDataString("application/json")
        'COORDENADAS IGUAL EPSG4674 ORIGINAL
        XURL &= "&srsName=EPSG:4674"
        XURL &= "&CQL_FILTER=" & Uri.EscapeDataString(XFILTRO)

        Dim request As WebRequest = WebRequest.Create(XURL)
        request.Method = "GET"
        ' 180000 ms is three minutes. A timeout or HTTP error surfaces as a WebException, which
        ' propagates to the worker's Catch.
        request.Timeout = 180000

        'GEOSERVER ENTENDE UTF-8, ACENTOS SAO PARSEADOS
        Dim response As WebResponse = request.GetResponse()
        Try
            Dim stream As Stream = response.GetResponseStream()
            Dim read As New StreamReader(stream, Encoding.UTF8)
            Try
                Dim content As String = read.ReadToEnd()
                ' Returning inside the Try still runs both Finally blocks, which close the reader
                ' and then the response.
                Return content
            Finally
                read.Close()
            End Try
        Finally
            response.Close()
        End Try

    End Function

    'PROCURA DE OBJETOS/FEICOES
    Private Function SNCIFEATURES(ByVal XJSON As String) As List(Of String)

        ' Splits the features array into the text of each top-level object. It starts at the first
        ' [ after "features" and counts braces, taking one object each time the depth returns to
        ' 0. Brackets inside an object do not change the depth, and a ] at depth 0 ends the scan.
        ' Example: "features":[{"a":{"b":1}},{"c":2}] yields {"a":{"b":1}} and {"c":2}.
        Dim XLISTA As New List(Of String)
        Dim XPOS As Integer = XJSON.IndexOf("""features""")
        ' A missing features key, or no [ after it, gives an empty list, which the caller treats
        ' as no match.
        If XPOS < 0 Then Return XLISTA
        Dim XINI As Integer = XJSON.IndexOf("["c, XPOS)
        If XINI < 0 Then Return XLISTA

        Dim XNIVEL As Integer = 0
        Dim XCOMECO As Integer = -1
        Dim IX As Integer
        For IX = XINI + 1 To XJSON.Length - 1
            Dim XC As Char = XJSON(IX)
            If XC = "{"c Then
                If XNIVEL = 0 Then XCOMECO = IX
                XNIVEL += 1
            ElseIf XC = "}"c Then
                XNIVEL -= 1
                ' XCOMECO >= 0 ensures a substring is taken only for an object whose opening brace
                ' was seen in this scan.
                If XNIVEL = 0 AndAlso XCOMECO >= 0 Then
                    XLISTA.Add(XJSON.Substring(XCOMECO, IX - XCOMECO + 1))
                    XCOMECO = -1
                End If
            ElseIf XC = "]"c AndAlso XNIVEL = 0 Then
                Exit For
            End If
        Next
        Return XLISTA

    End Function

    'VALOR DE UMA PROPRIEDADE DA FEICAO
    Private Function SNCIPROP(ByVal XFEAT As String, ByVal XKEY As String) As String

        ' Finds the first occurrence of the quoted key and reads the value after the next colon. A
        ' quoted value is returned without its quotes, up to the next quote. Any other value runs
        ' to the next comma or } and is trimmed. Examples: "sr": "SR-04" gives SR-04,
        ' "qtd_area_p": 12.5} gives 12.5, and null gives "".
        Dim XCHAVE As String = """" & XKEY & """"
        Dim XPOS As Integer = XFEAT.IndexOf(XCHAVE)
        If XPOS < 0 Then Return ""
        Dim XDP As Integer = XFEAT.IndexOf(":"c, XPOS + XCHAVE.Length)
        If XDP < 0 Then Return ""

        Dim XINI As Integer = XDP + 1
        ' Only spaces are skipped before the value; other whitespace is treated as the start of
        ' the value.
        While XINI < XFEAT.Length AndAlso XFEAT(XINI) = " "c
            XINI += 1
        End While
        If XINI >= XFEAT.Length Then Return ""

        If XFEAT(XINI) = """"c Then
            Dim XFIM As Integer = XFEAT.IndexOf(""""c, XINI + 1)
            If XFIM < 0 Then Return ""
            Return XFEAT.Substring(XINI + 1, XFIM - XINI - 1)
        Else
            Dim XFIM As Integer = XINI
            While XFIM < XFEAT.Length AndAlso XFEAT(XFIM) <> ","c AndAlso XFEAT(XFIM) <> "}"c
                XFIM += 1
            End While
            Dim XVAL As String = XFEAT.Substring(XINI, XFIM - XINI).Trim()
            ' With Option Compare Text, this matches null in any letter case.
            If XVAL = "null" Then XVAL = ""
            Return XVAL
        End If

    End Function

    'BLOCO DE COORDENADAS DA FEICAO
    Private Function SNCICOORDS(ByVal XJSON As String) As String

        ' Returns the first ring of the coordinates array, from its [ to the matching ], or "" if
        ' it never closes.
        Dim XPOS As Integer = XJSON.IndexOf("""coordinates""")
        If XPOS < 0 Then Return ""
        Dim XINI As Integer = XJSON.IndexOf("["c, XPOS)
        If XINI < 0 Then Return ""
        ' The block starts at the first ring, the last "[[" before its first number, so the
        ' holes and the other parts of a multipart parcel stay out of the one outline.
        Do While XINI + 2 < XJSON.Length AndAlso XJSON(XINI + 2) = "["c
            XINI += 1
        Loop

        ' Trace for a Polygon, "coordinates":[[[-47.1,-15.2],...]]: the search finds the outer [,
        ' the loop above moves one step to the ring's opening [[, and the count below stops at
        ' that ring's matching ]. A MultiPolygon's [[[[ moves two steps.
        Dim XNIVEL As Integer = 0
        Dim XFIM As Integer = -1
        Dim IX As Integer
        For IX = XINI To XJSON.Length - 1
            Dim XC As Char = XJSON(IX)
            If XC = "["c Then
                XNIVEL += 1
            ElseIf XC = "]"c Then
                XNIVEL -= 1
                If XNIVEL = 0 Then
                    XFIM = IX
                    Exit For
                End If
            End If
        Next
        ' A block whose brackets never balance returns "". That gives no numbers, so the caller
        ' skips the parcel.
        If XFIM < 0 Then Return ""
        Return XJSON.Substring(XINI, XFIM - XINI + 1)

    End Function

    'COORDENADAS COMO NUMEROS REAIS
    Private Function SNCINUMS(ByVal XBLOCO As String) As List(Of Double)

        ' Collects each run of digits, dots, signs and exponent letters and parses it with the
        ' invariant culture, so commas, brackets and spaces act only as separators.
        ' "[[-47.1,-15.2],[-47.0,-15.3]]" gives -47.1, -15.2, -47.0, -15.3. A run that fails to
        ' parse adds nothing.
        Dim XNUMS As New List(Of Double)
        Dim XSB As New StringBuilder()
        Dim IX As Integer
        For IX = 0 To XBLOCO.Length - 1
            Dim XC As Char = XBLOCO(IX)
            ' And and Or here do not short-circuit, and And binds tighter than Or, so the test
            ' reads as a digit, or a dot, minus, e, E or plus.
            If XC >= "0"c And XC <= "9"c Or XC = "."c Or XC = "-"c Or XC = "e"c Or XC = "E"c Or XC = "+"c Then
                XSB.Append(XC)
            Else
                If XSB.Length > 0 Then
                    Dim XVAL As Double
                    If Double.TryParse(XSB.ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, XVAL) Then XNUMS.Add(XVAL)
                    XSB.Length = 0
                End If
            End If
        Next
        ' The last run is flushed after the loop in case the text ends in a number.
        If XSB.Length > 0 Then
            Dim XVAL As Double
            If Double.TryParse(XSB.ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, XVAL) Then XNUMS.Add(XVAL)
        End If
        Return XNUMS

    End Function

    'FC EXPORTAR PARA SHAPEFILES
    <Gssoft.Gscad.Runtime.LispFunction("FCEXPORTASHP")> _
    Function FCEXPORTASHP(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        ' Expects the output path, a tab-separated field string for DBFGRAVA, then points given
        ' either as host point values or as lists of numbers, each read as (lat lon) like
        ' FCCONSULTASNCI's output. Returns the .shp path on success or an "ERRO: ..." string, and
        ' writes five files that share the path stem.
        Dim XARQ As String = ""
        Dim XCAMPOS As String = ""
        Dim XS As New List(Of Double)
        Dim YS As New List(Of Double)

        Try
            Dim XARGS As TypedValue() = rbfArgs.AsArray()
            ' The path and field string alone are not enough; at least one more argument must
            ' follow.
            If XARGS.Length < 3 Then
                Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: ARGUMENTOS INSUFICIENTES"))
            End If
            XARQ = CStr(XARGS(0).Value)
            XCAMPOS = CStr(XARGS(1).Value)

            Dim XPT As New List(Of Double)
            Dim IX As Integer
            For IX = 2 To XARGS.Length - 1
                Dim XTIPO As Integer = XARGS(IX).TypeCode
                If XTIPO = LispDataType.Point2d Or XTIPO = LispDataType.Point3d Then
                    Try
                        ' A point value is parsed back from its text form. The first number
                        ' becomes Y and the second X.
                        Dim XPAR As Double() = LERPARDOUBLE(XARGS(IX).Value.ToString())
                        If XPAR.Length >= 2 Then
                            YS.Add(XPAR(0))
                            XS.Add(XPAR(1))
                        End If
                    Catch
                    End Try
                ElseIf XTIPO = LispDataType.ListBegin Then
                    ' A nested list opens a fresh number buffer. Numbers inside it collect in XPT
                    ' and are saved as one point at its ListEnd, using the first two and ignoring
                    ' any third such as a height. An outer list's ListEnd finds the buffer empty,
                    ' so extra nesting adds no stray points.
                    XPT = New List(Of Double)
                ElseIf XTIPO = LispDataType.ListEnd Then
                    If XPT.Count >= 2 Then
                        YS.Add(XPT(0))
                        XS.Add(XPT(1))
                    End If
                    XPT = New List(Of Double)
                ElseIf XTIPO = LispDataType.Double Or XTIPO = LispDataType.Int32 Or XTIPO = LispDataType.Int16 Then
                    Dim XVAL As Double = 0
                    Try
                        ' A value that cannot convert counts as 0 rather than stopping the export.
                        XVAL = CDbl(XARGS(IX).Value)
                    Catch
                        XVAL = 0
                    End Try
                    XPT.Add(XVAL)
                End If
            Next
        Catch Ex As Gssoft.Gscad.Runtime.Exception
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: " & Ex.Message))
        End Try

        If XARQ = "" Then
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: CAMINHO NAO INFORMADO"))
        End If
        ' Drops an .shp extension in any letter case, so lote.SHP becomes lote, because each
        ' writer appends its own extension.
        If XARQ.ToLower().EndsWith(".shp") Then XARQ = XARQ.Substring(0, XARQ.Length - 4)
        ' A ring needs at least three points. This count is checked before the closing point is
        ' added.
        If XS.Count < 3 Then
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: GEOMETRIA INSUFICIENTE"))
        End If

        Try
            'FECHAR POLIGONO
            If XS(0) <> XS(XS.Count - 1) OrElse YS(0) <> YS(YS.Count - 1) Then
                XS.Add(XS(0))
                YS.Add(YS(0))
            End If

            'SENTIDO DO POLIGONO
            Dim XAREA As Double = 0
            Dim IX As Integer
            For IX = 0 To XS.Count - 2
                ' This is the shoelace sum, twice the signed area; a positive value means
                ' counterclockwise with X east and Y north. The unit square
                ' (0,0),(1,0),(1,1),(0,1),(0,0) sums to 0+1+1+0 = 2, so it is reversed into the
                ' clockwise outer ring the shapefile format expects.
                XAREA += XS(IX) * YS(IX + 1) - XS(IX + 1) * YS(IX)
            Next
            If XAREA > 0 Then
                XS.Reverse()
                YS.Reverse()
            End If

            ' .shp and .shx take the same final lists, so their bounding boxes and content lengths
            ' agree. .prj declares EPSG:4674, matching the system the WFS query requested. .cpg
            ' names the ISO-8859-1 encoding that DBFBYTES produces.
            SHPGRAVA(XARQ, XS, YS)
            SHXGRAVA(XARQ, XS, YS)
            DBFGRAVA(XARQ, XCAMPOS)
            File.WriteAllText(XARQ & ".prj", "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_AmericaS_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101,AUTHORITY[""EPSG"",""7019""]],AUTHORITY[""EPSG"",""6674""]],PRIMEM[""Greenwich"",0,AUTHORITY[""EPSG"",""8901""]],UNIT[""degree"",0.0174532925199433,AUTHORITY[""EPSG"",""9122""]],AUTHORITY[""EPSG"",""4674""]]", Encoding.ASCII)
            File.WriteAllText(XARQ & ".cpg", "ISO-8859-1", Encoding.ASCII)
        Catch Ex As System.Exception
            ' Any file failure becomes an error string. Files already written are left on disk.
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: " & Ex.Message))
        End Try

        Return New ResultBuffer(New TypedValue(LispDataType.Text, XARQ & ".shp"))

    End Function

    ''' <summary>
    ''' Uses the same number-run scan as SNCINUMS but returns an array, so text such as
    ''' (-15.8,-47.9) gives -15.8 and -47.9.
    ''' </summary>
    Private Function LERPARDOUBLE(ByVal s As String) As Double()

        Dim XNUMS As New List(Of Double)
        Dim XSB As New StringBuilder()
        Dim IX As Integer
        For IX = 0 To s.Length - 1
            Dim XC As Char = s(IX)
            If XC >= "0"c And XC <= "9"c Or XC = "."c Or XC = "-"c Or XC = "e"c Or XC = "E"c Or XC = "+"c Then
                XSB.Append(XC)
            Else
                If XSB.Length > 0 Then
                    Dim XVAL As Double
                    If Double.TryParse(XSB.ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, XVAL) Then XNUMS.Add(XVAL)
                    XSB.Length = 0
                End If
            End If
        Next
        If XSB.Length > 0 Then
            Dim XVAL As Double
            If Double.TryParse(XSB.ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, XVAL) Then XNUMS.Add(XVAL)
        End If
        Return XNUMS.ToArray()

    End Function

    'INTEIRO BIG ENDIAN
    Private Sub WBE32(ByVal bw As BinaryWriter, ByVal v As Integer)
        ' Writes the value most significant byte first, as the shapefile file and record headers
        ' require, because BinaryWriter alone writes little-endian. 9994 (0x270A) becomes 00 00 27
        ' 0A.
        Dim XB(3) As Byte
        XB(0) = CByte((v >> 24) And 255)
        XB(1) = CByte((v >> 16) And 255)
        XB(2) = CByte((v >> 8) And 255)
        XB(3) = CByte(v And 255)
        bw.Write(XB)
    End Sub

    ''' <summary>
    ''' Both lists must be non-empty and the same length. Min and max start at the first point and
    ''' widen over the rest.
    ''' </summary>
    Private Sub SHPBBOX(ByVal XS As List(Of Double), ByVal YS As List(Of Double), ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
        xmin = XS(0)
        xmax = XS(0)
        ymin = YS(0)
        ymax = YS(0)
        Dim IX As Integer
        For IX = 1 To XS.Count - 1
            If XS(IX) < xmin Then xmin = XS(IX)
            If XS(IX) > xmax Then xmax = XS(IX)
            If YS(IX) < ymin Then ymin = YS(IX)
            If YS(IX) > ymax Then ymax = YS(IX)
        Next
    End Sub

    Private Sub SHPGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))

        Dim XN As Integer = XS.Count
        Dim xmin, ymin, xmax, ymax As Double
        SHPBBOX(XS, YS, xmin, ymin, xmax, ymax)
        ' Lengths are in 16-bit words. The record content is 48 fixed bytes plus 16 per point,
        ' which halves to 24 + 8N. The file adds the 50-word header and the 4-word record header,
        ' giving 78 + 8N. For N = 5 that is 64 and 118 words, or 236 bytes.
        Dim XCONTEUDO As Integer = 24 + 8 * XN
        Dim XTAMANHO As Integer = 78 + 8 * XN

        Dim XFS As New FileStream(ARQ & ".shp", FileMode.Create)
        Dim XBW As New BinaryWriter(XFS)

        'CABECALHO
        WBE32(XBW, 9994)
        Dim IX As Integer
        For IX = 1 To 5
            WBE32(XBW, 0)
        Next
        WBE32(XBW, XTAMANHO)
        ' Integer literals write 4-byte Int32 values: version 1000, then shape type 5, which is
        ' polygon.
        XBW.Write(1000)
        XBW.Write(5)
        XBW.Write(xmin)
        XBW.Write(ymin)
        XBW.Write(xmax)
        XBW.Write(ymax)
        ' The Z and M ranges are zero for 2D data.
        XBW.Write(0.0)
        XBW.Write(0.0)
        XBW.Write(0.0)
        XBW.Write(0.0)

        'REGISTRO DO POLIGONO
        WBE32(XBW, 1)
        WBE32(XBW, XCONTEUDO)
        XBW.Write(5)
        XBW.Write(xmin)
        XBW.Write(ymin)
        XBW.Write(xmax)
        XBW.Write(ymax)
        ' One part of XN points, starting at index 0.
        XBW.Write(1)
        XBW.Write(XN)
        XBW.Write(0)
        For IX = 0 To XN - 1
            XBW.Write(XS(IX))
            XBW.Write(YS(IX))
        Next

        XBW.Flush()
        ' Closing the BinaryWriter also closes the FileStream it wraps.
        XBW.Close()
        XFS.Close()

    End Sub

    Private Sub SHXGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))

        ' Writes the index with the same 100-byte header as the .shp but a length of 54 words: 100
        ' header bytes plus one 8-byte entry. The entry holds offset 50 words, where the single
        ' record starts right after the .shp header, and the same content length that SHPGRAVA
        ' wrote.
        Dim XN As Integer = XS.Count
        Dim xmin, ymin, xmax, ymax As Double
        SHPBBOX(XS, YS, xmin, ymin, xmax, ymax)
        Dim XCONTEUDO As Integer = 24 + 8 * XN

        Dim XFS As New FileStream(ARQ & ".shx", FileMode.Create)
        Dim XBW As New BinaryWriter(XFS)

        WBE32(XBW, 9994)
        Dim IX As Integer
        For IX = 1 To 5
            WBE32(XBW, 0)
        Next
        WBE32(XBW, 54)
        XBW.Write(1000)
        XBW.Write(5)
        XBW.Write(xmin)
        XBW.Write(ymin)
        XBW.Write(xmax)
        XBW.Write(ymax)
        XBW.Write(0.0)
        XBW.Write(0.0)
        XBW.Write(0.0)
        XBW.Write(0.0)
        WBE32(XBW, 50)
        WBE32(XBW, XCONTEUDO)

        XBW.Flush()
        XBW.Close()
        XFS.Close()

    End Sub

    'TEXTO EM BYTES ISO-8859-1
    Private Function DBFBYTES(ByVal s As String) As Byte()
        ' Maps each character with a code from 0 to 255 to that byte, which is its ISO-8859-1
        ' value, and any other character to 63, '?'. The byte count therefore always equals the
        ' character count. Nothing or "" gives an empty array.
        If s Is Nothing Then s = ""
        Dim XB(s.Length - 1) As Byte
        Dim IX As Integer
        For IX = 0 To s.Length - 1
            Dim XC As Integer = AscW(s(IX))
            If XC >= 0 AndAlso XC <= 255 Then
                XB(IX) = CByte(XC)
            Else
                XB(IX) = 63
            End If
        Next
        Return XB
    End Function

    'CAMPOS NO FORMATO NOME<TAB>VALOR<TAB>NOME<TAB>VALOR...
    Private Sub DBFGRAVA(ByVal ARQ As String, ByVal CAMPOSTR As String)

        ' Reads name/value pairs from the tab-split text. A trailing name with no value gets "",
        ' and pairs with an empty name are skipped. Example: NOME, Sitio, UF, GO separated by tabs
        ' gives fields NOME and UF.
        Dim XPARTES As String() = CAMPOSTR.Split(ControlChars.Tab, StringSplitOptions.None)
        Dim XNOMES As New List(Of String)
        Dim XVALORES As New List(Of String)

        Dim IX As Integer = 0
        While IX < XPARTES.Length
            Dim XNOME As String = XPARTES(IX)
            Dim XVALOR As String = ""
            If IX + 1 < XPARTES.Length Then XVALOR = XPARTES(IX + 1)
            If XNOME <> "" Then
                XNOMES.Add(XNOME)
                XVALORES.Add(XVALOR)
            End If
            IX += 2
        End While

        Dim XNCAMPOS As Integer = XNOMES.Count
        Dim XLARG(XNCAMPOS - 1) As Integer
        Dim XREG As Integer = 1
        Dim JX As Integer
        For JX = 0 To XNCAMPOS - 1
            ' Each field is a character field exactly as wide as its value, clamped to 1..254
            ' bytes. XREG starts at 1 for the deletion flag, so Sitio and GO give widths 5 and 2
            ' and XREG = 8.
            Dim XL As Integer = DBFBYTES(XVALORES(JX)).Length
            If XL < 1 Then XL = 1
            If XL > 254 Then XL = 254
            XLARG(JX) = XL
            XREG += XL
        Next
        ' 32 header bytes, 32 per field descriptor and 1 terminator byte, so two fields give 97.
        Dim XCAB As Integer = 32 + 32 * XNCAMPOS + 1

        Dim XFS As New FileStream(ARQ & ".dbf", FileMode.Create)
        Dim XBW As New BinaryWriter(XFS)

        'CABECALHO
        XBW.Write(CByte(3))
        Dim XAGORA As DateTime = DateTime.Now
        XBW.Write(CByte(XAGORA.Year - 1900))
        XBW.Write(CByte(XAGORA.Month))
        XBW.Write(CByte(XAGORA.Day))
        ' The integer literal writes an Int32 record count of one.
        XBW.Write(1)
        XBW.Write(CShort(XCAB))
        XBW.Write(CShort(XREG))
        Dim KX As Integer
        ' 20 reserved bytes bring the header to exactly 32 bytes.
        For KX = 1 To 20
            XBW.Write(CByte(0))
        Next

        'DESCRITORES DOS CAMPOS
        For JX = 0 To XNCAMPOS - 1
            Dim XNOME As String = XNOMES(JX)
            ' Names are cut to 10 bytes, so the 11-byte name slot always ends in a zero byte.
            If XNOME.Length > 10 Then XNOME = XNOME.Substring(0, 10)
            Dim XNB As Byte() = DBFBYTES(XNOME)
            For KX = 0 To 10
                If KX < XNB.Length Then XBW.Write(XNB(KX)) Else XBW.Write(CByte(0))
            Next
            ' 67 is 'C', a character field. The Int32 zero fills a 4-byte reserved slot, and then
            ' width, 0 decimals and 14 reserved bytes complete the 32-byte descriptor.
            XBW.Write(CByte(67))
            XBW.Write(0)
            XBW.Write(CByte(XLARG(JX)))
            XBW.Write(CByte(0))
            For KX = 1 To 14
                XBW.Write(CByte(0))
            Next
        Next
        ' 13 ends the field descriptor array.
        XBW.Write(CByte(13))

        'REGISTRO
        XBW.Write(CByte(32))
        For JX = 0 To XNCAMPOS - 1
            Dim XVB As Byte() = DBFBYTES(XVALORES(JX))
            Dim XL As Integer = XLARG(JX)
            For KX = 0 To XL - 1
                If KX < XVB.Length Then XBW.Write(XVB(KX)) Else XBW.Write(CByte(32))
            Next
        Next
        ' 26 is the end-of-file marker.
        XBW.Write(CByte(26))

        XBW.Flush()
        XBW.Close()
        XFS.Close()

    End Sub
End Class
