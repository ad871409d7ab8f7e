' Adds map, web-query and shapefile-export functions to the CAD host. One command opens the
' FRMCONFRO form. Each LispFunction takes a ResultBuffer of arguments from Lisp and answers with a
' ResultBuffer. Some map functions open a fixed site chosen by a region code after copying a
' coordinate pair to the clipboard; one POSTs coordinates to a web service and opens the URL in
' its reply. The two parcel queries run a WFS GetFeature request on a worker thread behind a
' progress dialog, split the GeoJSON reply with small string scanners and return properties and
' vertices as nested Lisp lists; the export function writes one polygon back out as .shp, .shx,
' .dbf, .prj and .cpg files.
Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.Geometry
Imports Gssoft.Gscad.EditorInput
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' The class has no fields, so no state carries over between calls; each entry point works only on
''' its arguments and locals.
''' </summary>
Public Class ClassCONFRO
    Implements Gssoft.Gscad.Runtime.IExtensionApplication
    ''' <summary>
    ''' Required by the extension interface; loading and unloading do nothing extra, so no set-up
    ''' call has to precede the commands and functions.
    ''' </summary>
    Private Sub Initialize() Implements Gssoft.Gscad.Runtime.IExtensionApplication.Initialize

    End Sub
    Private Sub Terminate() Implements Gssoft.Gscad.Runtime.IExtensionApplication.Terminate

    End Sub
    ''' <summary>
    ''' Shows the FRMCONFRO form through the host's ShowModalDialog, so the command does not return
    ''' until the form closes.
    ''' </summary>
    <Gssoft.Gscad.Runtime.CommandMethod("CONFRO2000SIGNET")>
    Public Sub NewCmd1()
        Dim CONFRO As New FRMCONFRO
        Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(CONFRO)
    End Sub
    ''' <summary>
    ''' Sends the three string arguments (the cpfCnpj value, latitude, longitude) to a token service
    ''' and opens the URL found in the reply. Unlike the other map functions it answers with a
    ''' one-item list, and 0 means a browser was started while 1 covers every other outcome,
    ''' including a reply with no usable url.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROUMAPX")>
    Function FCCONFROUMAPX(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim XLAT As String = XPAR2.Value
        Dim XPAR3 As TypedValue = AXARY.GetValue(2)
        Dim XLONG As String = XPAR3.Value
        Dim XRES As Integer = 0
        Dim XURL As String = ""
        Dim XJSON As String = ""
        ' Latitude and longitude go in unquoted, so they must already be JSON number text with a
        ' '.' decimal point: ("123" "-12.5" "-48.1") gives
        ' {"cpfCnpj":"123","latitude":-12.5,"longitude":-48.1}.
        XJSON = "{""cpfCnpj"":""" & X_1 & """,""latitude"":" & XLAT & ",""longitude"":" & XLONG & "}"


        Try
            ' Sets TLS 1.2 for this and every later request of the process; if the runtime
            ' refuses, a notice is shown and the request goes on with the default protocol.
            Try
                ' Garantir suporte a protocolos modernos
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Catch
                MsgBox("Aviso: TLS 1.2 não disponível, usando protocolo padrão")
            End Try
            ' Criar requisição
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create("https://api.example/api/MapaApi/solicitar-token")
            request.Method = "POST"
            request.ContentType = "application/json"
            ' 30 000 ms; a slower server raises a WebException, which is reported below and
            ' returns 1.
            request.Timeout = 30000
            ' Enviar dados
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(XJSON)
            ' ContentLength is the UTF-8 byte count, not the character count, so accented text in
            ' the first argument is measured correctly.
            request.ContentLength = byteArray.Length
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            ' Obter resposta
            Using response As System.Net.WebResponse = request.GetResponse()
            Dim responseStream As Stream = response.GetResponseStream()
            Using reader As New StreamReader(responseStream)
            Dim resultado As String = reader.ReadToEnd()
            ' From here on a reply was received, so the result stays 1 unless a URL is actually
            ' opened.
            XRES = 1
            If resultado.Contains("""url"":") Then
                ' 7 is the length of the searched text "url":", so urlStart lands on the first
                ' character of the value. If the reply has a space after the colon, Contains still
                ' matches but this IndexOf returns -1, giving 6.
                Dim urlStart As Integer = resultado.IndexOf("""url"":""") + 7
                Dim urlEnd As Integer = resultado.IndexOf("""", urlStart)
                ' urlStart > 6 rejects the IndexOf miss (-1 + 7 = 6); urlEnd > urlStart rejects an
                ' empty value ("url":"") and a value with no closing quote, where IndexOf returns
                ' -1.
                If urlStart > 6 And urlEnd > urlStart Then
                    XURL = resultado.Substring(urlStart, urlEnd - urlStart)
                    Dim XURI As Uri = Nothing
                    ' Only an absolute http or https address is passed on; a relative path or any
                    ' other scheme sets 1 without starting anything.
                    If Uri.TryCreate(XURL, UriKind.Absolute, XURI) AndAlso
                        (XURI.Scheme = Uri.UriSchemeHttps OrElse XURI.Scheme = Uri.UriSchemeHttp) Then
                        ' Abrir URL no browser padrão
                        Dim p As New System.Diagnostics.ProcessStartInfo
                        ' UseShellExecute lets the shell hand the address to the default browser.
                        p.FileName = XURI.AbsoluteUri
                        p.UseShellExecute = True
                        p.CreateNoWindow = True
                        p.WindowStyle = ProcessWindowStyle.Maximized
                        Process.Start(p)
                        XRES = 0
                    Else
                        XRES = 1
                    End If
                End If
            End If
            End Using
            End Using
        Catch ex As System.Net.WebException
            MsgBox("ERRO WEB: " & ex.Message)
            ' On an HTTP error status the error reply is opened and closed without being read, so
            ' only the exception message reaches the user.
            If ex.Response IsNot Nothing Then
                Dim errorStream As Stream = ex.Response.GetResponseStream()
                Dim reader As New StreamReader(errorStream)
                reader.Close()
            End If
            XRES = 1
        Catch ex As System.Exception
            MsgBox("ERRO: " & ex.Message)
            XRES = 1
        End Try

        ' A list, (0) or (1), so the Lisp caller takes the code with car.
        Return New ResultBuffer(
            New TypedValue(LispDataType.ListBegin),
            New TypedValue(LispDataType.Int16, XRES),
            New TypedValue(LispDataType.ListEnd))
    End Function
    ''' <summary>
    ''' Opens one of seven fixed map sites chosen by the third argument: "0" to "5" pick a regional
    ''' site and any other text, "" or "6" included, picks the general one. Returns a bare 1 when
    ''' the shell accepted the address, and 0 after a message otherwise.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROTOPO")>
    Function FCCONFROTOPO(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim X_2 As String = XPAR2.Value
        Dim XPAR3 As TypedValue = AXARY.GetValue(2)
        Dim X_3 As String = XPAR3.Value
        ' Runs before the Try, so a clipboard error is raised to Lisp rather than returned as 0.
        ' ("-12.3" "-48.1" "3") copies "-12.3,-48.1".
        My.Computer.Clipboard.SetText(X_1 & "," & X_2)
        Try
            Dim XURL As String = ""
            ' The selector is compared as text, so "00" or " 1" fall through to the general site.
            Select Case X_3
                Case "0"
                    XURL = "https://mapa-geral-norte.example/"
                Case "1"
                    XURL = "https://mapa-geral-nordeste.example/"
                Case "2"
                    XURL = "https://mapa-geral-centro-oeste.example/"
                Case "3"
                    XURL = "https://mapa-geral-sudeste-sp-rj-es.example/"
                Case "4"
                    XURL = "https://mapa-geral-sudeste-mg.example/"
                Case "5"
                    XURL = "https://mapa-geral-sul.example/"
                Case Else
                    XURL = "https://mapa-geral.example/"
            End Select
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            ' 1 means the shell accepted the address, not that the page loaded.
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function
    ''' <summary>
    ''' Same clipboard copy, region codes and results as FCCONFROTOPO, choosing from a second set of
    ''' sites.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROSICARMICRO")>
    Function FCCONFROSICARMICRO(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim X_2 As String = XPAR2.Value
        Dim XPAR3 As TypedValue = AXARY.GetValue(2)
        Dim X_3 As String = XPAR3.Value
        My.Computer.Clipboard.SetText(X_1 & "," & X_2)
        Try
            Dim XURL As String = ""
            Select Case X_3
                Case "0"
                    XURL = "https://mapa-sicar-norte.example/"
                Case "1"
                    XURL = "https://mapa-sicar-nordeste.example/"
                Case "2"
                    XURL = "https://mapa-sicar-centro-oeste.example/"
                Case "3"
                    XURL = "https://mapa-sicar-sp-rj-es.example/"
                Case "4"
                    XURL = "https://mapa-sicar-mg.example/"
                Case "5"
                    XURL = "https://mapa-sicar-sul.example/"
                Case Else
                    XURL = "https://mapa-sicar.example/"
            End Select
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function
    ''' <summary>
    ''' Same clipboard copy, region codes and results as FCCONFROTOPO, choosing from a third set of
    ''' sites.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROTOPOWMS")>
    Function FCCONFROTOPOWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim X_2 As String = XPAR2.Value
        Dim XPAR3 As TypedValue = AXARY.GetValue(2)
        Dim X_3 As String = XPAR3.Value
        My.Computer.Clipboard.SetText(X_1 & "," & X_2)
        Try
            Dim XURL As String = ""
            Select Case X_3
                Case "0"
                    XURL = "https://mapa-sigef-norte-wms.example/"
                Case "1"
                    XURL = "https://mapa-sigef-nordeste-wms.example/"
                Case "2"
                    XURL = "https://mapa-sigef-centrooeste-wms.example/"
                Case "3"
                    XURL = "https://mapa-sigef-sp-rj-es-wms.example/"
                Case "4"
                    XURL = "https://mapa-sigef-mg-wms.example/"
                Case "5"
                    XURL = "https://mapa-sigef-sul-wms.example/"
                Case Else
                    XURL = "https://mapa-sigef-wms.example/"
            End Select
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function
    ''' <summary>
    ''' Same clipboard copy, region codes and results as FCCONFROTOPO, choosing from a fourth set of
    ''' sites.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROSICARMICROWMS")>
    Function FCCONFROSICARMICROWMS(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim X_2 As String = XPAR2.Value
        Dim XPAR3 As TypedValue = AXARY.GetValue(2)
        Dim X_3 As String = XPAR3.Value
        My.Computer.Clipboard.SetText(X_1 & "," & X_2)
        Try
            Dim XURL As String = ""
            Select Case X_3
                Case "0"
                    XURL = "https://mapa-sicar-norte-wms.example/"
                Case "1"
                    XURL = "https://mapa-sicar-nordeste-wms.example/"
                Case "2"
                    XURL = "https://mapa-sicar-centro-oeste-wms.example/"
                Case "3"
                    XURL = "https://mapa-sicar-sp-rj-es-wms.example/"
                Case "4"
                    XURL = "https://mapa-sicar-mg-wms.example/"
                Case "5"
                    XURL = "https://mapa-sicar-sul-wms.example/"
                Case Else
                    XURL = "https://mapa-sicar-wms.example/"
            End Select
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function
    ''' <summary>
    ''' Takes one integer option and opens one of two fixed layer-preview pages, returning 1 or 0
    ''' like the other map functions.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROGEOSERVER")>
    Function FCCONFROGEOSERVER(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim XOPC As Integer = XPAR1.Value
        Try
            Dim XURL As String
            Select Case XOPC
                Case 1
                    XURL = "https://geo.example/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?2&filter=false"
                Case 2
                    XURL = "https://geoserver.car.gov.br/geoserver/web/wicket/bookmarkable/org.geoserver.web.demo.MapPreviewPage?3&filter=false"
                ' Any other option leaves an empty FileName, which Process.Start rejects with an
                ' exception, so the call shows the message and returns 0.
                Case Else
                    XURL = ""
            End Select
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function
    ''' <summary>
    ''' Opens a web-map embed page with a marker. The two arguments are joined with ';' in the order
    ''' given and followed by a fixed label: ("-48.1" "-12.3") gives
    ''' &amp;marker=-48.1;-12.3;;Ponto%20Indicado;;TOPOCAD2000. They are not URL-escaped, so they
    ''' must be plain numeric text.
    ''' </summary>
    <Gssoft.Gscad.Runtime.LispFunction("FCCONFROUMAP")>
    Function FCCONFROUMAP(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XRES As Integer
        Dim AXARY As Array = rbfArgs.AsArray
        Dim XPAR1 As TypedValue = AXARY.GetValue(0)
        Dim X_1 As String = XPAR1.Value
        Dim XPAR2 As TypedValue = AXARY.GetValue(1)
        Dim X_2 As String = XPAR2.Value
        Try
            Dim XURL As String = "https://mapas-org.example/apps/Embed/index.html?webmap=YOUR_WEBMAP_ID"
            XURL = XURL & "&zoom=true"
            XURL = XURL & "&previewImage=false"
            XURL = XURL & "&scale=true"
            XURL = XURL & "&legendlayers=true"
            XURL = XURL & "&disable_scroll=false"
            XURL = XURL & "&theme=light"
            XURL = XURL & "&marker=" & X_1 & ";" & X_2
            XURL = XURL & ";;Ponto%20Indicado;;TOPOCAD2000"
            Dim p As New System.Diagnostics.ProcessStartInfo
            p.FileName = XURL
            p.UseShellExecute = True
            p.CreateNoWindow = True
            p.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(p)
            XRES = 1
        Catch
            XRES = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Return New ResultBuffer(
        New TypedValue(LispDataType.Int16, XRES))
    End Function

    ''' <summary>
    ''' Looks up a parcel code in the SNCI layer. For each feature found it returns eight text
    ''' properties followed by a list of points. It returns an error text when the code is missing,
    ''' or when a request failed and nothing was found, and nil when the server answered but nothing
    ''' matched.
    ''' </summary>
    <LispFunction("FCCONSULTASNCI")>
    Function FCCONSULTASNCI(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XCOD As String = ""
        Try
            Dim XARY As Array = rbfArgs.AsArray()
            ' Any failure reading the first argument leaves "", which is reported just below
            ' rather than raised.
            If XARY.Length > 0 Then XCOD = CStr(CType(XARY.GetValue(0), TypedValue).Value).Trim()
        Catch
            XCOD = ""
        End Try
        If XCOD = "" Then Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: CODIGO NAO INFORMADO"))
        ' Each protocol change has its own empty Catch, so a runtime without TLS 1.2 or 1.1 keeps
        ' its current setting; the second line adds 1.1 to whatever the first left.
        Try : System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 : Catch : End Try
        Try : System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls11 : Catch : End Try
        Dim XJSON As List(Of String) = Nothing
        Dim XMSGERRO As String = ""
        ' The code is matched against cod_imovel first and num_certif second; the loop stops at
        ' the first field whose reply holds at least one feature.
        Dim XCAMPOS() As String = {"cod_imovel", "num_certif"}
        ' The loop runs on MOSTRARPROGRESSO's worker thread. XJSON and XMSGERRO are captured there
        ' and read only after MOSTRARPROGRESSO returns, which in the normal path is once the
        ' worker has finished and closed the dialog.
        MOSTRARPROGRESSO("CONSULTANDO SNCI (1a./2a. NORMA)...",
            Sub()
                For Each XCAMPO As String In XCAMPOS
                    Dim XTXT As String = ""
                    ' A WebException (timeout, name lookup, HTTP error status) or any other error
                    ' is kept as message text instead of raised, and the next field is still
                    ' tried.
                    Try : XTXT = SNCIBAIXAR(XCAMPO, XCOD)
                    Catch WEBEX As System.Net.WebException : XMSGERRO = "ERRO: FALHA DE CONEXAO - " & WEBEX.Message : XTXT = ""
                    Catch EX As System.Exception : XMSGERRO = "ERRO: " & EX.Message : XTXT = ""
                    End Try
                    If XTXT <> "" Then
                        Dim XFEATS As List(Of String) = SNCIFEATURES(XTXT)
                        ' A reply that yields no features falls through to the next field, so
                        ' XJSON stays Nothing when neither field matches.
                        If XFEATS.Count > 0 Then XJSON = XFEATS : Exit For
                    End If
                Next
            End Sub
        )
        ' A message from any failed attempt is kept even if a later attempt answered with no
        ' features, so a failure outranks an empty answer. Nil therefore means every request
        ' succeeded and none matched.
        If XJSON Is Nothing OrElse XJSON.Count = 0 Then
            If XMSGERRO <> "" Then Return New ResultBuffer(New TypedValue(LispDataType.Text, XMSGERRO))
            Return New ResultBuffer(New TypedValue(LispDataType.Nil))
        End If
        Dim XRES As New ResultBuffer
        XRES.Add(New TypedValue(LispDataType.ListBegin))
        Dim XIMV As Integer
        For XIMV = 0 To XJSON.Count - 1
            Dim XFEAT As String = XJSON(XIMV)
            Dim XCOORDS As String = SNCICOORDS(XFEAT)
            Dim XNUMS As List(Of Double) = SNCINUMS(XCOORDS)
            ' Drops a trailing unpaired number: 7 numbers give 6 usable values, three points.
            Dim XNUMSCNT As Integer = XNUMS.Count - (XNUMS.Count Mod 2)
            ' Features with fewer than three points are left out entirely, so the outer list can
            ' come back empty even when features were found.
            If XNUMSCNT >= 6 Then
                XRES.Add(New TypedValue(LispDataType.ListBegin))
                ' The eight properties are always emitted in this order, with "" for a missing key
                ' or a JSON null, so the Lisp side reads them by position.
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "nome_imove")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "cod_imovel")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "num_certif")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "num_proces")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "data_certi")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "qtd_area_p")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "sr")))
                XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "uf_municip")))
                XRES.Add(New TypedValue(LispDataType.ListBegin))
                Dim XCOORD As Integer
                For XCOORD = 0 To XNUMSCNT - 1 Step 2
                    XRES.Add(New TypedValue(LispDataType.ListBegin))
                    ' Y goes before X. The ring arrives as [x,y] pairs, so [-48.1,-12.3] becomes
                    ' (-12.3 -48.1).
                    XRES.Add(New TypedValue(LispDataType.Double, XNUMS(XCOORD + 1)))
                    XRES.Add(New TypedValue(LispDataType.Double, XNUMS(XCOORD)))
                    XRES.Add(New TypedValue(LispDataType.ListEnd))
                Next XCOORD
                XRES.Add(New TypedValue(LispDataType.ListEnd))
                XRES.Add(New TypedValue(LispDataType.ListEnd))
            End If
        Next XIMV
        XRES.Add(New TypedValue(LispDataType.ListEnd))
        Return XRES
    End Function

    ''' <summary>
    ''' Same lookup as FCCONSULTASNCI against the SIGEF layer, matching codigo_imo and then
    ''' parcela_co, with ten text properties and three-value points per feature. Unlike the SNCI
    ''' version, every feature is returned, including one whose point list is empty.
    ''' </summary>
    <LispFunction("FCCONSULTASIGEF")>
    Function FCCONSULTASIGEF(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XCOD As String = ""
        Try
            Dim XARY As Array = rbfArgs.AsArray()
            If XARY.Length > 0 Then XCOD = CStr(CType(XARY.GetValue(0), TypedValue).Value).Trim()
        Catch
            XCOD = ""
        End Try
        If XCOD = "" Then Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: CODIGO NAO INFORMADO"))
        Try : System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 : Catch : End Try
        Try : System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls11 : Catch : End Try
        Dim XJSON As List(Of String) = Nothing
        Dim XMSGERRO As String = ""
        Dim XCAMPOS() As String = {"codigo_imo", "parcela_co"}
        MOSTRARPROGRESSO("CONSULTANDO SIGEF (3a. NORMA)...",
            Sub()
                For Each XCAMPO As String In XCAMPOS
                    Dim XTXT As String = ""
                    Try : XTXT = SIGEFBAIXAR(XCAMPO, XCOD)
                    Catch WEBEX As System.Net.WebException : XMSGERRO = "ERRO: FALHA DE CONEXAO - " & WEBEX.Message : XTXT = ""
                    Catch EX As System.Exception : XMSGERRO = "ERRO: " & EX.Message : XTXT = ""
                    End Try
                    If XTXT <> "" Then
                        Dim XFEATS As List(Of String) = SNCIFEATURES(XTXT)
                        If XFEATS.Count > 0 Then XJSON = XFEATS : Exit For
                    End If
                Next
            End Sub
        )
        If XJSON Is Nothing OrElse XJSON.Count = 0 Then
            If XMSGERRO <> "" Then Return New ResultBuffer(New TypedValue(LispDataType.Text, XMSGERRO))
            Return New ResultBuffer(New TypedValue(LispDataType.Nil))
        End If
        Dim XRES As New ResultBuffer
        XRES.Add(New TypedValue(LispDataType.ListBegin))
        Dim XIMV As Integer
        For XIMV = 0 To XJSON.Count - 1
            Dim XFEAT As String = XJSON(XIMV)
            XRES.Add(New TypedValue(LispDataType.ListBegin))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "nome_area")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "codigo_imo")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "parcela_co")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "art")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "rt")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "status")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "situacao_i")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "registro_m")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "municipio_")))
            XRES.Add(New TypedValue(LispDataType.Text, SNCIPROP(XFEAT, "uf_id")))
            ' SIGEFPTS follows the width of the first coordinate tuple, so [x,y] and [x,y,z] rings
            ' both give one point per vertex, with a missing height stored as 0.0.
            Dim XCOORD As List(Of Double()) = SIGEFPTS(SNCICOORDS(XFEAT))
            XRES.Add(New TypedValue(LispDataType.ListBegin))
            Dim XIPT As Integer
            For XIPT = 0 To XCOORD.Count - 1
                XRES.Add(New TypedValue(LispDataType.ListBegin))
                ' Each point is written (y x z): [-48.1,-12.3,350] becomes (-12.3 -48.1 350.0).
                XRES.Add(New TypedValue(LispDataType.Double, XCOORD(XIPT)(1)))
                XRES.Add(New TypedValue(LispDataType.Double, XCOORD(XIPT)(0)))
                XRES.Add(New TypedValue(LispDataType.Double, XCOORD(XIPT)(2)))
                XRES.Add(New TypedValue(LispDataType.ListEnd))
            Next XIPT
            XRES.Add(New TypedValue(LispDataType.ListEnd))
            XRES.Add(New TypedValue(LispDataType.ListEnd))
        Next XIMV
        XRES.Add(New TypedValue(LispDataType.ListEnd))
        Return XRES
    End Function

    ''' <summary>
    ''' Runs worker on a background thread while a modal marquee dialog without a close box is
    ''' shown. The call returns only after the dialog closes, so callers can treat it as
    ''' synchronous.
    ''' </summary>
    Private Sub MOSTRARPROGRESSO(ByVal titulo As String, ByVal worker As ThreadStart)
        Dim XDIAG As New Form()
        XDIAG.Text = titulo
        XDIAG.Width = 420
        XDIAG.Height = 130
        XDIAG.FormBorderStyle = FormBorderStyle.FixedDialog
        XDIAG.StartPosition = FormStartPosition.CenterScreen
        XDIAG.ControlBox = False
        XDIAG.MinimizeBox = False
        XDIAG.MaximizeBox = False
        XDIAG.ShowInTaskbar = False
        XDIAG.TopMost = True
        Dim XTXT As New Label()
        XTXT.Text = "Consultando o servidor GeoServer, aguarde..."
        XTXT.TextAlign = ContentAlignment.MiddleCenter
        XTXT.SetBounds(10, 15, 390, 30)
        Dim XPROG As New ProgressBar()
        XPROG.Style = ProgressBarStyle.Marquee
        XPROG.MarqueeAnimationSpeed = 30
        XPROG.SetBounds(15, 55, 380, 22)
        XDIAG.Controls.Add(XTXT)
        XDIAG.Controls.Add(XPROG)
        ' --- thread de trabalho ---
        Dim XTHREAD As New Threading.Thread(
        New ThreadStart(
            Sub()
                ' The Finally closes the dialog even when worker throws.
                Try
                    worker.Invoke()
                Finally
                    Try
                        ' BeginInvoke moves Close onto the UI thread that owns the form. The
                        ' handle exists here because the thread is started from Shown; the empty
                        ' Catch covers a dialog that is already gone.
                        If XDIAG.IsHandleCreated Then XDIAG.BeginInvoke(CType(Sub() XDIAG.Close(), MethodInvoker))
                    Catch
                    End Try
                End Try
            End Sub
        ))
        ' Background status lets the process exit without waiting for this thread. The thread
        ' starts from Shown so the handle BeginInvoke needs exists; if ShowDialog itself fails,
        ' worker runs synchronously on the calling thread with no dialog.
        XTHREAD.IsBackground = True
        ' --- inicia após abertura ---
        AddHandler XDIAG.Shown, Sub(a, b) XTHREAD.Start()
        ' --- fallback síncrono ---
        Try : XDIAG.ShowDialog()
        Catch : worker.Invoke() : End Try
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here.
        XDIAG.Dispose()
    End Sub

    ''' <summary>
    ''' Fixes the workspace and layer name of the SNCI query; SIGEFBAIXAR does the same for SIGEF.
    ''' </summary>
    Private Function SNCIBAIXAR(ByVal XCAMPO As String, ByVal XCOD As String) As String
        Return GEOSBAIXAR("SNCI", "SNCI:SNCI-Brasil", XCAMPO, XCOD)
    End Function

    Private Function SIGEFBAIXAR(ByVal XCAMPO As String, ByVal XCOD As String) As String
        Return GEOSBAIXAR("SIGEF", "SIGEF:SIGEF-Brasil", XCAMPO, XCOD)
    End Function

    ''' <summary>
    ''' Returns the raw GeoJSON text of a WFS 1.0.0 GetFeature for features whose field XCAMPO
    ''' equals XCOD. Network and HTTP errors are not caught here; they reach the caller's handlers.
    ''' </summary>
    Private Function GEOSBAIXAR(ByVal XWS As String, ByVal XTYPE As String, ByVal XCAMPO As String, ByVal XCOD As String) As String
        ' Doubling single quotes keeps the code one CQL string literal: AB'C becomes
        ' cod_imovel='AB''C', which is then escaped into the URL.
        Dim XWHERE As String = XCAMPO & "='" & XCOD.Replace("'", "''") & "'"
        Dim XURL As String = "https://geo.example/geoserver/" & XWS & "/ows"
        XURL &= "?service=WFS"
        XURL &= "&version=1.0.0"
        XURL &= "&request=GetFeature"
        XURL &= "&typeName=" & Uri.EscapeDataString(XTYPE)
        XURL &= "&outputFormat=" & Uri.EscapeDataString("application/json")
        ' Coordinates come back in EPSG:4674, the same system named in the .prj that FCEXPORTASHP
        ' writes.
        XURL &= "&srsName=EPSG:4674"
        XURL &= "&CQL_FILTER=" & Uri.EscapeDataString(XWHERE)
        Dim XREQ As System.Net.WebRequest = System.Net.WebRequest.Create(XURL)
        XREQ.Method = "GET"
        ' 180 000 ms, three minutes, before GetResponse raises a timeout WebException.
        XREQ.Timeout = 180000
        Using XRESP As System.Net.WebResponse = XREQ.GetResponse()
            Dim XSTREAM As Stream = XRESP.GetResponseStream()
            ' The reply is decoded as UTF-8 whatever charset the server declares.
            Using XREADER As New StreamReader(XSTREAM, Encoding.UTF8)
                Dim XSTR As String = XREADER.ReadToEnd()
                Return XSTR
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Splits a FeatureCollection into the raw text of each feature by brace depth. After the
    ''' "features" key and its '[', a '{' at depth 0 starts a feature, the matching '}' ends it, and
    ''' a ']' at depth 0 ends the scan. {"features":[{"a":{"b":1}},{"c":2}]} gives {"a":{"b":1}} and
    ''' {"c":2}. A missing key or bracket gives an empty list.
    ''' </summary>
    Private Function SNCIFEATURES(ByVal XJSON As String) As List(Of String)
        Dim XRES As New List(Of String)
        Dim XPOS As Integer = XJSON.IndexOf("""features""")
        If XPOS < 0 Then Return XRES
        Dim XDOS As Integer = XJSON.IndexOf("["c, XPOS)
        If XDOS < 0 Then Return XRES
        Dim XNIV As Integer = 0
        Dim XINICIO As Integer = -1
        Dim XPC As Integer
        For XPC = XDOS + 1 To XJSON.Length - 1
            Select Case XJSON(XPC)
                Case "{"c
                    If XNIV = 0 Then XINICIO = XPC
                    XNIV += 1
                Case "}"c
                    XNIV -= 1
                    If XNIV = 0 AndAlso XINICIO >= 0 Then
                        XRES.Add(XJSON.Substring(XINICIO, XPC - XINICIO + 1))
                        XINICIO = -1
                    End If
                Case "]"c
                    If XNIV = 0 Then Exit For
            End Select
        Next XPC
        Return XRES
    End Function

    ''' <summary>
    ''' Reads one property by searching for the key with its quotes, so "sr" cannot match inside
    ''' "srid". Only the first occurrence counts, and a missing key or colon gives "".
    ''' </summary>
    Private Function SNCIPROP(ByVal XFEAT As String, ByVal XKEY As String) As String
        Dim XBUSCA As String = """" & XKEY & """"
        Dim XPOS As Integer = XFEAT.IndexOf(XBUSCA)
        If XPOS < 0 Then Return ""
        Dim XDOS As Integer = XFEAT.IndexOf(":"c, XPOS + XBUSCA.Length)
        If XDOS < 0 Then Return ""
        Dim XPC As Integer = XDOS + 1
        ' Skips spaces after the colon so "qtd_area_p": 12.5 and "qtd_area_p":12.5 read alike.
        While XPC < XFEAT.Length AndAlso XFEAT(XPC) = " "c
            XPC += 1
        End While
        If XPC >= XFEAT.Length Then Return ""
        ' A quoted value is returned without its quotes, up to the next double quote.
        If XFEAT(XPC) = """"c Then
            Dim XFIM As Integer = XFEAT.IndexOf(""""c, XPC + 1)
            If XFIM < 0 Then Return ""
            Return XFEAT.Substring(XPC + 1, XFIM - XPC - 1)
        Else
            Dim XFIM As Integer = XPC
            ' An unquoted value runs to the next ',' or '}' and is trimmed: "qtd_area_p": 12.5,
            ' gives "12.5", and a JSON null gives "".
            While XFIM < XFEAT.Length AndAlso XFEAT(XFIM) <> ","c AndAlso XFEAT(XFIM) <> "}"c
                XFIM += 1
            End While
            Dim XVAL As String = XFEAT.Substring(XPC, XFIM - XPC).Trim()
            If XVAL = "null" Then XVAL = ""
            Return XVAL
        End If
    End Function

    ''' <summary>
    ''' Returns the first ring of the block after "coordinates", such as "[[-48.1,-12.3],[-48.2,-12.4]]"
    ''' from "[[[-48.1,-12.3],[-48.2,-12.4]],[[...]]]". Returns "" when the key is missing or the
    ''' brackets never balance.
    ''' </summary>
    Private Function SNCICOORDS(ByVal XJSON As String) As String
        Dim XPOS As Integer = XJSON.IndexOf("""coordinates""")
        If XPOS < 0 Then Return ""
        Dim XINI As Integer = XJSON.IndexOf("["c, XPOS)
        If XINI < 0 Then Return ""
        ' The block starts at the first ring, the last "[[" before its first number, so the
        ' holes and the other parts of a multipart parcel stay out of the one outline.
        Do While XINI + 2 < XJSON.Length AndAlso XJSON(XINI + 2) = "["c
            XINI += 1
        Loop
        ' Depth counting starts at the ring's own opening bracket, so the first ']' that brings it
        ' back to 0 closes the ring and the inner [x,y] pairs stay inside it.
        Dim XNIV As Integer = 0
        Dim XFIM As Integer = -1
        Dim XPC As Integer
        For XPC = XINI To XJSON.Length - 1
            Select Case XJSON(XPC)
                Case "["c : XNIV += 1
                Case "]"c
                    XNIV -= 1
                    If XNIV = 0 Then
                        XFIM = XPC
                        Exit For
                    End If
            End Select
        Next XPC
        If XFIM < 0 Then Return ""
        Return XJSON.Substring(XINI, XFIM - XINI + 1)
    End Function

    ''' <summary>
    ''' Collects every number in order and skips brackets and commas, so the rings of a block would
    ''' flatten into one list; SNCICOORDS hands it a single ring. Parsing uses the invariant culture,
    ''' so "." is the decimal separator.
    ''' "[[-48.1,-12.3]]" gives -48.1 and -12.3.
    ''' </summary>
    Private Function SNCINUMS(ByVal XBLOCO As String) As List(Of Double)
        Dim XRES As New List(Of Double)
        Dim XSTR As New StringBuilder()
        Dim XPC As Integer
        For XPC = 0 To XBLOCO.Length - 1
            Dim XC As Char = XBLOCO(XPC)
            If ("0123456789.-eE+").Contains(XC) Then
                XSTR.Append(XC)
            ElseIf XSTR.Length > 0 Then
                Dim XVAL As Double
                If Double.TryParse(XSTR.ToString(), System.Globalization.NumberStyles.Float,
                    System.Globalization.CultureInfo.InvariantCulture, XVAL) Then
                    XRES.Add(XVAL)
                End If
                XSTR.Length = 0
            End If
        Next XPC
        ' Flushes a number that runs to the end of the text, such as "-48.1" with no closing
        ' bracket.
        If XSTR.Length > 0 Then
            Dim XVAL As Double
            If Double.TryParse(XSTR.ToString(), System.Globalization.NumberStyles.Float,
                System.Globalization.CultureInfo.InvariantCulture, XVAL) Then
                XRES.Add(XVAL)
            End If
        End If
        Return XRES
    End Function

    ''' <summary>
    ''' Groups the ring's numbers into (x, y, z) points using the tuple width from SIGEFPASSO, with
    ''' widths below 2 raised to 2. With width 3, -48.1,-12.3,350,-48.2,-12.4,351 gives two points.
    ''' With width 2, z is 0.0; with width 4, the fourth value of each tuple is skipped.
    ''' </summary>
    Private Function SIGEFPTS(ByVal XBLOCO As String) As List(Of Double())
        Dim XNUMS As List(Of Double) = SNCINUMS(XBLOCO)
        Dim XSTEP As Integer = SIGEFPASSO(XBLOCO)
        If XSTEP < 2 Then XSTEP = 2
        Dim XRES As New List(Of Double())
        Dim XIT As Integer = 0
        ' A trailing value with no partner is dropped.
        While XIT + 1 < XNUMS.Count
            Dim XPT(2) As Double
            XPT(0) = XNUMS(XIT)
            XPT(1) = XNUMS(XIT + 1)
            If XSTEP >= 3 AndAlso XIT + 2 < XNUMS.Count Then XPT(2) = XNUMS(XIT + 2) Else XPT(2) = 0.0
            XRES.Add(XPT)
            XIT += XSTEP
        End While
        Return XRES
    End Function

    ''' <summary>
    ''' Counts the values in the first coordinate tuple. The text between the last '[' and the next
    ''' ']' is a tuple if it holds a digit, and its size is its comma count plus one:
    ''' [[-48.1,-12.3,350],...] gives 3.
    ''' </summary>
    Private Function SIGEFPASSO(ByVal XBLOCO As String) As Integer
        Dim XAINI As Integer = -1
        Dim XPC As Integer
        For XPC = 0 To XBLOCO.Length - 1
            Dim XC As Char = XBLOCO(XPC)
            If XC = "["c Then
                XAINI = XPC
            ElseIf XC = "]"c Then
                If XAINI >= 0 Then
                    Dim XPAR As String = XBLOCO.Substring(XAINI + 1, XPC - XAINI - 1)
                    Dim XVIR As Integer = 1
                    Dim XIC As Integer
                    Dim XTEMDIG As Boolean = False
                    For XIC = 0 To XPAR.Length - 1
                        Dim XCC As Char = XPAR(XIC)
                        If XCC >= "0"c AndAlso XCC <= "9"c Then XTEMDIG = True
                        If XCC = ","c Then XVIR += 1
                    Next XIC
                    ' Brackets that hold no digit are skipped, and a block with no such tuple
                    ' falls through to 2.
                    If XTEMDIG Then Return XVIR
                End If
                XAINI = -1
            End If
        Next XPC
        Return 2
    End Function
    ''' <summary>
    ''' Writes one polygon as a shapefile set. Arguments are the output path, a tab-separated
    ''' name/value text for the single attribute row, then vertices as Point2d/Point3d values or as
    ''' lists of numbers, each read as (y x ...), the order the query functions return. Returns the
    ''' .shp path, or an "ERRO:" text when arguments are short or writing fails.
    ''' </summary>
    <LispFunction("FCEXPORTASHP")>
    Function FCEXPORTASHP(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim XARQ As String = ""
        Dim XDADOS As String = ""
        Dim XXS As New List(Of Double)
        Dim XYS As New List(Of Double)
        Try
            Dim XARG() As TypedValue = rbfArgs.AsArray()
            If XARG.Length < 3 Then Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: ARGUMENTOS INSUFICIENTES"))
            XARQ = XARG(0).Value
            XDADOS = XARG(1).Value
            Dim XRING As New List(Of Double)
            Dim XNARRID As Boolean = False
            Dim XI As Integer
            ' Vertices are taken in order from the third argument on.
            For XI = 2 To XARG.Length - 1
                Select Case XARG(XI).TypeCode
                    Case LispDataType.Point2d, LispDataType.Point3d
                        Try
                            Dim XP() As Double = LERPARDOUBLE(XARG(XI).Value.ToString())
                            ' The point is parsed from its text: the first number goes to Y, the
                            ' second to X, and any third is ignored.
                            If XP.Length >= 2 Then XYS.Add(XP(0)) : XXS.Add(XP(1))
                        Catch : End Try
                    Case LispDataType.ListBegin
                        XNARRID = True : XRING = New List(Of Double)()
                    Case LispDataType.ListEnd
                        ' A ListBegin starts an empty number buffer and a ListEnd takes its first
                        ' two numbers as one vertex. In a list of lists only the inner lists
                        ' count, because the outer ListEnd finds the buffer already emptied.
                        If XRING.Count >= 2 Then XYS.Add(XRING(0)) : XXS.Add(XRING(1))
                        XRING = New List(Of Double)() : XNARRID = False
                    Case LispDataType.Double, LispDataType.Int32, LispDataType.Int16
                        Dim XDB As Double = 0.0
                        ' Int16 and Int32 values are widened to Double; a value that will not
                        ' convert becomes 0.0.
                        Try : XDB = CType(XARG(XI).Value, Double) : Catch : XDB = 0.0 : End Try
                        XRING.Add(XDB)
                End Select
            Next XI
            If XARQ = "" Then Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: CAMINHO NAO INFORMADO"))
            ' The extension is removed case-insensitively, so "Lote.SHP" and "Lote" both write
            ' Lote.shp, Lote.shx and Lote.dbf.
            If XARQ.ToLower().EndsWith(".shp") Then XARQ = XARQ.Substring(0, XARQ.Length - 4)
            ' At least three vertices are needed. The ring is closed below by repeating the first
            ' vertex when the ends differ, so a triangle is stored as four points.
            If XXS.Count < 3 Then Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: GEOMETRIA INSUFICIENTE"))
            If XXS(0) <> XXS(XXS.Count - 1) OrElse XYS(0) <> XYS(XYS.Count - 1) Then
                XXS.Add(XXS(0)) : XYS.Add(XYS(0))
            End If
            ' Shoelace sum, twice the signed area, where positive means counter-clockwise in X/Y.
            ' The unit square (0,0),(1,0),(1,1),(0,1),(0,0) sums 0+1+1+0 = 2, so it is reversed to
            ' clockwise, the order the shapefile format uses for an outer ring.
            Dim XAREA As Double = 0.0
            For XI = 0 To XXS.Count - 2
                XAREA += XXS(XI) * XYS(XI + 1) - XXS(XI + 1) * XYS(XI)
            Next XI
            If XAREA > 0.0 Then XXS.Reverse() : XYS.Reverse()
            ' All three writers use the same path and lists, and the .shx entry repeats the record
            ' length the .shp computes, 24 + 8 × vertices words.
            SHPGRAVA(XARQ, XXS, XYS)
            SHXGRAVA(XARQ, XXS, XYS)
            DBFGRAVA(XARQ, XDADOS)
            ' The .prj names SIRGAS 2000 geographic coordinates in degrees, the system the WFS
            ' queries request.
            System.IO.File.WriteAllText(XARQ & ".prj",
            "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_AmericaS_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101," &
            "AUTHORITY[""EPSG"",""7019""]],AUTHORITY[""EPSG"",""6674""]],PRIMEM[""Greenwich"",0," &
            "AUTHORITY[""EPSG"",""8901""]],UNIT[""degree"",0.0174532925199433,AUTHORITY[""EPSG"",""9122""]]," &
            "AUTHORITY[""EPSG"",""4674""]]", System.Text.Encoding.ASCII)
            ' The .cpg declares ISO-8859-1, matching DBFBYTES, which stores each character code
            ' 0–255 as one byte.
            System.IO.File.WriteAllText(XARQ & ".cpg", "ISO-8859-1", System.Text.Encoding.ASCII)
        Catch EX As System.Exception
            Return New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO: " & EX.Message))
        End Try
        Return New ResultBuffer(New TypedValue(LispDataType.Text, XARQ & ".shp"))
    End Function

    Private Function LERPARDOUBLE(ByVal s As String) As Double()
        Dim XRES As New List(Of Double)
        Dim XSTR As New StringBuilder()
        Dim I As Integer
        For I = 0 To s.Length - 1
            Dim XC As Char = s(I)
            If (XC >= "0"c And XC <= "9"c) Or XC = "."c Or XC = "-"c Or XC = "e"c Or XC = "E"c Or XC = "+"c Then
                XSTR.Append(XC)
            ElseIf XSTR.Length > 0 Then
                Dim XVAL As Double
                If Double.TryParse(XSTR.ToString(), System.Globalization.NumberStyles.Float,
                System.Globalization.CultureInfo.InvariantCulture, XVAL) Then XRES.Add(XVAL)
                XSTR.Length = 0
            End If
        Next I
        If XSTR.Length > 0 Then
            Dim XVAL As Double
            If Double.TryParse(XSTR.ToString(), System.Globalization.NumberStyles.Float,
            System.Globalization.CultureInfo.InvariantCulture, XVAL) Then XRES.Add(XVAL)
        End If
        Return XRES.ToArray()
    End Function
    ''' <summary>
    ''' Writes an Int32 big-endian, most significant byte first, because BinaryWriter writes
    ''' little-endian while the shapefile file header and record headers are big-endian. 9994 gives
    ''' 00 00 27 0A.
    ''' </summary>
    Private Sub WBE32(ByVal bw As BinaryWriter, ByVal v As Integer)
        Dim XB(3) As Byte
        XB(0) = CByte((v >> 24) And 255)
        XB(1) = CByte((v >> 16) And 255)
        XB(2) = CByte((v >> 8) And 255)
        XB(3) = CByte(v And 255)
        bw.Write(XB)
    End Sub
    ''' <summary>
    ''' Both lists must hold at least one value; FCEXPORTASHP checks for three before calling the
    ''' writers.
    ''' </summary>
    Private Sub SHPBBOX(ByVal XS As List(Of Double), ByVal YS As List(Of Double), ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
        xmin = XS(0) : xmax = XS(0) : ymin = YS(0) : ymax = YS(0)
        Dim I As Integer
        For I = 1 To XS.Count - 1
            If XS(I) < xmin Then xmin = XS(I)
            If XS(I) > xmax Then xmax = XS(I)
            If YS(I) < ymin Then ymin = YS(I)
            If YS(I) > ymax Then ymax = YS(I)
        Next I
    End Sub
    ''' <summary>
    ''' Writes a 100-byte header and then a single polygon record with one part; all lengths are in
    ''' 16-bit words.
    ''' </summary>
    Private Sub SHPGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))
        Dim XNVERT As Integer = XS.Count
        Dim XAMXMIN, XAMYMIN, XAMXMAX, XAMYMAX As Double
        SHPBBOX(XS, YS, XAMXMIN, XAMYMIN, XAMXMAX, XAMYMAX)
        ' Content is shape type 4 + box 32 + part count 4 + point count 4 + one part index 4 = 48
        ' bytes = 24 words, plus 16 bytes (8 words) per point. The file adds the 50-word header
        ' and the 4-word record header, so 78 + 8N: 4 points give 56 and 110 words, 220 bytes.
        Dim XTAMREG As Integer = 24 + 8 * XNVERT
        Dim XTAMARQ As Integer = 78 + 8 * XNVERT
        Dim XARQSHP As New FileStream(ARQ & ".shp", FileMode.Create)
        Dim BW As New BinaryWriter(XARQSHP)
        ' File code, five unused zeros and the file length, all big-endian.
        WBE32(BW, 9994)
        Dim I As Integer
        For I = 1 To 5 : WBE32(BW, 0) : Next I
        WBE32(BW, XTAMARQ)
        ' Integer literals make BinaryWriter write 4-byte little-endian values: version 1000, then
        ' shape type 5, polygon.
        BW.Write(1000)
        BW.Write(5)
        BW.Write(XAMXMIN)
        BW.Write(XAMYMIN)
        BW.Write(XAMXMAX)
        BW.Write(XAMYMAX)
        ' Z and M ranges, left at zero for a 2D polygon.
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        ' Record header, big-endian: record number 1 and the content length in words.
        WBE32(BW, 1)
        WBE32(BW, XTAMREG)
        BW.Write(5)
        BW.Write(XAMXMIN)
        BW.Write(XAMYMIN)
        BW.Write(XAMXMAX)
        BW.Write(XAMYMAX)
        ' One part, the vertex count and the part's start index 0; X then Y for each vertex follow
        ' as little-endian doubles.
        BW.Write(1)
        BW.Write(XNVERT)
        BW.Write(0)
        For I = 0 To XNVERT - 1
            BW.Write(XS(I))
            BW.Write(YS(I))
        Next I
        BW.Flush() : BW.Close() : XARQSHP.Close()
    End Sub

    ''' <summary>
    ''' Writes the same header as the .shp with a length of 54 words (50 for the header + one 4-word
    ''' entry), followed by the single index entry.
    ''' </summary>
    Private Sub SHXGRAVA(ByVal ARQ As String, ByVal XS As List(Of Double), ByVal YS As List(Of Double))
        Dim XNVERT As Integer = XS.Count
        Dim XAMXMIN, XAMYMIN, XAMXMAX, XAMYMAX As Double
        SHPBBOX(XS, YS, XAMXMIN, XAMYMIN, XAMXMAX, XAMYMAX)
        Dim XTAMREG As Integer = 24 + 8 * XNVERT
        Dim XFSHX As New FileStream(ARQ & ".shx", FileMode.Create)
        Dim BW As New BinaryWriter(XFSHX)
        WBE32(BW, 9994)
        Dim I As Integer
        For I = 1 To 5 : WBE32(BW, 0) : Next I
        WBE32(BW, 54)
        BW.Write(1000)
        BW.Write(5)
        BW.Write(XAMXMIN)
        BW.Write(XAMYMIN)
        BW.Write(XAMXMAX)
        BW.Write(XAMYMAX)
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        BW.Write(CDbl(0))
        ' Offset 50 words = 100 bytes, where the only record starts in the .shp, right after its
        ' header.
        WBE32(BW, 50)
        WBE32(BW, XTAMREG)
        BW.Flush() : BW.Close() : XFSHX.Close()
    End Sub
    ''' <summary>
    ''' Writes a dBASE table with one row. CAMPOSTR alternates names and values split by tabs, so
    ''' "NOME&lt;TAB&gt;Sitio A&lt;TAB&gt;AREA&lt;TAB&gt;12,5" gives fields NOME and AREA. Every
    ''' field is character type and sized to its own value.
    ''' </summary>
    Private Sub DBFGRAVA(ByVal ARQ As String, ByVal CAMPOSTR As String)
        Dim PARTES() As String = CAMPOSTR.Split(New Char() {CChar(vbTab)})
        Dim NOMES As New List(Of String)
        Dim VALORES As New List(Of String)
        Dim I As Integer = 0
        ' Steps through the parts in pairs; the first test reduces to I < PARTES.Length. A
        ' trailing name with no value gets "", and a pair with an empty name is skipped.
        While I + 1 < PARTES.Length + 1 AndAlso I < PARTES.Length
            Dim N As String = PARTES(I)
            Dim V As String = ""
            If I + 1 < PARTES.Length Then V = PARTES(I + 1)
            If N <> "" Then
                NOMES.Add(N)
                VALORES.Add(V)
            End If
            I += 2
        End While
        Dim NCPOS As Integer = NOMES.Count
        ' With no fields TAMCPO is empty, and the file still gets a 33-byte header and 1-byte
        ' records.
        Dim TAMCPO(NCPOS - 1) As Integer
        Dim TAMREG As Integer = 1
        Dim J As Integer
        For J = 0 To NCPOS - 1
            Dim LAR As Integer = DBFBYTES(VALORES(J)).Length
            ' Width is the value's byte length limited to 1..254; a longer value is cut to 254
            ' bytes when the row is written.
            If LAR < 1 Then LAR = 1
            If LAR > 254 Then LAR = 254
            TAMCPO(J) = LAR
            TAMREG += LAR
        Next J
        ' 32 bytes of header + 32 per field descriptor + 1 terminator. The two-field example gives
        ' a 97-byte header and a record of 1 + 7 + 4 = 12 bytes.
        Dim TAMCAB As Integer = 32 + 32 * NCPOS + 1
        Dim FDBF As New FileStream(ARQ & ".dbf", FileMode.Create)
        Dim BW As New BinaryWriter(FDBF)
        ' Version byte 3, then the last-update date as year − 1900, month and day.
        BW.Write(CByte(3))
        Dim AGORA As Date = Date.Now
        BW.Write(CByte(AGORA.Year - 1900))
        BW.Write(CByte(AGORA.Month))
        BW.Write(CByte(AGORA.Day))
        ' An Integer literal, so 4 bytes: the record count 1.
        BW.Write(1)
        BW.Write(CShort(TAMCAB))
        BW.Write(CShort(TAMREG))
        Dim K As Integer
        ' Zero fill for bytes 12 to 31, completing the 32-byte header.
        For K = 1 To 20 : BW.Write(CByte(0)) : Next K
        For J = 0 To NCPOS - 1
            Dim XNM As String = NOMES(J)
            ' Names are cut to 10 characters and written into an 11-byte slot padded with zeros,
            ' so each stored name ends with at least one zero byte.
            If XNM.Length > 10 Then XNM = XNM.Substring(0, 10)
            Dim XBY() As Byte = DBFBYTES(XNM)
            Dim P As Integer
            For P = 0 To 10
                If P < XBY.Length Then BW.Write(XBY(P)) Else BW.Write(CByte(0))
            Next P
            ' Type 'C', character.
            BW.Write(Convert.ToByte(Asc("C"c)))
            ' An Integer literal, so 4 zero bytes; with the name, type, length, decimal count and
            ' 14 zero bytes the descriptor totals 32.
            BW.Write(0)
            BW.Write(CByte(TAMCPO(J)))
            BW.Write(CByte(0))
            For P = 1 To 14 : BW.Write(CByte(0)) : Next P
        Next J
        ' 0x0D ends the descriptors; the 0x20 that follows is the row's deletion flag, with a
        ' space meaning not deleted.
        BW.Write(CByte(&HD))
        BW.Write(CByte(&H20))
        ' Each value is written left-aligned and padded with spaces to its field width.
        For J = 0 To NCPOS - 1
            Dim XBY() As Byte = DBFBYTES(VALORES(J))
            Dim LAR As Integer = TAMCPO(J)
            Dim P As Integer
            For P = 0 To LAR - 1
                If P < XBY.Length Then BW.Write(XBY(P)) Else BW.Write(CByte(&H20))
            Next P
        Next J
        ' 0x1A marks the end of the file.
        BW.Write(CByte(&H1A))
        BW.Flush() : BW.Close() : FDBF.Close()
    End Sub

    ''' <summary>
    ''' Maps each character to one byte: codes 0–255 are kept as they are (ISO-8859-1) and higher
    ''' codes become '?'. "Área" gives C1 72 65 61, and Nothing or "" gives an empty array.
    ''' </summary>
    Private Function DBFBYTES(ByVal s As String) As Byte()
        If s Is Nothing Then s = ""
        Dim XB(s.Length - 1) As Byte
        Dim I As Integer
        For I = 0 To s.Length - 1
            Dim J As Integer = AscW(s(I))
            If J >= 0 And J <= 255 Then XB(I) = CByte(J) Else XB(I) = CByte(Asc("?"c))
        Next I
        Return XB
    End Function
End Class
