' Reads raster image files, reports whether a CAD of a given release and bitness can load them,
' and converts them into a readable JPG or LZW TIFF with an optional world file, exposed as two
' LISP functions. Both commands start with LerCabecalho, which reads the first bytes and fills an
' IMGDESC. FCIMGINFO passes that descriptor to Diagnosticar and SugerirFormato. FCIMGCONV decodes
' the pixels, using its own TIFF decoder for strips or tiles and GDI+ for everything else, then
' saves the result and the world file. The progress form fields are shared by AbrirProgresso,
' Progresso and FecharProgresso, and a decode must sit between the open and close calls. Option
' Compare Text makes every string comparison here case-insensitive, including format names such as
' "TIFF" or "JPG".
Option Compare Text

Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices

Public Class ClassFCIMG
    '--------------------------------------------------------------------------------------------------------------------
    ' Modulo ClassFCIMG.vb - Leitor e conversor de imagens raster (JPG / PNG / GIF / BMP / TIF / BigTIFF).
    '--------------------------------------------------------------------------------------------------------------------

    'TAGS TIFF
    Private Const TAG_WIDTH As Integer = 256
    ''' <summary>
    ''' TIFF tag numbers matched against each directory entry in LerIfdTiff; an entry whose tag is
    ''' not one of these constants is read but ignored.
    ''' </summary>
    Private Const TAG_HEIGHT As Integer = 257
    Private Const TAG_BITS As Integer = 258
    Private Const TAG_COMPRESSION As Integer = 259
    Private Const TAG_PHOTOMETRIC As Integer = 262
    Private Const TAG_STRIPOFFSETS As Integer = 273
    Private Const TAG_SAMPLES As Integer = 277
    Private Const TAG_ROWSPERSTRIP As Integer = 278
    Private Const TAG_STRIPCOUNTS As Integer = 279
    Private Const TAG_PLANAR As Integer = 284
    Private Const TAG_PREDICTOR As Integer = 317
    Private Const TAG_COLORMAP As Integer = 320
    Private Const TAG_TILEWIDTH As Integer = 322
    Private Const TAG_TILELENGTH As Integer = 323
    Private Const TAG_TILEOFFSETS As Integer = 324
    Private Const TAG_TILECOUNTS As Integer = 325

    '--- barra de progresso, desenhada em runtime.
    Private frmProg As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' The progress form and its two controls exist only between AbrirProgresso and
    ''' FecharProgresso; while frmProg is Nothing, Progresso does nothing, so decoding also works
    ''' without any UI.
    ''' </summary>
    Private lblProg As System.Windows.Forms.Label = Nothing
    Private barProg As System.Windows.Forms.ProgressBar = Nothing
    ''' <summary>
    ''' Last percentage shown; starting at -1 makes the first Progresso call repaint even when it
    ''' reports 0.
    ''' </summary>
    Private ultPct As Integer = -1

    ''' <summary>
    ''' More tag numbers, for extra samples (alpha), shared JPEG tables, sample format and the
    ''' GeoTIFF pixel scale, tie point, transformation matrix and geo keys.
    ''' </summary>
    Private Const TAG_EXTRASAMPLES As Integer = 338
    Private Const TAG_JPEGTABLES As Integer = 347
    Private Const TAG_SAMPLEFORMAT As Integer = 339
    Private Const TAG_PIXELSCALE As Integer = 33550
    Private Const TAG_TIEPOINT As Integer = 33922
    Private Const TAG_TRANSFORM As Integer = 34264
    Private Const TAG_GEOKEYS As Integer = 34735

    ''' <summary>
    ''' Closes any earlier progress form first, so only one exists at a time. If building the form
    ''' fails, frmProg is left Nothing and the conversion goes on without a progress display.
    ''' </summary>
    Private Sub AbrirProgresso(ByVal titulo As String)
        Try
            FecharProgresso()
            frmProg = New System.Windows.Forms.Form()
            frmProg.Text = "TOPOCAD2000"
            frmProg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            frmProg.ControlBox = False
            frmProg.ShowInTaskbar = False
            frmProg.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            frmProg.TopMost = True
            frmProg.Width = 460
            frmProg.Height = 130
            lblProg = New System.Windows.Forms.Label()
            lblProg.Left = 14
            lblProg.Top = 14
            lblProg.Width = 420
            lblProg.Height = 36
            lblProg.Text = titulo
            frmProg.Controls.Add(lblProg)
            barProg = New System.Windows.Forms.ProgressBar()
            barProg.Left = 14
            barProg.Top = 56
            barProg.Width = 420
            barProg.Height = 22
            barProg.Minimum = 0
            barProg.Maximum = 100
            barProg.Value = 0
            frmProg.Controls.Add(barProg)
            frmProg.Show()
            ' DoEvents lets the new form paint, because the decode that follows runs in the same
            ' call and does not return to the message loop until it ends.
            System.Windows.Forms.Application.DoEvents()
            ultPct = -1
        Catch
            frmProg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the value to 0..100. When the percentage is unchanged and no new text is given, it
    ''' returns before pumping messages. With 3000 strips, for example, the bar repaints about 100
    ''' times rather than 3000.
    ''' </summary>
    Private Sub Progresso(ByVal pct As Integer, ByVal txt As String)
        If (frmProg Is Nothing) Then : Return : End If
        Try
            If (pct < 0) Then : pct = 0 : End If
            If (pct > 100) Then : pct = 100 : End If
            If (pct = ultPct) AndAlso (txt Is Nothing) Then : Return : End If
            ultPct = pct
            barProg.Value = pct
            If Not (txt Is Nothing) Then : lblProg.Text = txt : End If
            System.Windows.Forms.Application.DoEvents()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Errors while closing are swallowed, so this can run from a Finally block; the three fields
    ''' are cleared on every path.
    ''' </summary>
    Private Sub FecharProgresso()
        Try
            If Not (frmProg Is Nothing) Then
                frmProg.Close()
                frmProg.Dispose()
            End If
        Catch
        End Try
        frmProg = Nothing
        lblProg = Nothing
        barProg = Nothing
    End Sub

    '======================================================================================================
    ' COMANDO LISP - "FCIMGINFO"
    ' Diagnostica o arquivo de imagem: identifica o formato, le largura/altura, numero de bits, bandas,
    ' compressao e (quando houver) a geometria (pixel scale e coordenadas do canto superior esquerdo),
    ' e diz se o CAD informado consegue abrir a imagem.
    '======================================================================================================
    <Teigha.Runtime.LispFunction("FCIMGINFO")>
    Public Function FCIMGINFO(ByVal rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        ' Defaults stand when arguments are missing: release 2007, 32 bits, decision code 7 (file
        ' not read) and a JPG suggestion.
        Dim arq As String = "", anocad As Integer = 2007, bitscad As Integer = 32, ok As Integer = 0,
            cod As Integer = 7, msg As String = "", formExec As String = "JPG", desc As IMGDESC = Nothing
        Dim tv As Teigha.DatabaseServices.TypedValue, arrparam As System.Array
        Try
            ' Argument order from LISP: image path, then optional CAD release year, then optional
            ' CAD bitness. Any failure here blanks the path, so the call is reported as "file not
            ' found".
            arrparam = rbfArgs.AsArray()
            tv = arrparam.GetValue(0)
            arq = tv.Value
            If (arrparam.Length > 1) Then : tv = arrparam.GetValue(1) : anocad = tv.Value : End If
            If (arrparam.Length > 2) Then : tv = arrparam.GetValue(2) : bitscad = tv.Value : End If
        Catch
            arq = ""
        End Try

        Try
            ' With no usable path, an empty descriptor is returned with ok 0 and code 7.
            If (arq Is Nothing) OrElse (arq.Length = 0) OrElse Not (File.Exists(arq)) Then
                msg = "Arquivo nao encontrado."
                desc = New IMGDESC()
            Else
                desc = LerCabecalho(arq)
                ' Diagnosis and format suggestion run only when the header was understood;
                ' otherwise the header's own message, or a generic one, goes back with code 7.
                If (desc.OK) Then
                    ok = 1
                    cod = Diagnosticar(desc, anocad, bitscad, msg)
                    formExec = SugerirFormato(desc)
                Else
                    msg = desc.Msg
                    If (msg.Length = 0) Then : msg = "Formato de arquivo nao reconhecido." : End If
                    cod = 7
                End If
            End If
        Catch objException As Exception
            ok = 0 : cod = 7
            msg = "Falha ao ler o arquivo: " & objException.Message
            If (desc Is Nothing) Then : desc = New IMGDESC() : End If
        End Try
        ' Ensures a descriptor exists, so the result list below always reads its default values
        ' (Formato "?", zero sizes and coordinates) even after a failure.
        If (desc Is Nothing) Then : desc = New IMGDESC() : End If

        'RETORNO PARA O LISP - STATUS
        Dim rb As New Teigha.DatabaseServices.ResultBuffer(
        New Teigha.DatabaseServices.TypedValue(5003, ok),
        New Teigha.DatabaseServices.TypedValue(5005, desc.Formato), 'Formato do arquivo: JPEG, PNG, GIF, TIFF, BIGTIFF...
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(desc.Larg)), 'Largura em pixels.
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(desc.Alt)), 'Altura em pixels.
        New Teigha.DatabaseServices.TypedValue(5003, desc.Bits), 'Bits por banda (1, 4, 8, 16).
        New Teigha.DatabaseServices.TypedValue(5003, desc.Bandas),
        New Teigha.DatabaseServices.TypedValue(5005, desc.ComprNome), 'Compressao: NONE, LZW, JPEG, DEFLATE...
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(desc.Bytes)), 'Tamanho bruto do arquivo em bytes.
        New Teigha.DatabaseServices.TypedValue(5001, desc.PSX), 'Pixel scale em X.
        New Teigha.DatabaseServices.TypedValue(5001, desc.PSY), 'Pixel scale em Y.
        New Teigha.DatabaseServices.TypedValue(5001, desc.OX), 'Coordenada X do canto superior esquerdo.
        New Teigha.DatabaseServices.TypedValue(5001, desc.OY), 'Coordenada Y do canto superior esquerdo.
        New Teigha.DatabaseServices.TypedValue(5003, cod), 'Codigo de decisao:
        New Teigha.DatabaseServices.TypedValue(5005, msg), 'Mensagem para o usuario.
        New Teigha.DatabaseServices.TypedValue(5005, formExec), 'Formato sugerido para a conversao (JPG/TIF).
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(desc.Epsg)), 'Codigo EPSG (0 - sem).
        New Teigha.DatabaseServices.TypedValue(5005, NomeEPSG(desc.Epsg))) 'Nome do sistema de coordenadas.
        '  0 - sem problema; 1 - BigTIFF; 2 - compressao nao lida; 3 - bits por banda; 4 - canal de transparencia;
        '  5 - grande demais; 6 - exige plugin; 7 - arquivo nao lido; 8 - ponto flutuante; 9 - planos separados.
        Return rb
    End Function

    '------------------------------------------------------------------------------------------------------
    Private Function NomeEPSG(ByVal c As Integer) As String
        ' Fixed names for a few geographic codes, then UTM zone ranges where the zone comes from
        ' the code's offset inside its range. Example: 31983 falls in 31977..31985, so z = 31983 -
        ' 31960 = 23, giving "SIRGAS 2000 / UTM 23S, MC=-45". Codes outside every range come back
        ' as "EPSG:n", and 0 or negative codes as an empty string.
        If (c <= 0) Then : Return "" : End If
        Select Case c
            Case 4326 : Return "WGS 84 (geograficas)"
            Case 4674 : Return "SIRGAS 2000 (geograficas)"
            Case 4618 : Return "SAD69 (geograficas)"
            Case 4225 : Return "Corrego Alegre (geograficas)"
            Case 4291 : Return "SAD69 (geograficas)"
        End Select
        Dim z As Integer = 0, h As String = "", des As String = ""
        If (c >= 31965) AndAlso (c <= 31976) Then
            des = "SIRGAS 2000" : z = c - 31954 : h = "N"
        ElseIf (c >= 31977) AndAlso (c <= 31985) Then
            des = "SIRGAS 2000" : z = c - 31960 : h = "S"
        ElseIf (c >= 29168) AndAlso (c <= 29172) Then
            des = "SAD69" : z = c - 29150 : h = "N"
        ElseIf (c >= 29188) AndAlso (c <= 29195) Then
            des = "SAD69" : z = c - 29170 : h = "S"
        ElseIf (c >= 22521) AndAlso (c <= 22525) Then
            des = "Corrego Alegre" : z = c - 22500 : h = "S"
        ElseIf (c >= 32601) AndAlso (c <= 32660) Then
            des = "WGS 84" : z = c - 32600 : h = "N"
        ElseIf (c >= 32701) AndAlso (c <= 32760) Then
            des = "WGS 84" : z = c - 32700 : h = "S"
        ElseIf (c >= 5381) AndAlso (c <= 5383) Then
            des = "SIRGAS-ROU98" : z = c - 5361 : h = "S"
        Else
            Return "EPSG:" & CStr(c)
        End If
        ' Central meridian of the zone: zone 23 gives -183 + 138 = -45, and zone 1 gives -177.
        Dim mc As Integer = -183 + 6 * z
        Return des & " / UTM " & CStr(z) & h & ", MC=" & CStr(mc)
    End Function

    '======================================================================================================
    ' COMANDO LISP - "FCIMGCONV"
    ' Converte o arquivo de imagem para uma versao que o CAD consegue ler, reduz a imagem se ela for
    ' maior do que o limite informado, e grava junto um world file quando houver georreferencia.
    '
    ' ENTRADA:
    ' - arquivo      = caminho completo do arquivo de imagem original.
    ' - destino      = caminho completo do arquivo convertido (opcional - vazio = gera ao lado do
    '                  original, com "_TPC" no final do nome e com a extensao do formato escolhido).
    ' - formato      = "AUTO" (padrao - o comando escolhe), "JPG" ou "TIF".
    ' - maxpixel     = maior largura ou altura permitida (0 = sem reducao).
    ' - qualidade    = qualidade do JPG (1 a 100, padrao 90).
    '======================================================================================================
    <Teigha.Runtime.LispFunction("FCIMGCONV")>
    Public Function FCIMGCONV(ByVal rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        ' Defaults: the format is chosen automatically, there is no size reduction (maxpx 0) and
        ' JPG quality is 90.
        Dim arqori As String = "", arqdes As String = "", formato As String = "AUTO",
            maxpx As Integer = 0, qual As Integer = 90
        Dim status As Integer = 0, msg As String = "", L As Integer = 0, A As Integer = 0, fator As Integer = 1
        Dim tv As Teigha.DatabaseServices.TypedValue, arrparam As System.Array
        Try
            arrparam = rbfArgs.AsArray()
            tv = arrparam.GetValue(0) : arqori = tv.Value
            If (arrparam.Length > 1) Then : tv = arrparam.GetValue(1) : arqdes = tv.Value : End If
            ' Any value other than JPG or TIF, including an empty string, later falls back to
            ' SugerirFormato.
            If (arrparam.Length > 2) Then : tv = arrparam.GetValue(2) : formato = UCase(tv.Value) : End If
            If (arrparam.Length > 3) Then : tv = arrparam.GetValue(3) : maxpx = tv.Value : End If
            If (arrparam.Length > 4) Then : tv = arrparam.GetValue(4) : qual = tv.Value : End If
        Catch
            arqori = ""
        End Try

        Try
            ' Errors are raised as exceptions and caught at the end, so the caller gets status 0
            ' and the message with no partial result.
            If (arqori Is Nothing) OrElse (arqori.Length = 0) OrElse Not (File.Exists(arqori)) Then
                Throw New Exception("Arquivo de origem nao encontrado.")
            End If
            ' Quality is clamped to 1..100 before it reaches the JPEG encoder.
            If (qual < 1) Then : qual = 1 : End If
            If (qual > 100) Then : qual = 100 : End If

            Dim D As IMGDESC = LerCabecalho(arqori)
            If Not (D.OK) Then : Throw New Exception(D.Msg) : End If
            ' With "AUTO" or an unknown value, the format follows the same rule FCIMGINFO reports.
            If Not (formato = "JPG" OrElse formato = "TIF") Then : formato = SugerirFormato(D) : End If
            If (arqdes Is Nothing) OrElse (arqdes.Length = 0) Then
                'NOME PADRAO: "<nome>_TPC.<ext>" ao lado do original.
                Dim pasta As String = Path.GetDirectoryName(arqori)
                Dim base As String = Path.GetFileNameWithoutExtension(arqori)
                ' Example: "orto.tif" converted to JPG becomes "orto_TPC.jpg" in the same folder;
                ' the extension is the lowercase format name.
                arqdes = Path.Combine(pasta, base & "_TPC." & LCase(formato))
            End If

            ' The reduction factor comes from the header dimensions, before any pixel is read.
            fator = CalcularFator(D.Larg, D.Alt, maxpx)

            'DECODIFICA E GRAVA (com barra de progresso)
            Dim bmp As System.Drawing.Bitmap = Nothing
            Try
                AbrirProgresso("Convertendo " & Path.GetFileName(arqori) & vbCrLf &
                               CStr(D.Larg) & " x " & CStr(D.Alt) & " pixels")
                ' TIFF and BigTIFF use the own decoder. Every other format, including ECW, JP2 and
                ' SID, goes to GDI+, which throws when Windows cannot read the file.
                If (D.Formato = "TIFF") OrElse (D.Formato = "BIGTIFF") Then
                    bmp = DecodificarTiff(arqori, D, fator)
                Else
                    bmp = DecodificarGDI(arqori, fator)
                End If
                If (bmp Is Nothing) Then : Throw New Exception("Nao foi possivel decodificar a imagem.") : End If
                L = bmp.Width : A = bmp.Height

                ' The bar is set to 100 before saving, because the encoder reports no progress.
                Progresso(100, "Gravando " & Path.GetFileName(arqdes) & vbCrLf &
                               CStr(L) & " x " & CStr(A) & " pixels")
                If (formato = "JPG") Then GravarJpeg(bmp, arqdes, qual) Else GravarTiffLzw(bmp, arqdes)
            Finally
                ' The bitmap is disposed and the progress form closed even when decoding or saving
                ' throws.
                If Not (bmp Is Nothing) Then : bmp.Dispose() : End If
                FecharProgresso()
            End Try
            ' The world file is written after the image is saved. An exception here still reports
            ' status 0, even though the converted image is already on disk.
            GravarWorldFile(arqori, arqdes, formato, D, fator)

            ' The reported size is that of the bitmap actually produced, which can differ by one
            ' pixel between the TIFF and GDI+ paths for the same factor.
            status = 1 : msg = ""
        Catch objException As Exception
            status = 0 : msg = objException.Message
        End Try

        'RETORNO PARA O LISP - STATUS
        Dim rb As New Teigha.DatabaseServices.ResultBuffer(
        New Teigha.DatabaseServices.TypedValue(5003, status), 'Status da conversao: 1 - OK, 0 - falha.
        New Teigha.DatabaseServices.TypedValue(5005, arqdes), 'Endereco completo do arquivo criado.
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(L)), 'Largura em pixels da imagem convertida.
        New Teigha.DatabaseServices.TypedValue(5001, CDbl(A)), 'Altura em pixels da imagem convertida.
        New Teigha.DatabaseServices.TypedValue(5003, fator), 'Fator de reducao aplicado.
        New Teigha.DatabaseServices.TypedValue(5005, msg)) 'Mensagem de erro (vazio - sucesso).
        Return rb
    End Function

    '----------------------------------------------------------------------------------------------------
    ' DIAGNOSTICO - diz se o CAD informado le a imagem e, se nao, por que.
    '----------------------------------------------------------------------------------------------------
    Private Function Diagnosticar(ByVal D As IMGDESC, ByVal ANOCAD As Integer, ByVal BITSCAD As Integer,
                                  ByRef MSG As String) As Integer
        ' Checks run in a fixed order and the first problem found decides the code. Plugin formats
        ' come first, then BigTIFF, then size alone for non-TIFF formats, then TIFF sample format,
        ' bits, planar layout, compression, band count and size. So a BigTIFF that is also too
        ' large reports 1, not 5.
        MSG = ""
        'FORMATOS QUE NENHUMA VERSAO DE CAD LE (so com plugin comercial).
        If (D.Formato = "ECW") OrElse (D.Formato = "JP2") OrElse (D.Formato = "SID") Then
            MSG = "O formato " & D.Formato & " exige um plugin que o seu CAD nao possui."
            Return 6
        End If

        'BIGTIFF
        If (D.BigTiff) Then
            MSG = "Arquivo gravado no formato BigTIFF, uma variante do TIFF usada pelos programas de drone. O seu CAD (" &
                  CStr(ANOCAD) & ") nao le essa variante." & SugereAtualizar(ANOCAD)
            Return 1
        End If

        'DEMAIS FORMATOS - so o tamanho conta.
        If (D.Formato <> "TIFF") Then
            If Not (CabeNaPlataforma(D, BITSCAD)) Then
                MSG = "Imagem grande demais (" & CStr(D.Larg) & " x " & CStr(D.Alt) & " pixels) para um CAD de " &
                      CStr(BITSCAD) & " bits." & Sugere64(BITSCAD)
                Return 5
            End If
            Return 0
        End If

        'TIFF
        If (D.SampleFmt = 3) Then
            MSG = "Este TIFF contem altitudes em ponto flutuante (modelo digital de elevacao), nao e uma imagem visual."
            Return 8
        End If
        ' Only 1, 4 and 8 bits per sample pass, so a 16-bit TIFF gets code 3 here even though
        ' DecodificarTiff can convert it.
        If (D.Bits <> 1) AndAlso (D.Bits <> 4) AndAlso (D.Bits <> 8) Then
            MSG = "Imagem de " & CStr(D.Bits) & " bits por banda. O CAD so aceita 8 bits."
            Return 3
        End If
        If (D.Planar = 2) Then
            MSG = "TIFF com bandas gravadas em planos separados, organizacao que o CAD nao le."
            Return 9
        End If

        'Compressao do TIFF
        Select Case D.Compr
            ' Compressions that every release reads: the empty Case falls through to the band and
            ' size checks.
            Case 1, 2, 3, 4, 5, 32773
            Case 8, 32946
                ' DEFLATE needs release 2016 or later; for example, release 2014 with DEFLATE
                ' returns 2.
                If (ANOCAD < 2016) Then
                    MSG = "TIFF com compressao DEFLATE/ZIP. O seu CAD (" & CStr(ANOCAD) & ") nao le essa compressao." &
                          SugereAtualizar(ANOCAD)
                    Return 2
                End If
            Case 7
                ' Internal JPEG (code 7) needs release 2013 or later.
                If (ANOCAD < 2013) Then
                    MSG = "TIFF com compressao JPEG interna, que o seu CAD (" & CStr(ANOCAD) & ") nao le." &
                          SugereAtualizar(ANOCAD)
                    Return 2
                End If
            ' Any other code, including old-style JPEG 6 and LZMA, ZSTD, WEBP or LERC, returns 2
            ' whatever the release.
            Case Else
                MSG = "TIFF com compressao " & D.ComprNome & ", que nenhuma versao de CAD le."
                Return 2
        End Select

        'TRANSPARENCIA
        If (D.Bandas > 3) Then
            If (ANOCAD < 2013) Then
                MSG = "Imagem com " & CStr(D.Bandas) & " bandas (canal de transparencia). O seu CAD (" & CStr(ANOCAD) & ") so aceita ate 3." &
                      SugereAtualizar(ANOCAD)
                Return 4
            End If
        End If

        'TAMANHO
        If Not (CabeNaPlataforma(D, BITSCAD)) Then
            MSG = "Imagem grande demais (" & CStr(D.Larg) & " x " & CStr(D.Alt) & " pixels) para um CAD de " & CStr(BITSCAD) & " bits." &
                  Sugere64(BITSCAD)
            Return 5
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Release 2024 or later gets no upgrade hint; older releases get an extra paragraph appended
    ''' to the message.
    ''' </summary>
    Private Function SugereAtualizar(ByVal ANOCAD As Integer) As String
        If (ANOCAD >= 2024) Then
            Return ""
        Else
            Return vbLf & vbLf & "Uma versao mais recente do CAD abriria este arquivo direto, sem precisar converter."
        End If
    End Function

    Private Function Sugere64(ByVal BITSCAD As Integer) As String
        If (BITSCAD >= 64) Then
            Return ""
        Else
            Return vbLf & vbLf & "Um CAD de 64 bits abriria esta imagem direto, sem precisar converter."
        End If
    End Function

    ' Cabe na memoria do CAD: estimativa de 3 bytes por pixel.
    Private Function CabeNaPlataforma(ByVal D As IMGDESC, ByVal BITSCAD As Integer) As Boolean
        ' Memory estimate at 3 bytes per pixel. Example: 10000 x 15000 pixels gives 450,000,000
        ' bytes, which exceeds the 400,000,000 limit for a 32-bit CAD but fits the 2,400,000,000
        ' limit for a 64-bit CAD.
        Dim px As Double = CDbl(D.Larg) * CDbl(D.Alt)
        ' Unknown dimensions (zero) count as fitting, so the size check never blocks a file whose
        ' size was not read.
        If (px <= 0.0) Then : Return True : End If
        If (BITSCAD < 64) Then
            Return (px * 3.0) <= 400000000.0
        End If
        Return (px * 3.0) <= 2400000000.0
    End Function

    '----------------------------------------------------------------------------------------------------
    ' SUGESTAO DE FORMATO: raster de poucos bits, monocromatico ou com paleta vai como "TIF";
    ' o resto vai como "JPG".
    '----------------------------------------------------------------------------------------------------
    Private Function SugerirFormato(ByVal D As IMGDESC) As String
        ' Files with 4 bits or less per band, and palette images (photometric 3), go to TIF;
        ' everything else goes to JPG. So an 8-bit RGB TIFF becomes JPG, while a GIF or an indexed
        ' PNG becomes TIF.
        If (D.Bits <= 4) Then : Return "TIF" : End If
        If (D.Photo = 0) OrElse (D.Photo = 1) Then
            If (D.Bandas <= 1) AndAlso (D.Bits <= 4) Then : Return "TIF" : End If
        End If
        If (D.Photo = 3) Then : Return "TIF" : End If
        Return "JPG"
    End Function

    '----------------------------------------------------------------------------------------------------
    Private Function CalcularFator(ByVal L As Integer, ByVal A As Integer, ByVal MAXPX As Integer) As Integer
        ' Integer reduction factor that brings the longer side down to MAXPX or less. Example:
        ' 25000 x 18000 with MAXPX 8000 gives ceil(25000 / 8000) = ceil(3.125) = 4, so the TIFF
        ' path outputs 6250 x 4500. Zero or negative MAXPX, or an image already within the limit,
        ' gives 1.
        If (MAXPX <= 0) Then : Return 1 : End If
        Dim lado As Integer = L
        If (A > lado) Then : lado = A : End If
        If (lado <= MAXPX) Then : Return 1 : End If
        Dim f As Integer = CInt(Math.Ceiling(CDbl(lado) / CDbl(MAXPX)))
        If (f < 1) Then : f = 1 : End If
        Return f
    End Function

    '----------------------------------------------------------------------------------------------------
    ' LEITURA DO CABECALHO
    '----------------------------------------------------------------------------------------------------
    Private Function LerCabecalho(ByVal arq As String) As IMGDESC
        ' The byte size is taken before the file is opened. Any exception while reading is turned
        ' into Msg with OK False, and the stream is closed in Finally.
        Dim D As IMGDESC = New IMGDESC()
        Dim fi As FileInfo = New FileInfo(arq)
        D.Bytes = fi.Length

        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(arq, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' Sixteen bytes cover every signature tested below; a file of 8 to 15 bytes leaves the
            ' remaining bytes zero.
            Dim cab(15) As Byte, lido As Integer = fs.Read(cab, 0, 16)
            If (lido < 8) Then : D.Msg = "Arquivo vazio ou truncado." : Return D : End If

            ' TIFF ("II"+42 ou "MM"+42 - BigTiff = ...+43).
            If ((cab(0) = &H49) AndAlso (cab(1) = &H49)) OrElse
               ((cab(0) = &H4D) AndAlso (cab(1) = &H4D)) Then
                ' "II" means little-endian and "MM" big-endian; D.LE then drives every multi-byte
                ' read of the file.
                D.LE = (cab(0) = &H49)
                Dim versao As Integer = U16(cab, 2, D.LE)
                ' Version 42 is classic TIFF and 43 is BigTIFF. Any other version falls through to
                ' the other signatures and usually ends as "not recognized".
                If (versao = 42) OrElse (versao = 43) Then
                    D.BigTiff = (versao = 43)
                    If (D.BigTiff) Then : D.Formato = "BIGTIFF" : Else : D.Formato = "TIFF" : End If
                    LerIfdTiff(fs, D)
                    Return D
                End If
            End If

            ' JPEG (marca FFD8).
            If (cab(0) = &HFF) AndAlso (cab(1) = &HD8) Then
                D.Formato = "JPEG" : D.ComprNome = "JPEG" : D.Compr = 7
                LerJpeg(fs, D)
                Return D
            End If

            ' PNG (assinatura 89 50 4E 47 e depois o chunk IHDR).
            If (cab(0) = &H89) AndAlso (cab(1) = &H50) AndAlso (cab(2) = &H4E) AndAlso (cab(3) = &H47) Then
                D.Formato = "PNG" : D.ComprNome = "DEFLATE" : LerPng(fs, D) : Return D
            End If

            ' GIF (assinatura "GIF87a" ou "GIF89a" - indexado com paleta).
            If (cab(0) = &H47) AndAlso (cab(1) = &H49) AndAlso (cab(2) = &H46) Then
                D.Formato = "GIF" : D.ComprNome = "LZW"
                ' GIF width and height are little-endian 16-bit values at bytes 6 and 8. The rest
                ' is fixed: 8 bits, one band, palette. Nothing else in the file is parsed.
                D.Larg = U16(cab, 6, True) : D.Alt = U16(cab, 8, True)
                D.Bits = 8 : D.Bandas = 1 : D.Photo = 3 : D.OK = True
                Return D
            End If

            ' ECW (ER Mapper).
            If (cab(0) = &H65) AndAlso (cab(1) = &H73) AndAlso (cab(2) = &H43) AndAlso (cab(3) = &H66) Then
                ' ECW, JPEG2000 and MrSID are marked OK with no dimensions read, so FCIMGINFO
                ' reports 0 x 0 and Diagnosticar returns code 6 for them.
                D.Formato = "ECW" : D.ComprNome = "ECW" : D.OK = True : Return D
            End If
            ' JPEG2000 (caixa "jP  " ou codestream FF4F).
            If (cab(4) = &H6A) AndAlso (cab(5) = &H50) Then
                D.Formato = "JP2" : D.ComprNome = "JPEG2000" : D.OK = True : Return D
            End If
            If (cab(0) = &HFF) AndAlso (cab(1) = &H4F) Then
                D.Formato = "JP2" : D.ComprNome = "JPEG2000" : D.OK = True : Return D
            End If
            ' MrSID (assinatura "msid").
            If (cab(0) = &H6D) AndAlso (cab(1) = &H73) AndAlso (cab(2) = &H69) AndAlso (cab(3) = &H64) Then
                D.Formato = "SID" : D.ComprNome = "MrSID" : D.OK = True : Return D
            End If

            D.Msg = "Formato de arquivo nao reconhecido."
            Return D
        Catch objException As Exception
            D.OK = False : D.Msg = objException.Message
            Return D
        Finally
            If Not (fs Is Nothing) Then : fs.Close() : End If
        End Try
    End Function

    ' Leitura do IFD do TIFF (little/big-endian, classico ou BigTIFF).
    Private Sub LerIfdTiff(ByVal fs As FileStream, ByVal D As IMGDESC)
        ' Reads only the first image directory. Each entry's value is either stored inside the
        ' entry or at an offset, and it is copied into D. Defaults are applied at the end, and OK
        ' is set only when width and height are positive.
        Dim ifd As Long
        Dim buf(23) As Byte
        fs.Seek(0, SeekOrigin.Begin)
        Dim nEnt As Long, tamEntrada As Integer
        Dim inicio As Long, i As Long

        If (D.BigTiff) Then
            ' The BigTIFF header keeps the first directory offset as 8 bytes at position 8; the
            ' classic header keeps it as 4 bytes at position 4.
            Dim e(15) As Byte : fs.Read(e, 0, 16) : ifd = U64(e, 8, D.LE)
        Else
            Dim e(7) As Byte : fs.Read(e, 0, 8) : ifd = U32(e, 4, D.LE)
        End If
        ' An offset of zero or negative (from U64 with its top bit set), or one at or past the end
        ' of the file, is rejected.
        If (ifd <= 0) OrElse (ifd >= fs.Length) Then : D.Msg = "TIFF com diretorio de imagem invalido." : Return : End If
        fs.Seek(ifd, SeekOrigin.Begin)
        If (D.BigTiff) Then
            ' A BigTIFF entry is 20 bytes with an 8-byte count; a classic entry is 12 bytes with a
            ' 2-byte count.
            fs.Read(buf, 0, 8) : nEnt = U64(buf, 0, D.LE) : tamEntrada = 20
        Else
            fs.Read(buf, 0, 2) : nEnt = U16(buf, 0, D.LE) : tamEntrada = 12
        End If
        ' An entry count of zero or above 4096 is treated as a corrupt directory.
        If (nEnt <= 0) OrElse (nEnt > 4096) Then : D.Msg = "TIFF com diretorio de imagem invalido." : Return : End If
        inicio = fs.Position
        For i = 0 To nEnt - 1
            ' Each entry is reached by an explicit seek because the value readers below move the
            ' stream position to out-of-line data.
            fs.Seek(inicio + (i * tamEntrada), SeekOrigin.Begin) : fs.Read(buf, 0, tamEntrada)
            Dim tag As Integer = U16(buf, 0, D.LE), tipo As Integer = U16(buf, 2, D.LE)
            Dim cont As Long, vval As Long, eValo As Integer
            If (D.BigTiff) Then
                cont = U64(buf, 4, D.LE) : vval = U64(buf, 12, D.LE) : eValo = 12
            Else
                cont = U32(buf, 4, D.LE) : vval = U32(buf, 8, D.LE) : eValo = 8
            End If
            Dim tamTipo As Integer = TamanhoTipo(tipo)
            ' Entries of unknown field type are skipped, since their size is not known.
            If (tamTipo = 0) Then : Continue For : End If
            ' The value fits inside the entry when its total size is at most 4 bytes (classic) or
            ' 8 bytes (BigTIFF). Example: two SHORTs take 4 bytes and are inline in classic TIFF,
            ' while two LONGs take 8 bytes and sit at an offset.
            Dim totBytes As Long = tamTipo * cont, inline As Boolean = (totBytes <= (tamEntrada - eValo))
            Select Case tag
                ' Single-value tags read only element 0, so BitsPerSample "8,8,8" is stored as 8.
                Case TAG_WIDTH : D.Larg = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_HEIGHT : D.Alt = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_BITS : D.Bits = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_COMPRESSION : D.Compr = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_PHOTOMETRIC : D.Photo = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_SAMPLES : D.Bandas = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_ROWSPERSTRIP : D.RowsPerStrip = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_PLANAR : D.Planar = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_PREDICTOR : D.Predictor = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_SAMPLEFORMAT : D.SampleFmt = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_EXTRASAMPLES : D.ExtraSmp = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_TILEWIDTH : D.TileLarg = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_TILELENGTH : D.TileAlt = CInt(ValorInteiro(fs, buf, eValo, tipo, vval, inline, D.LE, 0))
                Case TAG_STRIPOFFSETS : D.StripOff = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                Case TAG_STRIPCOUNTS : D.StripCnt = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                Case TAG_TILEOFFSETS : D.TileOff = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                Case TAG_TILECOUNTS : D.TileCnt = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                Case TAG_JPEGTABLES ' JPEGTables - tabelas compartilhadas dos blocos JPEG.
                    ' Tables are read only when stored out of line and under 262144 bytes; a short
                    ' read leaves the tail of the array as zeros.
                    If (cont > 0) AndAlso (cont < 262144) AndAlso Not (inline) Then
                        Dim td(CInt(cont) - 1) As Byte
                        fs.Seek(vval, SeekOrigin.Begin)
                        Dim lp As Integer = 0
                        While (lp < td.Length)
                            Dim lv As Integer = fs.Read(td, lp, td.Length - lp)
                            If (lv <= 0) Then : Exit While : End If
                            lp += lv
                        End While
                        D.JpegTab = td
                    End If
                Case TAG_COLORMAP ' Paleta de cores
                    ' The palette keeps the raw 16-bit values in file order, which PixelRGB reads
                    ' as three runs of equal length.
                    Dim v As Long() = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                    If (v IsNot Nothing) Then
                        ReDim D.Paleta(v.Length - 1)
                        Dim p As Integer
                        For p = 0 To v.Length - 1 : D.Paleta(p) = CInt(v(p)) : Next
                    End If
                Case TAG_PIXELSCALE ' PIXELSCALE
                    Dim v As Double() = LerVetorDouble(fs, tipo, cont, vval, D.LE)
                    If (v IsNot Nothing) AndAlso (v.Length >= 2) Then
                        D.PSX = Math.Abs(v(0)) : D.PSY = Math.Abs(v(1))
                    End If
                Case TAG_TIEPOINT ' TIEPOINT
                    Dim v As Double() = LerVetorDouble(fs, tipo, cont, vval, D.LE)
                    ' Tie point (I, J, K, X, Y, Z) maps raster (I, J) to world (X, Y), and the
                    ' origin is moved back to raster (0, 0) using the pixel scale. Example: (10,
                    ' 20, 0, 500000, 7500000, 0) with scale 0.5 gives OX 499995 and OY 7500010.
                    ' Only a pixel scale from an earlier entry is seen here.
                    If (v IsNot Nothing) AndAlso (v.Length >= 6) Then
                        D.OX = v(3) - v(0) * D.PSX
                        D.OY = v(4) + v(1) * D.PSY
                        D.TemGeo = True
                    End If
                Case TAG_GEOKEYS ' GEOKEYS - codigo EPSG projetado (3072) ou geografico (2048).
                    ' GeoKeys start with a 4-value header followed by 4-value keys, so the loop
                    ' starts at 4 and takes the key's fourth value as the code. A projected key
                    ' (3072) always wins; a geographic key (2048) fills Epsg only when nothing has
                    ' been set yet.
                    Dim v As Long() = LerVetorInteiro(fs, buf, eValo, tipo, cont, vval, inline, D.LE)
                    If (v IsNot Nothing) AndAlso (v.Length >= 8) Then
                        Dim p As Integer
                        For p = 4 To v.Length - 4 Step 4
                            If (v(p) = 3072) OrElse (v(p) = 2048) Then
                                If (D.Epsg = 0) OrElse (v(p) = 3072) Then : D.Epsg = CInt(v(p + 3)) : End If
                            End If
                        Next
                    End If
                Case TAG_TRANSFORM ' MODELTRANSFORMATION
                    Dim v As Double() = LerVetorDouble(fs, tipo, cont, vval, D.LE)
                    ' 4x4 matrix in row order: elements 0 and 5 give the scales and 3 and 7 the
                    ' origin. The origin always replaces a tie point's value, while the scale is
                    ' used only where none was set.
                    If (v IsNot Nothing) AndAlso (v.Length >= 16) Then
                        If (D.PSX = 0) Then : D.PSX = Math.Abs(v(0)) : End If
                        If (D.PSY = 0) Then : D.PSY = Math.Abs(v(5)) : End If
                        D.OX = v(3) : D.OY = v(7) : D.TemGeo = True
                    End If
            End Select
        Next

        ' padroes
        If (D.Bits = 0) Then : D.Bits = 1 : End If
        ' Defaults for absent tags: 1 bit, 1 band, photometric 1 and a single strip covering the
        ' full height.
        If (D.Bandas = 0) Then : D.Bandas = 1 : End If
        If (D.Photo < 0) Then : D.Photo = 1 : End If
        If (D.RowsPerStrip <= 0) Then : D.RowsPerStrip = D.Alt : End If
        ' The name is set after the loop because the compression tag may come anywhere among the
        ' entries.
        D.ComprNome = NomeCompressao(D.Compr)
        D.OK = (D.Larg > 0) AndAlso (D.Alt > 0)
        If Not (D.OK) Then : D.Msg = "TIFF sem dimensoes validas." : End If
    End Sub

    ''' <summary>
    ''' Unknown compression codes come back as "COD-" plus the number, which FCIMGINFO passes on
    ''' unchanged.
    ''' </summary>
    Private Function NomeCompressao(ByVal c As Integer) As String
        Select Case c
            Case 1 : Return "NONE"
            Case 2 : Return "CCITT"
            Case 3 : Return "CCITT-G3"
            Case 4 : Return "CCITT-G4"
            Case 5 : Return "LZW"
            Case 6 : Return "JPEG-OLD"
            Case 7 : Return "JPEG"
            Case 8 : Return "DEFLATE"
            Case 32773 : Return "PACKBITS"
            Case 32946 : Return "DEFLATE"
            Case 34712 : Return "JPEG2000"
            Case 34925 : Return "LZMA"
            Case 50000 : Return "ZSTD"
            Case 50001 : Return "WEBP"
            Case 34887 : Return "LERC"
        End Select
        Return "COD-" & CStr(c)
    End Function

    ''' <summary>
    ''' Byte size of each TIFF field type. Types 16 to 18 are the 8-byte BigTIFF integers, and 0
    ''' marks an unknown type that callers skip.
    ''' </summary>
    Private Function TamanhoTipo(ByVal t As Integer) As Integer
        Select Case t
            Case 1, 2, 6, 7 : Return 1
            Case 3, 8 : Return 2
            Case 4, 9, 11 : Return 4
            Case 5, 10, 12, 16, 17, 18 : Return 8
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Reads element idx of an entry, either from the entry buffer when inline or by seeking to
    ''' valOff; the seek leaves the stream positioned after the value.
    ''' </summary>
    Private Function ValorInteiro(ByVal fs As FileStream, ByVal buf() As Byte, ByVal posVal As Integer,
                                  ByVal tipo As Integer, ByVal valOff As Long, ByVal inline As Boolean,
                                  ByVal LE As Boolean, ByVal idx As Integer) As Long
        If (inline) Then : Return LerInteiroDe(buf, posVal + (idx * TamanhoTipo(tipo)), tipo, LE) : End If
        Dim tt As Integer = TamanhoTipo(tipo), b(tt - 1) As Byte
        fs.Seek(valOff + (idx * tt), SeekOrigin.Begin) : fs.Read(b, 0, tt)
        Return LerInteiroDe(b, 0, tipo, LE)
    End Function

    ''' <summary>
    ''' Signed types are read as unsigned, and rational and floating types give 0, so only integer
    ''' tags should come through here.
    ''' </summary>
    Private Function LerInteiroDe(ByVal b() As Byte, ByVal p As Integer, ByVal tipo As Integer, ByVal LE As Boolean) As Long
        Select Case tipo
            Case 1, 6, 7 : Return b(p)
            Case 3, 8 : Return U16(b, p, LE)
            Case 4, 9 : Return U32(b, p, LE)
            Case 16, 17, 18 : Return U64(b, p, LE)
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Reads cont integers, either inline from the entry buffer or from the file. Counts of zero or
    ''' above 20,000,000 and unknown types give Nothing, as do blocks that would run past the end of
    ''' the file. A short read leaves trailing zeros.
    ''' </summary>
    Private Function LerVetorInteiro(ByVal fs As FileStream, ByVal buf() As Byte, ByVal posVal As Integer,
                                     ByVal tipo As Integer, ByVal cont As Long, ByVal valOff As Long, ByVal inline As Boolean,
                                     ByVal LE As Boolean) As Long()
        If (cont <= 0) OrElse (cont > 20000000) Then : Return Nothing : End If
        Dim tt As Integer = TamanhoTipo(tipo)
        If (tt = 0) Then : Return Nothing : End If
        ' Example: 1000 LONGs need 4000 bytes, so an offset within 4000 bytes of the end of the
        ' file is rejected.
        If Not (inline) AndAlso ((valOff < 0) OrElse (cont * tt > fs.Length - valOff)) Then : Return Nothing : End If
        Dim n As Integer = CInt(cont), vet(n - 1) As Long, i As Integer
        If (inline) Then
            For i = 0 To n - 1 : vet(i) = LerInteiroDe(buf, posVal + (i * tt), tipo, LE) : Next
        Else
            Dim dados(n * tt - 1) As Byte
            fs.Seek(valOff, SeekOrigin.Begin)
            Dim lp As Integer = 0, lv As Integer
            While (lp < dados.Length)
                lv = fs.Read(dados, lp, dados.Length - lp)
                If (lv <= 0) Then : Exit While : End If
                lp += lv
            End While
            For i = 0 To n - 1 : vet(i) = LerInteiroDe(dados, i * tt, tipo, LE) : Next
        End If
        Return vet
    End Function

    ''' <summary>
    ''' Accepts only the DOUBLE field type (12) with at most 4096 values, and always reads from
    ''' valOff.
    ''' </summary>
    Private Function LerVetorDouble(ByVal fs As FileStream, ByVal tipo As Integer, ByVal cont As Long,
                                    ByVal valOff As Long, ByVal LE As Boolean) As Double()
        If (tipo <> 12) Then : Return Nothing : End If
        If (cont <= 0) OrElse (cont > 4096) Then : Return Nothing : End If
        Dim n As Integer = CInt(cont), dados(n * 8 - 1) As Byte
        fs.Seek(valOff, SeekOrigin.Begin)
        Dim lp As Integer = 0
        Dim vet() As Double
        Dim i As Integer, lv As Integer
        While (lp < dados.Length)
            lv = fs.Read(dados, lp, dados.Length - lp)
            If (lv <= 0) Then : Exit While : End If
            lp += lv
        End While
        ReDim vet(n - 1)
        For i = 0 To n - 1 : vet(i) = LerDouble(dados, i * 8, LE) : Next
        Return vet
    End Function

    ' JPEG - procura o marcador SOF e le bits, altura, largura e componentes.
    Private Sub LerJpeg(ByVal fs As FileStream, ByVal D As IMGDESC)
        ' Scanning starts after the two-byte start-of-image marker and stops near the end of the
        ' file.
        fs.Seek(2, SeekOrigin.Begin)
        Dim buf(1) As Byte
        While (fs.Position < fs.Length - 4)
            If (fs.Read(buf, 0, 1) < 1) Then : Exit While : End If
            ' Bytes that are not 0xFF are skipped one at a time until a marker prefix is found.
            If (buf(0) <> &HFF) Then : Continue While : End If
            ' Repeated 0xFF fill bytes are consumed until the marker code byte appears.
            Do
                If (fs.Read(buf, 1, 1) < 1) Then : Exit Do : End If
            Loop While (buf(1) = &HFF)
            Dim marca As Integer = buf(1), semTamanho As Boolean
            Select Case marca
                ' Stand-alone markers, like the restart markers tested next, carry no length and
                ' are skipped without reading one.
                Case &H0, &H1 : semTamanho = True
                Case Else : semTamanho = (marca = &HD8)
            End Select
            If (semTamanho) Then : Continue While : End If
            If (marca >= &HD0) AndAlso (marca <= &HD7) Then : Continue While : End If
            ' End-of-image or start-of-scan ends the search, since the frame header must come
            ' before scan data.
            If (marca = &HD9) OrElse (marca = &HDA) Then : Exit While : End If
            Dim tamBuf(1) As Byte
            If (fs.Read(tamBuf, 0, 2) < 2) Then : Exit While : End If
            ' The big-endian length includes its own two bytes, which is why segments are skipped
            ' by tam - 2.
            Dim tam As Integer = (CInt(tamBuf(0)) << 8) Or tamBuf(1)
            If (tam < 2) Then : Exit While : End If
            ' Frame headers are C0..CF except C4, C8 and CC. Their first 6 bytes are precision,
            ' height, width (both big-endian) and component count. Example: 08 0F A0 17 70 03
            ' gives 8 bits, height 4000, width 6000 and 3 bands.
            If (marca >= &HC0) AndAlso (marca <= &HCF) AndAlso (marca <> &HC4) AndAlso (marca <> &HC8) AndAlso (marca <> &HCC) Then
                Dim sof(5) As Byte
                If (fs.Read(sof, 0, 6) < 6) Then : Exit While : End If
                D.Bits = sof(0)
                D.Alt = (CInt(sof(1)) << 8) Or sof(2)
                D.Larg = (CInt(sof(3)) << 8) Or sof(4)
                D.Bandas = sof(5)
                ' Three or more components count as RGB (photometric 2), so a 4-component JPEG is
                ' also reported as RGB.
                If (D.Bandas >= 3) Then : D.Photo = 2 : Else : D.Photo = 1 : End If
                D.OK = True
                Return
            End If
            fs.Seek(tam - 2L, SeekOrigin.Current)
        End While
        D.Msg = "JPEG sem cabecalho de imagem legivel."
    End Sub

    ' PNG - o primeiro chunk e o IHDR.
    Private Sub LerPng(ByVal fs As FileStream, ByVal D As IMGDESC)
        ' The 8-byte signature plus the 4-byte chunk length and 4-byte chunk type put the IHDR
        ' data at byte 16. Width and height are big-endian, followed by bit depth and color type.
        fs.Seek(16, SeekOrigin.Begin)
        Dim b(12) As Byte
        If (fs.Read(b, 0, 13) < 13) Then : D.Msg = "PNG truncado." : Return : End If
        D.Larg = CInt((CLng(b(0)) << 24) Or (CLng(b(1)) << 16) Or (CLng(b(2)) << 8) Or b(3))
        D.Alt = CInt((CLng(b(4)) << 24) Or (CLng(b(5)) << 16) Or (CLng(b(6)) << 8) Or b(7))
        D.Bits = b(8)
        ' PNG color types map to TIFF-style values: 0 gray, 2 RGB, 3 palette, 4 gray with alpha (2
        ' bands) and 6 RGB with alpha (4 bands). Any other value is treated as RGB.
        Select Case b(9)
            Case 0 : D.Bandas = 1 : D.Photo = 1
            Case 2 : D.Bandas = 3 : D.Photo = 2
            Case 3 : D.Bandas = 1 : D.Photo = 3
            Case 4 : D.Bandas = 2 : D.Photo = 1
            Case 6 : D.Bandas = 4 : D.Photo = 2
            Case Else : D.Bandas = 3 : D.Photo = 2
        End Select
        D.OK = (D.Larg > 0) AndAlso (D.Alt > 0)
    End Sub

    ''' <summary>
    ''' Example: bytes 2A 00 give 42 when little-endian and 10752 when big-endian.
    ''' </summary>
    Private Function U16(ByVal b() As Byte, ByVal p As Integer, ByVal LE As Boolean) As Integer
        If (LE) Then : Return (CInt(b(p + 1)) << 8) Or b(p) : End If
        Return (CInt(b(p)) << 8) Or b(p + 1)
    End Function

    Private Function U32(ByVal b() As Byte, ByVal p As Integer, ByVal LE As Boolean) As Long
        If (LE) Then : Return (CLng(b(p + 3)) << 24) Or (CLng(b(p + 2)) << 16) Or (CLng(b(p + 1)) << 8) Or b(p) : End If
        Return (CLng(b(p)) << 24) Or (CLng(b(p + 1)) << 16) Or (CLng(b(p + 2)) << 8) Or b(p + 3)
    End Function

    ''' <summary>
    ''' Assembles eight bytes from most to least significant; a value with its top bit set comes out
    ''' negative.
    ''' </summary>
    Private Function U64(ByVal b() As Byte, ByVal p As Integer, ByVal LE As Boolean) As Long
        Dim v As Long = 0, i As Integer
        If (LE) Then
            For i = 7 To 0 Step -1 : v = (v << 8) Or b(p + i) : Next
        Else
            For i = 0 To 7 : v = (v << 8) Or b(p + i) : Next
        End If
        Return v
    End Function

    ''' <summary>
    ''' The bytes are reversed when the file's byte order differs from the machine's, then read as
    ''' an IEEE double.
    ''' </summary>
    Private Function LerDouble(ByVal b() As Byte, ByVal p As Integer, ByVal LE As Boolean) As Double
        Dim q(7) As Byte, i As Integer
        If (LE = BitConverter.IsLittleEndian) Then
            For i = 0 To 7 : q(i) = b(p + i) : Next
        Else
            For i = 0 To 7 : q(i) = b(p + 7 - i) : Next
        End If
        Return BitConverter.ToDouble(q, 0)
    End Function

    '----------------------------------------------------------------------------------------------------
    ' Decodificacao do TIFF (strips ou tiles; sem compressao, LZW, JPEG, DEFLATE ou PACKBITS),
    ' ja reduzida pelo fator, em RGB de 24 bits.
    '----------------------------------------------------------------------------------------------------
    Private Function DecodificarTiff(ByVal arq As String, ByVal D As IMGDESC, ByVal fator As Integer) As System.Drawing.Bitmap
        ' Decodes the whole TIFF into a zeroed BGR buffer already reduced by the factor, then
        ' copies it into a 24-bit Bitmap. Anything not decoded stays black.
        If (D.Planar = 2) Then : Throw New Exception("TIFF com bandas em planos separados nao suportado.") : End If
        If (D.SampleFmt = 3) Then : Throw New Exception("TIFF de ponto flutuante nao e imagem visual.") : End If

        ' JPEG antigo (compressao 6): deixa o Windows decodificar.
        If (D.Compr = 6) Then : Return DecodificarGDI(arq, fator) : End If

        ' Old-style JPEG (6) has already gone to GDI+. The own decoder accepts none, LZW, JPEG,
        ' both DEFLATE codes and PackBits.
        Select Case D.Compr
            Case 1, 5, 7, 8, 32946, 32773
            Case Else
                Throw New Exception("Compressao " & D.ComprNome & " nao suportada na conversao.")
        End Select

        ' For internal JPEG, blocks come back as 8-bit RGB whatever the file declares, so a
        ' descriptor describing that layout is used for unpacking.
        Dim ds As IMGDESC = D
        If (D.Compr = 7) Then : ds = DescritorJpeg(D) : End If

        If (fator < 1) Then : fator = 1 : End If
        ' The reduced size rounds up: 1001 x 751 with factor 2 gives 501 x 376, because row and
        ' column 1000 and row 750 are sampled.
        Dim dw As Integer = (D.Larg + fator - 1) \ fator, dh As Integer = (D.Alt + fator - 1) \ fator
        If (dw < 1) Then : dw = 1 : End If
        If (dh < 1) Then : dh = 1 : End If
        ' Rows are padded to a multiple of 4 bytes, as in GDI+ 24-bit bitmaps: width 501 gives
        ' 1503 bytes, padded to 1504.
        Dim stride As Integer = ((dw * 3 + 3) \ 4) * 4
        ' The reduced buffer is capped at 1,500,000,000 bytes before it is allocated.
        If (CLng(stride) * CLng(dh) > 1500000000L) Then
            Throw New Exception("Imagem reduzida ainda grande demais para a memoria disponivel.")
        End If
        Dim plan(stride * dh - 1) As Byte
        Dim es As FileStream = Nothing
        Try
            es = New FileStream(arq, FileMode.Open, FileAccess.Read, FileShare.Read, 65536)
            ' Tiles are used when tile width, tile height and tile offsets are all present;
            ' otherwise strips are used.
            If (D.TileLarg > 0) AndAlso (D.TileAlt > 0) AndAlso (D.TileOff IsNot Nothing) Then
                LerPorTiles(es, ds, fator, dw, dh, stride, plan)
            Else
                LerPorStrips(es, ds, fator, dw, dh, stride, plan)
            End If
        Finally
            If Not (es Is Nothing) Then : es.Close() : End If
        End Try

        Dim bmp As New System.Drawing.Bitmap(dw, dh, PixelFormat.Format24bppRgb)
        Dim bd As BitmapData = bmp.LockBits(New System.Drawing.Rectangle(0, 0, dw, dh), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)
        Try
            ' When the bitmap's stride equals the buffer's stride, one copy is enough; otherwise
            ' each row is copied separately, only its dw * 3 pixel bytes.
            If (bd.Stride = stride) Then
                Marshal.Copy(plan, 0, bd.Scan0, plan.Length)
            Else
                Dim r As Integer
                For r = 0 To dh - 1
                    Marshal.Copy(plan, r * stride, New IntPtr(bd.Scan0.ToInt64() + (CLng(r) * bd.Stride)), dw * 3)
                Next
            End If
        Finally
            bmp.UnlockBits(bd)
        End Try
        Return bmp
    End Function

    Private Sub LerPorStrips(ByVal fs As FileStream, ByVal D As IMGDESC, ByVal fator As Integer,
                             ByVal dw As Integer, ByVal dh As Integer, ByVal stride As Integer, ByRef dest() As Byte)
        ' Each strip holds RowsPerStrip rows (the last may be shorter). It is read, decompressed
        ' and predictor-undone, then its rows at multiples of the factor are sampled into the
        ' output.
        If (D.StripOff Is Nothing) Then : Throw New Exception("TIFF sem tabela de strips.") : End If
        Dim lps As Integer = D.RowsPerStrip
        If (lps <= 0) Then : lps = D.Alt : End If
        Dim nStrips As Integer = D.StripOff.Length, tbl As Integer = BytesPorLinha(D.Larg, D.Bits, D.Bandas)
        Dim st As Integer
        For st = 0 To nStrips - 1
            ' Progress is the share of strips visited, from 0 up to just under 100.
            Progresso(CInt((st * 100L) \ nStrips), Nothing)
            Dim y0 As Integer = st * lps
            If (y0 >= D.Alt) Then : Exit For : End If
            Dim nLinhas As Integer = lps
            If (y0 + nLinhas > D.Alt) Then : nLinhas = D.Alt - y0 : End If
            Dim temLinha As Boolean = False, i As Integer
            ' A strip with no row at a multiple of the factor is never read. Example: with 16 rows
            ' per strip and factor 32, strip 1 (rows 16 to 31) is skipped.
            For i = y0 To y0 + nLinhas - 1
                If (i Mod fator = 0) Then : temLinha = True : Exit For : End If
            Next
            If Not (temLinha) Then : Continue For : End If
            Dim tm As Long = 0
            ' A missing or zero byte count skips the strip, leaving those output rows black.
            If (D.StripCnt IsNot Nothing) AndAlso (st < D.StripCnt.Length) Then : tm = D.StripCnt(st) : End If
            If (tm <= 0) Then : Continue For : End If
            ' One decompressed strip is limited to 268,435,456 bytes (256 MiB).
            If (CLng(tbl) * nLinhas > 268435456L) Then : Throw New Exception("Bloco interno da imagem grande demais.") : End If
            Dim bloc() As Byte = LerBloco(fs, D.StripOff(st), tm)
            ' The expected size is one row's bytes times the strip's rows; the decompressors pad
            ' or cut their output to that length.
            Dim dado() As Byte = Descomprimir(bloc, bloc.Length, tbl * nLinhas, D, D.Larg, nLinhas)
            AplicarPredictor(dado, D, tbl, nLinhas)
            Dim L As Integer
            For L = 0 To nLinhas - 1
                Dim y As Integer = y0 + L
                If (y Mod fator) <> 0 Then : Continue For : End If
                ' Output row = source row / factor; for example, row 96 with factor 4 lands in
                ' output row 24.
                Dim ydest As Integer = y \ fator
                If (ydest >= dh) Then : Continue For : End If
                EscreverLinha(dado, L * tbl, D, fator, dw, dest, ydest * stride)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Tiles are numbered row by row across the grid (nc columns by nl rows). Each tile is unpacked
    ''' at its full tile width, and only rows and columns at multiples of the factor are written, at
    ''' column x / factor.
    ''' </summary>
    Private Sub LerPorTiles(ByVal fs As FileStream, ByVal D As IMGDESC, ByVal fator As Integer,
                            ByVal dw As Integer, ByVal dh As Integer, ByVal stride As Integer, ByRef dest() As Byte)
        Dim TB As Integer = D.TileLarg, TA As Integer = D.TileAlt,
            nc As Integer = (D.Larg + TB - 1) \ TB, nl As Integer = (D.Alt + TA - 1) \ TA,
            tbl As Integer = BytesPorLinha(TB, D.Bits, D.Bandas)
        Dim linT As Integer, colT As Integer
        For linT = 0 To nl - 1
            Progresso(CInt((linT * 100L) \ nl), Nothing)
            For colT = 0 To nc - 1
                ' Example: with 3 tile columns, the tile in grid row 2, column 1 has index 2 * 3 +
                ' 1 = 7.
                Dim idx As Integer = linT * nc + colT
                If (D.TileOff Is Nothing) OrElse (idx >= D.TileOff.Length) Then : Continue For : End If
                Dim tam As Long = 0
                If (D.TileCnt IsNot Nothing) AndAlso (idx < D.TileCnt.Length) Then : tam = D.TileCnt(idx) : End If
                If (tam <= 0) Then : Continue For : End If
                Dim vx As Integer = colT * TB
                Dim vy As Integer = linT * TA
                ' Tiles with no sampled row or no sampled column are never read or decompressed.
                If Not (FaixaTemGrade(vy, TA, D.Alt, fator)) Then : Continue For : End If
                If Not (FaixaTemGrade(vx, TB, D.Larg, fator)) Then : Continue For : End If
                ' Tiles on the bottom edge are unpacked with only the rows that lie inside the
                ' image height.
                Dim linhasTile As Integer = Math.Min(TA, D.Alt - vy)
                If (CLng(tbl) * linhasTile > 268435456L) Then : Throw New Exception("Bloco interno da imagem grande demais.") : End If
                Dim bloc() As Byte = LerBloco(fs, D.TileOff(idx), tam)
                Dim dado() As Byte = Descomprimir(bloc, bloc.Length, tbl * linhasTile, D, TB, linhasTile)
                AplicarPredictor(dado, D, tbl, linhasTile)
                Dim linI As Integer
                For linI = 0 To linhasTile - 1
                    Dim linha As Integer = vy + linI
                    If (linha >= D.Alt) Then : Exit For : End If
                    If (linha Mod fator) <> 0 Then : Continue For : End If
                    Dim ydest As Integer = linha \ fator
                    If (ydest >= dh) Then : Continue For : End If
                    EscreverLinhaTile(dado, linI * tbl, D, fator, vx, TB, dw, dest, ydest * stride)
                Next
            Next
        Next
    End Sub

    ' Diz se a faixa [ini, ini+tam) tem alguma posicao multipla do fator.
    Private Function FaixaTemGrade(ByVal ini As Integer, ByVal tam As Integer, ByVal limite As Integer, ByVal fator As Integer) As Boolean
        ' Example: range 256..511 with factor 3 contains 258, so the result is True; range 16..31
        ' with factor 32 has no multiple, so it is False. The range is cut at limite - 1 first.
        Dim fim As Integer = ini + tam - 1
        If (fim >= limite) Then : fim = limite - 1 : End If
        Dim i As Integer
        For i = ini To fim
            If (i Mod fator = 0) Then : Return True : End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Bits are rounded up to whole bytes per row: width 1001 at 1 bit and 1 band takes 126 bytes.
    ''' </summary>
    Private Function BytesPorLinha(ByVal larg As Integer, ByVal bits As Integer, ByVal bandas As Integer) As Integer
        Dim t As Long = CLng(larg) * CLng(bits) * bandas
        Return CInt((t + 7) \ 8)
    End Function

    ''' <summary>
    ''' Reads at most 256 MiB and never past the end of the file; an offset at or beyond the end
    ''' gives an empty array.
    ''' </summary>
    Private Function LerBloco(ByVal fs As FileStream, ByVal off As Long, ByVal tam As Long) As Byte()
        If (tam > 268435456) Then : Throw New Exception("Bloco interno da imagem grande demais.") : End If
        Dim disp As Long = fs.Length - off
        If (tam > disp) Then : tam = Math.Max(0L, disp) : End If
        Dim b(CInt(tam) - 1) As Byte
        fs.Seek(off, SeekOrigin.Begin)
        Dim l As Integer = 0
        While (l < b.Length)
            Dim lt As Integer = fs.Read(b, l, b.Length - l)
            If (lt <= 0) Then : Exit While : End If
            l += lt
        End While
        Return b
    End Function

    ''' <summary>
    ''' Uncompressed data is returned as is when its size matches, otherwise copied into a
    ''' zero-padded or truncated array. JPEG blocks ignore the expected size and use the block width
    ''' and height.
    ''' </summary>
    Private Function Descomprimir(ByVal src() As Byte, ByVal srcLen As Integer, ByVal esperado As Integer,
                                  ByVal D As IMGDESC, ByVal blocoL As Integer, ByVal blocoA As Integer) As Byte()
        Select Case D.Compr
            Case 1
                If (src.Length = esperado) Then
                    Return src
                Else
                    Dim c(esperado - 1) As Byte, f As Integer = Math.Min(src.Length, esperado)
                    Array.Copy(src, 0, c, 0, f)
                    Return c
                End If
            Case 5 : Return LzwTiff(src, srcLen, esperado)
            Case 7 : Return JpegBloco(src, srcLen, D.JpegTab, blocoL, blocoA)
            Case 8, 32946 : Return Inflar(src, srcLen, esperado)
            Case 32773 : Return PackBits(src, srcLen, esperado)
            Case Else : Throw New Exception("Compressao " & D.ComprNome & " nao suportada.")
        End Select
    End Function

    ' Descritor usado para os blocos JPEG do TIFF: sempre RGB de 8 bits, sem predictor.
    Private Function DescritorJpeg(ByVal D As IMGDESC) As IMGDESC
        ' Copy of D with the pixel layout fixed to 8-bit, 3-band RGB, no predictor and no palette,
        ' to match what JpegBloco returns. The offset and count arrays are shared and not copied.
        Dim N As IMGDESC = New IMGDESC()
        N.OK = D.OK
        N.Formato = D.Formato
        N.BigTiff = D.BigTiff
        N.LE = D.LE
        N.Larg = D.Larg
        N.Alt = D.Alt
        N.Compr = D.Compr
        N.ComprNome = D.ComprNome
        N.Planar = D.Planar
        N.SampleFmt = D.SampleFmt
        N.RowsPerStrip = D.RowsPerStrip
        N.StripOff = D.StripOff
        N.StripCnt = D.StripCnt
        N.TileLarg = D.TileLarg
        N.TileAlt = D.TileAlt
        N.TileOff = D.TileOff
        N.TileCnt = D.TileCnt
        N.JpegTab = D.JpegTab
        N.PSX = D.PSX
        N.PSY = D.PSY
        N.OX = D.OX
        N.OY = D.OY
        N.TemGeo = D.TemGeo
        N.Bytes = D.Bytes
        N.Bits = 8
        N.Bandas = 3
        N.Photo = 2
        N.Predictor = 1
        N.Paleta = Nothing
        Return N
    End Function

    '----------------------------------------------------------------------------------------------------
    ' Bloco codificado como JPEG dentro do TIFF (compressao 7): junta as tabelas compartilhadas
    ' e devolve o bloco em RGB.
    '----------------------------------------------------------------------------------------------------
    Private Function JpegBloco(ByVal src() As Byte, ByVal srcLen As Integer, ByVal tabelas() As Byte,
                               ByVal larg As Integer, ByVal alt As Integer) As Byte()
        ' When shared tables exist and the block starts with a start-of-image marker, the tables
        ' (without their trailing end-of-image marker) are joined with the block minus its first
        ' two bytes into one stream. Otherwise the block is decoded alone.
        Dim blob() As Byte
        If (tabelas IsNot Nothing) AndAlso (tabelas.Length > 4) AndAlso (srcLen > 2) AndAlso
           (src(0) = &HFF) AndAlso (src(1) = &HD8) Then
            Dim tamT As Integer = tabelas.Length
            ' Removing the tables' final FF D9 keeps the joined stream from ending before the
            ' block's own data.
            If (tamT >= 2) AndAlso (tabelas(tamT - 2) = &HFF) AndAlso (tabelas(tamT - 1) = &HD9) Then : tamT -= 2 : End If
            Dim total As Integer = tamT + (srcLen - 2)
            ReDim blob(total - 1)
            Array.Copy(tabelas, 0, blob, 0, tamT)
            Array.Copy(src, 2, blob, tamT, srcLen - 2)
        Else
            ReDim blob(srcLen - 1)
            Array.Copy(src, 0, blob, 0, srcLen)
        End If

        ' The result is larg * alt RGB bytes. Parts the decoded image does not cover stay zero.
        Dim linhaBytes As Integer = larg * 3
        Dim dado(linhaBytes * alt - 1) As Byte
        Dim ms As MemoryStream = Nothing, bJ As System.Drawing.Bitmap = Nothing, bBMP As System.Drawing.Bitmap = Nothing
        Try
            ms = New MemoryStream(blob)
            bJ = New System.Drawing.Bitmap(ms)
            ' Redrawing into a 24-bit bitmap gives a fixed 3-byte pixel layout whatever format
            ' GDI+ decoded, gray or color.
            bBMP = New System.Drawing.Bitmap(bJ.Width, bJ.Height, PixelFormat.Format24bppRgb)
            Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bBMP)
            Try
                gr.DrawImageUnscaled(bJ, 0, 0)
            Finally
                gr.Dispose()
            End Try
            Dim bd As BitmapData = bBMP.LockBits(New System.Drawing.Rectangle(0, 0, bBMP.Width, bBMP.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Try
                Dim linha(bd.Stride - 1) As Byte
                Dim lim As Integer = Math.Min(alt, bBMP.Height), limx As Integer = Math.Min(larg, bBMP.Width)
                Dim y As Integer
                For y = 0 To lim - 1
                    Marshal.Copy(New IntPtr(bd.Scan0.ToInt64() + (CLng(y) * bd.Stride)), linha, 0, bd.Stride)
                    Dim dp As Integer = y * linhaBytes
                    Dim x As Integer
                    For x = 0 To limx - 1
                        ' A 24-bit GDI+ row stores pixels as blue, green, red, so the order is
                        ' reversed here to return RGB.
                        dado(dp) = linha(x * 3 + 2)
                        dado(dp + 1) = linha(x * 3 + 1)
                        dado(dp + 2) = linha(x * 3)
                        dp += 3
                    Next
                Next
            Finally
                bBMP.UnlockBits(bd)
            End Try
        Catch objException As Exception
            ' Any decode failure is rethrown with a message naming the internal JPEG of the TIFF.
            Throw New Exception("Falha ao decodificar o JPEG interno do TIFF: " & objException.Message)
        Finally
            If Not (bBMP Is Nothing) Then : bBMP.Dispose() : End If
            If Not (bJ Is Nothing) Then : bJ.Dispose() : End If
            If Not (ms Is Nothing) Then : ms.Close() : End If
        End Try
        Return dado
    End Function

    '----------------------------------------------------------------------------------------------------
    ' Compressao LZW do TIFF (codigo 256 = CLEAR, 257 = EOI) - decodificacao
    '----------------------------------------------------------------------------------------------------
    Private Function LzwTiff(ByVal src() As Byte, ByVal srcLen As Integer, ByVal esperado As Integer) As Byte()
        ' Dictionary entries are stored as a prefix code, a last byte, a first byte and a length,
        ' so each string is rebuilt backwards from its end. Codes 0..255 are single bytes, 256 and
        ' 257 are reserved, and new entries start at 258. The output has a fixed size and decoding
        ' stops when it would overflow.
        Dim pdest(esperado - 1) As Byte
        Dim dp As Integer = 0
        Dim pref(4095) As Integer
        Dim pval(4095) As Byte
        Dim firs(4095) As Byte
        Dim llen(4095) As Integer
        Dim ini As Integer = 0
        Do
            pref(ini) = -1 : pval(ini) = CByte(ini) : firs(ini) = CByte(ini) : llen(ini) = 1
            ini += 1
        Loop While (ini <= 255)
        Dim tamCod As Integer = 258
        Dim vent As Long = 0
        Dim vser As Integer = 9
        Dim ult As Integer = -1
        Dim calcSrc As Long = srcLen * 8L
        Dim escCap As Integer = pdest.Length
        ' Codes are read most significant bit first and may span three bytes. Example: at bit 13
        ' with 9-bit codes, bytes 1 to 3 are joined, shifted right by 24 - 5 - 9 = 10 and masked
        ' with 511.
        Do While (vent + vser) <= calcSrc
            Dim bit As Integer = CInt(vent >> 3), shift As Integer = CInt(vent And 7)
            Dim chave As Integer = CInt(src(bit)) << 16
            If (bit + 1) < srcLen Then : chave = chave Or (CInt(src(bit + 1)) << 8) : End If
            If (bit + 2) < srcLen Then : chave = chave Or src(bit + 2) : End If
            Dim cod As Integer = (chave >> (24 - shift - vser)) And ((1 << vser) - 1)
            vent += vser
            If (cod = 257) Then : Exit Do : End If
            ' Clear resets the next free code to 258 and the width to 9 bits, and forgets the
            ' previous code so no entry is added next.
            If (cod = 256) Then
                tamCod = 258 : vser = 9 : ult = -1
            Else
                Dim len As Integer, kk As Byte
                ' A code not yet in the dictionary is the previous string plus its own first byte;
                ' without a previous code the stream cannot be decoded and decoding stops.
                Dim noDicionario As Boolean = (cod < tamCod)
                If (noDicionario) Then
                    len = llen(cod) : kk = firs(cod)
                ElseIf (ult >= 0) Then
                    len = llen(ult) + 1 : kk = firs(ult)
                Else
                    Exit Do
                End If
                ' Decoding stops when a string would not fit in the output.
                If (len <= 0) OrElse ((dp + len) > escCap) Then : Exit Do : End If
                Dim rpos As Integer = dp + len - 1, cw As Integer
                If (noDicionario) Then
                    cw = cod
                Else
                    pdest(rpos) = firs(ult) : rpos -= 1 : cw = ult
                End If
                While (cw >= 0)
                    pdest(rpos) = pval(cw) : rpos -= 1 : cw = pref(cw)
                End While
                dp += len
                ' The new entry is the previous string plus the first byte of the current string;
                ' the dictionary stops growing at 4096 entries.
                If (ult >= 0) AndAlso (tamCod < 4096) Then
                    pref(tamCod) = ult : pval(tamCod) = kk : firs(tamCod) = firs(ult) : llen(tamCod) = llen(ult) + 1 : tamCod += 1
                End If
                ult = cod
                ' Widths grow one code earlier than the table size would require (9 to 10 bits at
                ' 511, 10 to 11 at 1023, 11 to 12 at 2047), matching TIFF LZW.
                If (tamCod >= 2047) AndAlso (vser = 11) Then
                    vser = 12
                ElseIf (tamCod >= 1023) AndAlso (vser = 10) Then
                    vser = 11
                ElseIf (tamCod >= 511) AndAlso (vser = 9) Then
                    vser = 10
                End If
            End If
        Loop
        Return pdest
    End Function

    '----------------------------------------------------------------------------------------------------
    ' DEFLATE do TIFF (com ou sem cabecalho zlib)
    '----------------------------------------------------------------------------------------------------
    Private Function Inflar(ByVal src() As Byte, ByVal srcLen As Integer, ByVal esperado As Integer) As Byte()
        ' DeflateStream reads raw deflate data, so a zlib header is detected and skipped. The
        ' output has a fixed size and stays zero-filled where the data runs out.
        Dim pula As Integer = 0
        Dim pdest() As Byte
        Dim ms As MemoryStream, ds As DeflateStream
        If (srcLen >= 2) Then
            Dim b1 As Integer = src(0), b2 As Integer = src(1)
            ' A zlib header has method 8 in the low nibble of the first byte, and the two bytes
            ' read as a 16-bit number are divisible by 31. Example: 78 9C gives 30876 = 31 * 996.
            If ((b1 And &HF) = 8) AndAlso (((b1 * 256) + b2) Mod 31 = 0) Then : pula = 2 : End If
        End If
        ReDim pdest(esperado - 1)
        ms = Nothing
        ds = Nothing
        Try
            ms = New MemoryStream(src, pula, srcLen - pula)
            ds = New DeflateStream(ms, CompressionMode.Decompress)
            Dim tot As Integer = 0
            While (tot < pdest.Length)
                Dim lt As Integer = ds.Read(pdest, tot, pdest.Length - tot)
                If (lt <= 0) Then : Exit While : End If
                tot += lt
            End While
        Finally
            If Not (ds Is Nothing) Then : ds.Close() : End If
            If Not (ms Is Nothing) Then : ms.Close() : End If
        End Try
        Return pdest
    End Function

    ''' <summary>
    ''' A signed count byte n from 0 to 127 copies the next n + 1 bytes; from -1 to -127 it repeats
    ''' the next byte 1 - n times; -128 is skipped. Example: FE AA gives AA AA AA. Both runs are cut
    ''' at the end of the input or of the output.
    ''' </summary>
    Private Function PackBits(ByVal src() As Byte, ByVal srcLen As Integer, ByVal esperado As Integer) As Byte()
        Dim pdest(esperado - 1) As Byte
        Dim p As Integer = 0, d As Integer = 0
        While (p < srcLen) AndAlso (d < esperado)
            Dim n As Integer = src(p)
            p += 1
            If (n > 127) Then : n -= 256 : End If
            If (n >= 0) Then
                Dim t As Integer = n + 1
                If (p + t > srcLen) Then : t = srcLen - p : End If
                If (d + t > esperado) Then : t = esperado - d : End If
                If (t <= 0) Then : Exit While : End If
                Array.Copy(src, p, pdest, d, t)
                p += t : d += t
            ElseIf (n <> -128) Then
                If (p >= srcLen) Then : Exit While : End If
                Dim b As Byte = src(p)
                p += 1
                Dim t As Integer = (-n) + 1
                If (d + t > esperado) Then : t = esperado - d : End If
                Dim i As Integer
                For i = 0 To t - 1 : pdest(d + i) = b : Next
                d += t
            End If
        End While
        Return pdest
    End Function

    ' Predictor 2 (diferencas horizontais), para 8 e 16 bits.
    Private Sub AplicarPredictor(ByRef buf() As Byte, ByVal D As IMGDESC, ByVal bytesLinha As Integer, ByVal linhas As Integer)
        ' Undoes horizontal differencing: each sample adds the same band of the previous pixel,
        ' cmb bytes earlier, row by row. Example 8-bit RGB row 10,20,30,1,1,1 becomes
        ' 10,20,30,11,21,31. Other bit depths are left unchanged.
        If (D.Predictor <> 2) Then : Return : End If
        Dim cmb As Integer
        If (D.Bits = 8) Then
            cmb = D.Bandas
            Dim r As Integer
            For r = 0 To linhas - 1
                Dim base As Integer = r * bytesLinha
                If (base + bytesLinha > buf.Length) Then : Exit For : End If
                Dim i As Integer
                For i = cmb To bytesLinha - 1
                    buf(base + i) = CByte((CInt(buf(base + i)) + buf(base + i - cmb)) And 255)
                Next
            Next
        ElseIf (D.Bits = 16) Then
            cmb = D.Bandas * 2
            ' The 16-bit samples are rebuilt in the file's byte order, summed with wraparound at
            ' 65536, and written back in that same order.
            Dim hi As Integer = If(D.LE, 1, 0), lo As Integer = 1 - hi
            Dim r As Integer
            For r = 0 To linhas - 1
                Dim base As Integer = r * bytesLinha
                If (base + bytesLinha > buf.Length) Then : Exit For : End If
                Dim i As Integer
                For i = cmb To bytesLinha - 1 Step 2
                    Dim viant As Integer = (CInt(buf(base + i - cmb + hi)) << 8) Or buf(base + i - cmb + lo)
                    Dim atual As Integer = (CInt(buf(base + i + hi)) << 8) Or buf(base + i + lo)
                    Dim val As Integer = (atual + viant) And 65535
                    buf(base + i + lo) = CByte(val And 255)
                    buf(base + i + hi) = CByte((val >> 8) And 255)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Nearest-neighbour sampling: takes source columns 0, f, 2f and so on and places them in
    ''' consecutive output pixels until the width or the output row is used up.
    ''' </summary>
    Private Sub EscreverLinha(ByVal plano() As Byte, ByVal off As Integer, ByVal D As IMGDESC, ByVal fator As Integer,
                              ByVal dw As Integer, ByRef dest() As Byte, ByVal destOff As Integer)
        Dim x As Integer
        Dim xd As Integer = 0
        x = 0
        While (x < D.Larg) AndAlso (xd < dw)
            PixelRGB(plano, off, D, x, dest, destOff + xd * 3)
            x += fator
            xd += 1
        End While
    End Sub

    ''' <summary>
    ''' Starts at the first multiple of the factor inside the tile and places each sample at column
    ''' x / factor. Example: x0 256 with factor 3 starts at 258, which goes to output column 86.
    ''' </summary>
    Private Sub EscreverLinhaTile(ByVal plano() As Byte, ByVal off As Integer, ByVal D As IMGDESC, ByVal fator As Integer,
                                  ByVal x0 As Integer, ByVal tw As Integer, ByVal dw As Integer, ByRef dest() As Byte, ByVal destOff As Integer)
        Dim xi As Integer = x0
        If (xi Mod fator) <> 0 Then : xi += (fator - xi Mod fator) : End If
        Dim x As Integer = xi
        While (x < x0 + tw) AndAlso (x < D.Larg)
            Dim xd As Integer = x \ fator
            If (xd < dw) Then : PixelRGB(plano, off, D, x - x0, dest, destOff + xd * 3) : End If
            x += fator
        End While
    End Sub

    ' Converte um pixel do bloco decodificado para BGR de 24 bits.
    Private Sub PixelRGB(ByVal plano() As Byte, ByVal off As Integer, ByVal D As IMGDESC, ByVal x As Integer,
                         ByRef dest() As Byte, ByVal p As Integer)
        ' Writes one output pixel as blue, green, red. Any index past the source or destination
        ' buffer leaves the pixel as it was (black), and unsupported bit depths are skipped.
        If Not (p + 2 < dest.Length) Then : Return : End If
        Dim vr As Integer = 0, vg As Integer = 0, vb As Integer = 0
        Select Case D.Bits
            Case 8
                Dim pos8 As Integer = off + x * D.Bandas
                If Not (pos8 + D.Bandas - 1 < plano.Length) Then : Return : End If
                ' RGBA is flattened onto white. With ExtraSmp 1 (premultiplied alpha), the missing
                ' coverage is added; otherwise each channel is blended. Example: red 100 with
                ' alpha 128 gives (100 * 128 + 255 * 127) \ 255 = 177.
                If (D.Photo = 2) AndAlso (D.Bandas >= 3) Then
                    vr = plano(pos8) : vg = plano(pos8 + 1) : vb = plano(pos8 + 2)
                    If (D.Bandas >= 4) Then
                        Dim alfa As Integer = plano(pos8 + 3)
                        If (alfa < 255) Then
                            Dim falta As Integer = 255 - alfa
                            If (D.ExtraSmp = 1) Then
                                vr += falta : vg += falta : vb += falta
                            Else
                                vr = (vr * alfa + 255 * falta) \ 255
                                vg = (vg * alfa + 255 * falta) \ 255
                                vb = (vb * alfa + 255 * falta) \ 255
                            End If
                            If (vr > 255) Then : vr = 255 : End If
                            If (vg > 255) Then : vg = 255 : End If
                            If (vb > 255) Then : vb = 255 : End If
                        End If
                    End If
                ElseIf (D.Photo = 3) AndAlso (D.Paleta IsNot Nothing) Then
                    ' The TIFF palette stores all reds, then all greens, then all blues as 16-bit
                    ' values; >> 8 keeps the high byte. An index outside the palette gives black.
                    Dim ind As Integer = plano(pos8), ncor As Integer = D.Paleta.Length \ 3
                    If (ind < ncor) Then
                        vr = (D.Paleta(ind) >> 8) And 255
                        vg = (D.Paleta(ncor + ind) >> 8) And 255
                        vb = (D.Paleta(2 * ncor + ind) >> 8) And 255
                    End If
                Else
                    Dim cinza As Integer = plano(pos8)
                    If (D.Photo = 0) Then : cinza = 255 - cinza : End If
                    vr = cinza : vg = cinza : vb = cinza
                End If
            Case 16
                Dim pos16 As Integer = off + x * D.Bandas * 2
                If Not (pos16 + D.Bandas * 2 - 1 < plano.Length) Then : Return : End If
                ' 16-bit samples keep only their high byte, which sits at offset 1 in
                ' little-endian files and 0 in big-endian ones.
                Dim hb As Integer = If(D.LE, 1, 0)
                If (D.Photo = 2) AndAlso (D.Bandas >= 3) Then
                    vr = plano(pos16 + hb) : vg = plano(pos16 + 2 + hb) : vb = plano(pos16 + 4 + hb)
                Else
                    Dim cinza16 As Integer = plano(pos16 + hb)
                    If (D.Photo = 0) Then : cinza16 = 255 - cinza16 : End If
                    vr = cinza16 : vg = cinza16 : vb = cinza16
                End If
            Case 1
                Dim pos1 As Integer = off + (x >> 3)
                If Not (pos1 < plano.Length) Then : Return : End If
                ' One-bit pixels are packed most significant bit first. With photometric 0 a zero
                ' bit is white; otherwise it is black, unless a palette of at least two colors
                ' applies.
                Dim bitv As Integer = (CInt(plano(pos1)) >> (7 - (x And 7))) And 1
                Dim nivel As Integer
                If (D.Photo = 3) AndAlso (D.Paleta IsNot Nothing) AndAlso (D.Paleta.Length >= 6) Then
                    Dim ncor1 As Integer = D.Paleta.Length \ 3
                    If (bitv < ncor1) Then
                        vr = (D.Paleta(bitv) >> 8) And 255
                        vg = (D.Paleta(ncor1 + bitv) >> 8) And 255
                        vb = (D.Paleta(2 * ncor1 + bitv) >> 8) And 255
                        dest(p) = CByte(vb)
                        dest(p + 1) = CByte(vg)
                        dest(p + 2) = CByte(vr)
                        Return
                    End If
                End If
                If (D.Photo = 0) Then
                    If (bitv = 0) Then : nivel = 255 : Else : nivel = 0 : End If
                Else
                    If (bitv = 0) Then : nivel = 0 : Else : nivel = 255 : End If
                End If
                vr = nivel : vg = nivel : vb = nivel
            Case 4
                ' Nibble position counts from the row's byte offset, high nibble first. Gray
                ' levels scale 0..15 by 17, so 15 becomes 255.
                Dim nib As Integer = off * 2 + x * D.Bandas
                Dim pos4 As Integer = nib \ 2
                If Not (pos4 < plano.Length) Then : Return : End If
                Dim v4 As Integer
                If ((nib And 1) = 0) Then
                    v4 = (CInt(plano(pos4)) >> 4) And 15
                Else
                    v4 = plano(pos4) And 15
                End If
                If (D.Photo = 3) AndAlso (D.Paleta IsNot Nothing) Then
                    Dim ncor4 As Integer = D.Paleta.Length \ 3
                    If (v4 < ncor4) Then
                        vr = (D.Paleta(v4) >> 8) And 255
                        vg = (D.Paleta(ncor4 + v4) >> 8) And 255
                        vb = (D.Paleta(2 * ncor4 + v4) >> 8) And 255
                    End If
                Else
                    Dim cinza4 As Integer = v4 * 17
                    If (D.Photo = 0) Then : cinza4 = 255 - cinza4 : End If
                    vr = cinza4 : vg = cinza4 : vb = cinza4
                End If
            Case Else
                Return
        End Select
        dest(p) = CByte(vb And 255)
        dest(p + 1) = CByte(vg And 255)
        dest(p + 2) = CByte(vr And 255)
    End Sub

    ' Decodificacao pelo proprio Windows (GDI+), ja reduzida pelo fator.
    Private Function DecodificarGDI(ByVal arq As String, ByVal fator As Integer) As System.Drawing.Bitmap
        ' The reduced size truncates (1001 / 2 = 500), unlike the TIFF path, and the image is
        ' resampled bicubically instead of by taking single pixels. The caller owns and disposes
        ' the returned bitmap.
        Dim ori As System.Drawing.Bitmap = Nothing
        Dim res As System.Drawing.Bitmap = Nothing
        Try
            ori = New System.Drawing.Bitmap(arq)
            Dim gr As System.Drawing.Graphics
            If (fator <= 1) Then
                res = New System.Drawing.Bitmap(ori.Width, ori.Height, PixelFormat.Format24bppRgb)
            Else
                Dim nl As Integer = ori.Width \ fator
                Dim na As Integer = ori.Height \ fator
                If (nl < 1) Then : nl = 1 : End If
                If (na < 1) Then : na = 1 : End If
                res = New System.Drawing.Bitmap(nl, na, PixelFormat.Format24bppRgb)
            End If
            gr = System.Drawing.Graphics.FromImage(res)
            Try
                gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                gr.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
                gr.DrawImage(ori, 0, 0, res.Width, res.Height)
            Finally
                gr.Dispose()
            End Try
            Return res
        Catch objException As Exception
            If Not (res Is Nothing) Then : res.Dispose() : End If
            Throw New Exception("O Windows tambem nao conseguiu ler esta imagem: " & objException.Message)
        Finally
            If Not (ori Is Nothing) Then : ori.Dispose() : End If
        End Try
    End Function

    ''' <summary>
    ''' Uses the installed JPEG encoder with the quality parameter; if no encoder is found, it saves
    ''' with the default settings.
    ''' </summary>
    Private Sub GravarJpeg(ByVal bmp As System.Drawing.Bitmap, ByVal arq As String, ByVal qual As Integer)
        Dim cod As ImageCodecInfo = BuscarCodec("image/jpeg")
        If (cod Is Nothing) Then
            bmp.Save(arq, ImageFormat.Jpeg)
        Else
            Dim ep As New EncoderParameters(1)
            ep.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(qual))
            Try
                bmp.Save(arq, cod, ep)
            Finally
                ep.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the TIFF encoder for LZW compression; if no encoder is found, it saves with the default
    ''' TIFF settings.
    ''' </summary>
    Private Sub GravarTiffLzw(ByVal bmp As System.Drawing.Bitmap, ByVal arq As String)
        Dim cod As ImageCodecInfo = BuscarCodec("image/tiff")
        If (cod Is Nothing) Then
            bmp.Save(arq, ImageFormat.Tiff)
        Else
            Dim ep As New EncoderParameters(1)
            ep.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Compression, CLng(EncoderValue.CompressionLZW))
            Try
                bmp.Save(arq, cod, ep)
            Finally
                ep.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Compares MIME types without regard to case and returns the first match, or Nothing.
    ''' </summary>
    Private Function BuscarCodec(ByVal mime As String) As ImageCodecInfo
        Dim cods() As ImageCodecInfo = ImageCodecInfo.GetImageEncoders()
        Dim i As Integer
        For i = 0 To cods.Length - 1
            If (String.Compare(cods(i).MimeType, mime, True) = 0) Then : Return cods(i) : End If
        Next
        Return Nothing
    End Function

    ' World file do arquivo convertido: da georreferencia do TIFF ou de um world file ao lado do original.
    Private Sub GravarWorldFile(ByVal ori As String, ByVal des As String, ByVal fmt As String, ByVal D As IMGDESC, ByVal fator As Integer)
        ' Writes the six world-file lines: pixel width, two rotation terms always written as 0,
        ' negative pixel height, then X and Y of the centre of the upper-left pixel. Pixel sizes
        ' are multiplied by the factor, and an existing sidecar with the same name is replaced.
        Dim tx As Double, ty As Double, cx As Double, cy As Double
        Dim ext As String, arqw As String
        Dim sw As StreamWriter
        ' GeoTIFF origins are the outer corner, so the centre is half a new pixel inside. Example:
        ' PSX 0.5 with factor 4 gives tx 2 and cx = OX + 1.
        If (D.TemGeo) AndAlso (D.PSX > 0.0) AndAlso (D.PSY > 0.0) Then
            tx = D.PSX * fator
            ty = -D.PSY * fator
            cx = D.OX + tx / 2.0
            cy = D.OY + ty / 2.0
        Else
            ' Without GeoTIFF data, a sidecar world file of the original is used; if there is none
            ' or it cannot be read, no world file is written.
            Dim wf As String = AcharWorldFileOriginal(ori)
            If (wf Is Nothing) Then : Return : End If
            Dim k(5) As Double
            If Not (LerWorldFile(wf, k)) Then : Return : End If
            tx = k(0) * fator
            ty = k(3) * fator
            ' The sidecar gives the centre of the original pixel, so the centre moves by half the
            ' growth. Example: pixel 0.5 with factor 4 gives cx = k(4) + (2 - 0.5) / 2 = k(4) +
            ' 0.75.
            cx = k(4) + (tx - k(0)) / 2.0
            cy = k(5) + (ty - k(3)) / 2.0
        End If
        ' .jgw goes with JPG output and .tfw with TIF, next to the converted file.
        ext = ".jgw"
        If (UCase(fmt) = "TIF") Then : ext = ".tfw" : End If
        arqw = Path.ChangeExtension(des, ext)
        sw = Nothing
        Try
            sw = New StreamWriter(arqw, False)
            sw.WriteLine(Num(tx))
            sw.WriteLine(Num(0.0))
            sw.WriteLine(Num(0.0))
            sw.WriteLine(Num(ty))
            sw.WriteLine(Num(cx))
            sw.WriteLine(Num(cy))
        Finally
            If Not (sw Is Nothing) Then : sw.Close() : End If
        End Try
    End Sub

    ''' <summary>
    ''' Tries the sidecar extensions in this order and returns the first that exists next to the
    ''' original.
    ''' </summary>
    Private Function AcharWorldFileOriginal(ByVal ori As String) As String
        Dim exts() As String = New String() {".tfw", ".tifw", ".jgw", ".jpw", ".jpgw", ".pgw", ".pngw", ".gfw", ".wld"}
        Dim i As Integer
        For i = 0 To exts.Length - 1
            Dim cand As String = Path.ChangeExtension(ori, exts(i))
            If (File.Exists(cand)) Then : Return cand : End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Needs six lines that each parse as a number; a comma is read as the decimal point, so "0,5"
    ''' is 0.5. Any missing or invalid line returns False, and v may already be partly filled.
    ''' </summary>
    Private Function LerWorldFile(ByVal arq As String, ByRef v() As Double) As Boolean
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(arq)
            Dim i As Integer
            For i = 0 To 5
                Dim lin As String = sr.ReadLine()
                If (lin Is Nothing) Then : Return False : End If
                lin = lin.Trim().Replace(",", ".")
                Dim valor As Double
                If Not (Double.TryParse(lin, NumberStyles.Float, CultureInfo.InvariantCulture, valor)) Then : Return False : End If
                v(i) = valor
            Next
            Return True
        Catch
            Return False
        Finally
            If Not (sr Is Nothing) Then : sr.Close() : End If
        End Try
    End Function

    ''' <summary>
    ''' Invariant culture with up to 12 decimals and no thousands separator, so world files always
    ''' use a dot.
    ''' </summary>
    Private Function Num(ByVal d As Double) As String
        Return d.ToString("0.############", CultureInfo.InvariantCulture)
    End Function

    '----------------------------------------------------------------------------------------------------
    ' Descritor da imagem lida.
    '----------------------------------------------------------------------------------------------------
    Private Class IMGDESC
        ''' <summary>
        ''' Set only when the header was understood; the commands check it before using any other
        ''' field.
        ''' </summary>
        Public OK As Boolean = False
        ''' <summary>
        ''' "?" until a signature matches; the commands compare it against "TIFF", "BIGTIFF", "ECW",
        ''' "JP2" and "SID".
        ''' </summary>
        Public Formato As String = "?"
        Public BigTiff As Boolean = False
        ''' <summary>
        ''' Byte order for TIFF reads; the JPEG and PNG readers decode big-endian directly and do
        ''' not use it.
        ''' </summary>
        Public LE As Boolean = True
        Public Larg As Integer = 0
        Public Alt As Integer = 0
        Public Bits As Integer = 0
        Public Bandas As Integer = 0
        ''' <summary>
        ''' TIFF compression code; for non-TIFF files only JPEG sets it (7), and the others keep 1.
        ''' </summary>
        Public Compr As Integer = 1
        Public ComprNome As String = "NONE"
        ''' <summary>
        ''' -1 means no photometric tag was read; LerIfdTiff replaces it with 1 afterwards.
        ''' </summary>
        Public Photo As Integer = -1
        Public Planar As Integer = 1
        Public Predictor As Integer = 1
        Public SampleFmt As Integer = 1
        Public ExtraSmp As Integer = 0
        ''' <summary>
        ''' Rows per strip; 0 until read, then defaulted to the full height.
        ''' </summary>
        Public RowsPerStrip As Integer = 0
        ''' <summary>
        ''' Per-strip offsets and byte counts, parallel arrays indexed by strip number.
        ''' </summary>
        Public StripOff As Long() = Nothing
        Public StripCnt As Long() = Nothing
        Public TileLarg As Integer = 0
        Public TileAlt As Integer = 0
        ''' <summary>
        ''' Per-tile offsets and byte counts, indexed by tile in row order.
        ''' </summary>
        Public TileOff As Long() = Nothing
        Public TileCnt As Long() = Nothing
        ''' <summary>
        ''' Raw TIFF color map values: reds, then greens, then blues.
        ''' </summary>
        Public Paleta As Integer() = Nothing
        Public JpegTab As Byte() = Nothing
        ''' <summary>
        ''' Pixel sizes in map units, always stored as positive values.
        ''' </summary>
        Public PSX As Double = 0.0
        Public PSY As Double = 0.0
        ''' <summary>
        ''' World coordinates of the upper-left outer corner of the image.
        ''' </summary>
        Public OX As Double = 0.0
        Public OY As Double = 0.0
        ''' <summary>
        ''' True only after a tie point with six values or a full transformation matrix was read;
        ''' GravarWorldFile also needs both pixel sizes to be positive.
        ''' </summary>
        Public TemGeo As Boolean = False
        Public Epsg As Integer = 0
        ''' <summary>
        ''' File length in bytes, reported by FCIMGINFO.
        ''' </summary>
        Public Bytes As Long = 0
        Public Msg As String = ""
    End Class

End Class
