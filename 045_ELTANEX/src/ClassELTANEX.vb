' Exposes functions that Lisp code in the CAD host can call. One function rewrites a compact,
' single-line KML file into a readable copy, passing the text through three helpers in a fixed
' order. Others clear a zip from a folder, show two dialogs, query an elevation web service, or
' open web pages in the default browser. FCUTMGEO3 converts a coordinate pair by writing it to a
' text file, running an external batch file and reading the answer back. It first sets the
' class-level IDAT, which FXDATUM then turns into XDATUM, so these fields carry state between
' calls.
Option Compare Text
Option Explicit Off
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.BoundaryRepresentation

Partial Public Class ClassELTANEX
    Implements Teigha.Runtime.IExtensionApplication

    Dim ed As Bricscad.EditorInput.Editor
    ''' <summary>
    ''' RETCOD and IDAT are shared by FCUTMGEO3 and FXDATUM. IDAT is loaded from a Lisp argument
    ''' before FXDATUM reads it, and RETCOD ends as 1 on success or 0 after any failure.
    ''' </summary>
    Dim RETCOD As Integer, IDAT As Integer, IDAT1 As Integer, IDAT2 As Integer
    Dim IMEC As Integer, MC As Integer
    Dim LATGR As Double, LAT1GR As Double, LAT2GR As Double
    Dim LONGR As Double, LON1GR As Double, LON2GR As Double
    Dim ALT As Double, ALT1 As Double, ALT2 As Double
    Dim LATGMS As String, LAT1GMS As String, LAT2GMS As String
    Dim LONGMS As String, LON1GMS As String, LON2GMS As String
    Dim UTMN As Double, UTME As Double, GEON As Double, GEOE As Double
    Dim CM As Double, RTMN As Double, RTME As Double
    ''' <summary>
    ''' FXDATUM fills XDATUM, which becomes the batch file argument. XDRV is used as a raw path
    ''' prefix, so it must end with a separator.
    ''' </summary>
    Dim XDATUM As String, XDRV As String, ARQTXT As String
    ''' <summary>
    ''' FCUTMGEO3 fills these from the two tokens it reads back from the output file: the first
    ''' token into VVLON, the second into VVLAT.
    ''' </summary>
    Dim VVLON As String, VVLAT As String
    Dim VVUTMX As String, VVUTMY As String
    Dim LINHA As String, NS As String, EW As String
    Dim VVLATDEC As Double, VVLONDEC As Double
    Dim VVCM As Double, VVFE As Double
    Dim VVNS As String, VVEW As String
    Dim VVLATGMS1 As String, VVLATGMS2 As String
    Dim VVLONGMS1 As String, VVLONGMS2 As String
    Dim ASE2 As Double = 6378137.0
    Dim BSE2 As Double = 6356752.3142
    ''' <summary>
    ''' Field initializers run in declaration order, so ASE2 and BSE2 must stay above FSE2. Here
    ''' FSE2 = (6378137.0 - 6356752.3142) / 6378137.0, about 0.0033528. If it were moved above them,
    ''' it would compute 0/0 and become NaN.
    ''' </summary>
    Dim FSE2 As Double = (ASE2 - BSE2) / ASE2
    Dim ASE3 As Double = 6378137.0
    Dim BSE3 As Double = 6356752.31414
    Dim FSE3 As Double = (ASE3 - BSE3) / ASE3
    '
    Sub IExtensionApplication_Terminate() Implements IExtensionApplication.Terminate
    End Sub
    Sub IExtensionApplication_Initialize() Implements IExtensionApplication.Initialize
    End Sub
    '
    <LispFunction("VALNEROKMLFIX")>
    Public Function VALNEROKMLFIX(ByVal rbArgs As ResultBuffer) As Object
        ' The result is always a path string. It is empty when no argument can be read. It is the
        ' input path when the file is missing or unreadable, when its first line has no
        ' coordinates tag, or when rewriting fails. Otherwise it is the _FIX copy.
        Dim ARQKML As String = ""
        Dim ARQFIX As String = ""
        Dim PRIMLINHA As String = ""
        Try
            Dim ARGS() As TypedValue = rbArgs.AsArray()
            If ARGS Is Nothing OrElse ARGS.Length = 0 Then
                Return ""
            End If
            ' A Lisp argument whose Value is Nothing throws here, and the Catch turns that into an
            ' empty result.
            ARQKML = ARGS(0).Value.ToString().Trim()
        Catch
            Return ""
        End Try
        If ARQKML = "" OrElse Not System.IO.File.Exists(ARQKML) Then
            Return ARQKML
        End If
        Dim BASE As String = ""
        Dim EXT As String = System.IO.Path.GetExtension(ARQKML)
        ' For example, C:\A\lote.kml gives EXT .kml and BASE C:\A\lote, so ARQFIX is
        ' C:\A\lote_FIX.KML. A path with no extension keeps its full text as BASE.
        BASE = ARQKML.Substring(0, ARQKML.Length - EXT.Length)
        ARQFIX = BASE & "_FIX.KML"
        Try
            Using SR As New System.IO.StreamReader(ARQKML, System.Text.Encoding.UTF8)
                PRIMLINHA = SR.ReadLine()
            End Using
        Catch
            Return ARQKML
        End Try
        ' Only a file whose first line already holds a coordinates tag counts as the compact form.
        ' A file whose first line is only a header is returned unchanged.
        If PRIMLINHA Is Nothing OrElse PRIMLINHA.IndexOf("<coordinates>", StringComparison.OrdinalIgnoreCase) < 0 Then
            Return ARQKML
        End If
        ' An existing _FIX file is returned as is, so later edits to the source show up only after
        ' that file is deleted.
        If System.IO.File.Exists(ARQFIX) Then
            Return ARQFIX
        End If
        Try
            Dim TEXTO As String = ""
            Using SR As New System.IO.StreamReader(ARQKML, System.Text.Encoding.UTF8)
                TEXTO = SR.ReadToEnd()
            End Using
            ' Tag breaks come first, then each coordinate block becomes one tuple per line, then
            ' unnamed placemarks get a placeholder name.
            TEXTO = KmlInserirQuebras(TEXTO)
            TEXTO = KmlFormatarCoords(TEXTO)
            TEXTO = KmlFixarPlacemarks(TEXTO)
            ' Replace works on non-overlapping matches, so the loop must repeat. Five CRLFs become
            ' four, then three, then two.
            Do While TEXTO.Contains(vbCrLf & vbCrLf & vbCrLf)
                TEXTO = TEXTO.Replace(vbCrLf & vbCrLf & vbCrLf, vbCrLf & vbCrLf)
            Loop
            ' KmlInserirQuebras adds bare LFs, so runs of those are collapsed separately in the
            ' same way.
            Do While TEXTO.Contains(vbLf & vbLf & vbLf)
                TEXTO = TEXTO.Replace(vbLf & vbLf & vbLf, vbLf & vbLf)
            Loop
            ' False overwrites any older file. Encoding.UTF8 makes the writer put a byte order
            ' mark at the start.
            Using SW As New System.IO.StreamWriter(ARQFIX, False, System.Text.Encoding.UTF8)
                SW.Write(TEXTO)
            End Using
            If System.IO.File.Exists(ARQFIX) Then
                Return ARQFIX
            End If
            Return ARQKML
        Catch
            Return ARQKML
        End Try
    End Function
    Private Function KmlInserirQuebras(ByVal s As String) As String
        ' String.Replace is ordinal and case-sensitive, and Option Compare Text does not change
        ' that. The entries ending in a space match only opening tags that carry attributes.
        ' "<Style " cannot match "<StyleMap" because the next character differs.
        Dim TAGS() As String = {"<kml", "</kml>", "<Document>", "</Document>", "<Folder>", "</Folder>",
                                "<Placemark>", "</Placemark>", "<Point>", "</Point>", "<LineString>", "</LineString>",
                                "<Polygon>", "</Polygon>", "<LinearRing>", "</LinearRing>",
                                "<outerBoundaryIs>", "</outerBoundaryIs>", "<innerBoundaryIs>", "</innerBoundaryIs>",
                                "<MultiGeometry>", "</MultiGeometry>", "<ExtendedData>", "</ExtendedData>",
                                "<coordinates>", "</coordinates>", "<name>", "</name>", "<description>", "</description>",
                                "<styleUrl>", "</styleUrl>", "<Style ", "</Style>", "<StyleMap ", "</StyleMap>",
                                "<LineStyle>", "</LineStyle>", "<PolyStyle>", "</PolyStyle>", "<IconStyle>", "</IconStyle>",
                                "<LabelStyle>", "</LabelStyle>", "<Icon>", "</Icon>", "<Pair>", "</Pair>",
                                "<Data ", "</Data>", "<value>", "</value>", "<altitudeMode>", "</altitudeMode>",
                                "<tessellate>", "</tessellate>", "<extrude>", "</extrude>", "<visibility>", "</visibility>",
                                "<color>", "</color>", "<scale>", "</scale>", "<href>", "</href>", "<key>", "</key>",
                                "<fill>", "</fill>", "<outline>", "</outline>", "<width>", "</width>"}
        ' Each occurrence gets one LF in front, whatever already precedes it. The blank-line loops
        ' in VALNEROKMLFIX absorb any doubling.
        For Each TAG As String In TAGS
            s = s.Replace(TAG, vbLf & TAG)
        Next
        Return s
    End Function
    Private Function KmlFormatarCoords(ByVal s As String) As String
        ' Text between coordinate blocks is copied unchanged. Inside each block every tuple goes
        ' on its own tab-indented line. For example, <coordinates>-47.1,-15.2,0
        ' -47.2,-15.3,0</coordinates> becomes the opening tag, then a line for -47.1,-15.2,0, then
        ' a line for -47.2,-15.3,0, then the closing tag.
        Dim SB As New System.Text.StringBuilder()
        Dim POS As Integer = 0
        Dim TAM As Integer = s.Length
        Dim TAGINI As String = "<coordinates>"
        Dim TAGFIM As String = "</coordinates>"
        Do While POS < TAM
            ' The search ignores case, but the rewritten block always uses the exact tag spelling
            ' appended below.
            Dim INI As Integer = s.IndexOf(TAGINI, POS, StringComparison.OrdinalIgnoreCase)
            If INI < 0 Then
                SB.Append(s.Substring(POS))
                Exit Do
            End If
            SB.Append(s.Substring(POS, INI - POS))
            Dim INICONT As Integer = INI + TAGINI.Length
            Dim FIM As Integer = s.IndexOf(TAGFIM, INICONT, StringComparison.OrdinalIgnoreCase)
            If FIM < 0 Then
                ' An unclosed block is copied verbatim from its opening tag to the end of the
                ' text.
                SB.Append(s.Substring(INI))
                Exit Do
            End If
            Dim CONTEUDO As String = s.Substring(INICONT, FIM - INICONT).Trim()
            ' Splitting on any whitespace means a tuple written with spaces, such as "x, y", is
            ' split into two lines.
            Dim PONTOS() As String = CONTEUDO.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Lf, ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries)
            SB.Append("<coordinates>")
            SB.Append(ControlChars.Lf)
            For Each PONTO As String In PONTOS
                If PONTO.Trim() <> "" Then
                    SB.Append(ControlChars.Tab)
                    SB.Append(PONTO.Trim())
                    SB.Append(ControlChars.Lf)
                End If
            Next
            SB.Append("</coordinates>")
            ' The loop ends once POS reaches the length, or through an Exit Do when no further tag
            ' is found.
            POS = FIM + TAGFIM.Length
        Loop
        Return SB.ToString()
    End Function
    Private Function KmlFixarPlacemarks(ByVal s As String) As String
        ' Each Placemark block is copied whole. A block with no name element gets "*" as a
        ' placeholder name right after its opening tag.
        Dim SB As New System.Text.StringBuilder()
        Dim POS As Integer = 0
        Dim TAM As Integer = s.Length
        Dim TAGINI As String = "<Placemark>"
        Dim TAGFIM As String = "</Placemark>"
        Do While POS < TAM
            ' This search is case-sensitive, unlike the one for coordinates. A differently cased
            ' Placemark tag is copied without changes.
            Dim INI As Integer = s.IndexOf(TAGINI, POS, StringComparison.Ordinal)
            If INI < 0 Then
                SB.Append(s.Substring(POS))
                Exit Do
            End If
            SB.Append(s.Substring(POS, INI - POS))
            ' The block runs from the opening tag to the first closing tag found after it.
            Dim FIM As Integer = s.IndexOf(TAGFIM, INI, StringComparison.Ordinal)
            If FIM < 0 Then
                SB.Append(s.Substring(INI))
                Exit Do
            End If
            Dim BLOCO As String = s.Substring(INI, FIM - INI + TAGFIM.Length)
            ' The name check ignores case and covers the whole block, nested elements included.
            If BLOCO.IndexOf("<name>", StringComparison.OrdinalIgnoreCase) < 0 Then
                BLOCO = BLOCO.Replace("<Placemark>", "<Placemark>" & vbLf & "<name>*</name>")
            End If
            SB.Append(BLOCO)
            ' This equals FIM plus the closing tag length, so scanning resumes just after this
            ' block.
            POS = INI + (FIM - INI + TAGFIM.Length)
        Loop
        Return SB.ToString()
    End Function
    <LispFunction("FCDELDIR")>
    Public Function FCDELDIR(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim RBARR As Array
        Dim vDIR As TypedValue
        Dim XDIR As String, XZIP As String
        ' Takes a folder path and deletes SIGCAR.ZIP inside it, if that file exists.
        RBARR = rbfArgs.AsArray
        vDIR = RBARR(0) : XDIR = vDIR.Value
        ' The zip inside the folder given.
        XZIP = System.IO.Path.Combine(XDIR, "SIGCAR.ZIP")
        Try
            If Not System.IO.Directory.Exists(XDIR) Then
                ' The exception is caught below, so a missing folder still returns 0 to Lisp.
                Throw New System.IO.DirectoryNotFoundException("Pasta não encontrada: " & XDIR)
            End If
            ' This is the directory part of the combined path, so it names XDIR itself, which the
            ' check above has already found.
            Dim xPASTA As String = System.IO.Path.GetDirectoryName(XZIP)
            If Not String.IsNullOrEmpty(xPASTA) AndAlso Not System.IO.Directory.Exists(xPASTA) Then
                System.IO.Directory.CreateDirectory(xPASTA)
            End If
            If System.IO.File.Exists(XZIP) Then System.IO.File.Delete(XZIP)
        Catch ex As System.Exception
        End Try
        ' The result is 0 in every case, so it says nothing about whether a file was deleted.
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Int16, 0))
        Return rb2
    End Function
    <LispFunction("FCRIDIGITALSICAR")>
    Public Function FCRIDIGITALSICAR(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim F01 As New FormRIDIGITALX
        ' ShowModalDialog blocks until the form closes, so XRETCOD and XCODRID are read only after
        ' the dialog has set them.
        Application.ShowModalDialog(F01)
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD), New TypedValue(LispDataType.Text, XCODRID))
        Return rb2
    End Function
    <LispFunction("FCRECIBOCAR")>
    Public Function FCRECIBOCAR(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim F01 As New FormReciboCAR
        Application.ShowModalDialog(F01)
        ' The result is "OK" however the dialog was closed.
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Text, "OK"))
        Return rb2
    End Function
    <LispFunction("IMPALTGH")>
    Public Function IMPALTGH(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        '
        Dim RBARR As Array
        ' Takes latitude, longitude and API key as strings, in that order, and returns status,
        ' elevation and error message as three texts.
        Dim vALATX As TypedValue, vALONX As TypedValue, vALTX As TypedValue
        Dim XLAT As String, XLON As String, XKEYS As String, XALT As String
        Dim STATUS As String = "", ERRO As String = "", ACTG As String = "0"
        RBARR = rbfArgs.AsArray
        vALATX = RBARR(0) : XLAT = vALATX.Value
        vALONX = RBARR(1) : XLON = vALONX.Value
        vALTX = RBARR(2) : XKEYS = vALTX.Value
        ACTG = "0"
        STATUS = "" : ERRO = ""
        Try
            Dim xURL As String
            ' The values go into the query unchanged. Latitude and longitude must already use a
            ' point as decimal separator, since a comma separates them.
            xURL = "https://maps.googleapis.com/maps/api/elevation/xml?locations=" & XLAT & "," & XLON & "&key=" & XKEYS
            ' XDocument.Load fetches the URL synchronously, so the host waits for the web
            ' response.
            Dim doc As XDocument = XDocument.Load(xURL)
            ' The XML axis Value property gives Nothing when the element is absent, as the error
            ' message usually is on success.
            STATUS = doc.<ElevationResponse>.<status>.Value
            ERRO = doc.<ElevationResponse>.<error_message>.Value
            ' Only the first result element's elevation is taken.
            ACTG = doc.<ElevationResponse>.<result>.<elevation>.Value
        Catch
            ' A network or parsing failure returns elevation "0" with an empty status, which sets
            ' it apart from an error status sent by the service.
            ACTG = "0"
            STATUS = "" : ERRO = ""
        End Try
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Text, STATUS),
                                    New TypedValue(LispDataType.Text, ACTG),
                                    New TypedValue(LispDataType.Text, ERRO))
        Return rb2
    End Function
    <LispFunction("FCTESTEGOOGLEKEYALT")>
    Public Function FCTESTEGOOGLEKEYALT(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' Opens the same elevation request in the default browser so the raw response can be
        ' inspected. Returns 1 if the launch succeeded, otherwise 0 after a message box.
        Dim xAPP As Integer
        Dim RBARR As Array
        Dim vLAT As TypedValue, vLON As TypedValue, vKEYS As TypedValue
        Dim XLAT As String, XLON As String, XKEYS As String
        RBARR = rbfArgs.AsArray
        vLAT = RBARR(0) : XLAT = vLAT.Value
        vLON = RBARR(1) : XLON = vLON.Value
        vKEYS = RBARR(2) : XKEYS = vKEYS.Value
        Try
            Dim xURL As String
            xURL = "https://maps.googleapis.com/maps/api/elevation/xml?locations=" & XLAT & "," & XLON & "&key=" & XKEYS
            ' Declared as Object, so the property assignments below are resolved at run time.
            Dim xProc As Object = New System.Diagnostics.ProcessStartInfo
            xProc.FileName = xURL
            ' Shell execution is what lets a URL be opened as FileName through the system's
            ' default handler.
            xProc.UseShellExecute = True
            xProc.CreateNoWindow = True
            xProc.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(xProc)
            xAPP = 1
        Catch
            xAPP = 0
            MsgBox("***TESTE NÃO PODE SER REALIZADO***", vbApplicationModal)
        End Try
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Int16, xAPP))
        Return rb2
    End Function
    <LispFunction("FCTESTEGOOGLEKEYIMG")>
    Public Function FCTESTEGOOGLEKEYIMG(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' Same pattern as FCTESTEGOOGLEKEYALT, but it requests a 512 by 512 satellite image at
        ' zoom 18, centred on the point.
        Dim xAPP As Integer
        Dim RBARR As Array
        Dim vLAT As TypedValue, vLON As TypedValue, vKEYS As TypedValue
        Dim XLAT As String, XLON As String, XKEYS As String
        RBARR = rbfArgs.AsArray
        vLAT = RBARR(0) : XLAT = vLAT.Value
        vLON = RBARR(1) : XLON = vLON.Value
        vKEYS = RBARR(2) : XKEYS = vKEYS.Value
        Try
            Dim xURL As String
            xURL = "https://maps.googleapis.com/maps/api/staticmap?center=" & XLAT & "," & XLON & "&size=512x512&scale=1&zoom=18&format=jpg&maptype=satellite&key=" & XKEYS
            Dim xProc As Object = New System.Diagnostics.ProcessStartInfo
            xProc.FileName = xURL
            xProc.UseShellExecute = True
            xProc.CreateNoWindow = True
            xProc.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(xProc)
            xAPP = 1
        Catch
            xAPP = 0
            MsgBox("***TESTE NÃO PODE SER REALIZADO***", vbApplicationModal)
        End Try
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Int16, xAPP))
        Return rb2
    End Function
    <LispFunction("FCUMAP")>
    Public Function FCUMAP(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' Opens an embedded web map in the browser with a marker at the given point. Returns 1 if
        ' launched, or 0 after a message box.
        Dim xAPP As Integer
        Dim RBARR As Array
        Dim vLAT As TypedValue, vLON As TypedValue
        Dim XLAT As String, XLON As String
        RBARR = rbfArgs.AsArray
        vLAT = RBARR(0) : XLAT = vLAT.Value
        vLON = RBARR(1) : XLON = vLON.Value
        Try
            Dim xURL As String
            xURL = "https://mapas-topograficos.example/apps/Embed/index.html?webmap=WEBMAP_ID"
            xURL = xURL & "&zoom=true"
            xURL = xURL & "&previewImage=false"
            xURL = xURL & "&scale=true"
            xURL = xURL & "&legendlayers=true"
            xURL = xURL & "&disable_scroll=false"
            xURL = xURL & "&theme=light"
            ' The marker takes latitude and longitude separated by a semicolon. The fixed suffix
            ' adds a label already URL-encoded, where %20 is a space.
            xURL = xURL & "&marker=" & XLAT & ";" & XLON
            xURL = xURL & ";;Ponto%20Indicado;;TOPOCAD2000"
            Dim xProc As Object = New System.Diagnostics.ProcessStartInfo
            xProc.FileName = xURL
            xProc.UseShellExecute = True
            xProc.CreateNoWindow = True
            xProc.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
            Process.Start(xProc)
            xAPP = 1
        Catch
            xAPP = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***", vbApplicationModal)
        End Try
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Int16, xAPP))
        Return rb2
    End Function
    '
    Public Sub FXDATUM()
        ' Each test runs independently and at most one matches. For example, IDAT 16 gives "2154".
        ' Any IDAT outside 3 to 17 leaves the string empty, so the batch file then gets no
        ' argument.
        XDATUM = ""
        If IDAT = 3 Then XDATUM = "31983"
        If IDAT = 4 Then XDATUM = "27493"
        If IDAT = 5 Then XDATUM = "3763"
        If IDAT = 6 Then XDATUM = "27561"
        If IDAT = 7 Then XDATUM = "3942"
        If IDAT = 8 Then XDATUM = "3943"
        If IDAT = 9 Then XDATUM = "3944"
        If IDAT = 10 Then XDATUM = "3945"
        If IDAT = 11 Then XDATUM = "3946"
        If IDAT = 12 Then XDATUM = "3947"
        If IDAT = 13 Then XDATUM = "3948"
        If IDAT = 14 Then XDATUM = "3949"
        If IDAT = 15 Then XDATUM = "3950"
        If IDAT = 16 Then XDATUM = "2154"
        If IDAT = 17 Then XDATUM = "6282"
    End Sub
    <LispFunction("FCUTMGEO3")> Public Function FCUTMGEO3(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        ' Arguments are folder prefix, IDAT index, X and Y. The result is latitude text, longitude
        ' text and RETCOD.
        Dim RBARR As Array
        Dim vDRV As TypedValue, vIDAT As TypedValue
        Dim vUTMX As TypedValue, vUTMY As TypedValue
        Dim xUTMX As String, xUTMY As String
        '
        RBARR = rbfArgs.AsArray
        vDRV = RBARR(0) : XDRV = vDRV.Value
        ' This is a late-bound conversion, so a text argument such as "3" also gives IDAT 3.
        vIDAT = RBARR(1) : IDAT = vIDAT.Value
        vUTMX = RBARR(2) : xUTMX = vUTMX.Value
        vUTMY = RBARR(3) : xUTMY = vUTMY.Value
        '
        xUTMX = xUTMX.Replace(",", ".")
        xUTMY = xUTMY.Replace(",", ".")
        '
        Try
            '
            Call FXDATUM()
            '
            ARQTXT = XDRV & "GDAL\\UTMGEO-UTM.TXT"
            ' VB strings have no escapes, so the path keeps both backslashes. Windows accepts the
            ' doubled separator.
            Dim FileSr As New System.IO.StreamWriter(ARQTXT)
            ' The batch file reads a single line holding X and Y separated by one space, with no
            ' trailing newline.
            LINHA = xUTMX & " " & xUTMY : FileSr.Write(LINHA) : FileSr.Close()
            ' This value stands only if nothing below throws, since the Catch resets it to 0.
            RETCOD = 1
            Dim xFILE As String
            xFILE = XDRV & "GDAL-UTMGEO.BAT"
            Dim xPROC As New System.Diagnostics.ProcessStartInfo(xFILE, XDATUM)
            xPROC.CreateNoWindow = True
            xPROC.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden
            Dim newPROC As Process
            newPROC = Process.Start(xPROC)
            ' The output file is read right after this, so waiting stops it from being read before
            ' the batch file has written it.
            newPROC.WaitForExit()
            '
            '
            ARQTXT = XDRV & "GDAL\\UTMGEO-GEOX.TXT"
            Dim FileSr2 As New System.IO.StreamReader(ARQTXT)
            ' An empty output file makes ReadLine return Nothing, and the Split then throws into
            ' the Catch.
            LINHA = FileSr2.ReadLine() : FileSr2.Close()
            ' The output must be longitude and latitude separated by one space. With fewer tokens
            ' the indexing throws, and both values become "0".
            Dim xLIN() As String : xLIN = LINHA.Split(" ")
            VVLON = xLIN(0) : VVLAT = xLIN(1)
            '
        Catch
            RETCOD = 0
            VVLON = "0" : VVLAT = "0"
        End Try
        ' Latitude comes first here, the reverse of the order in the output file.
        Dim rb2 As New ResultBuffer(New TypedValue(LispDataType.Text, VVLAT),
                                    New TypedValue(LispDataType.Text, VVLON),
                                    New TypedValue(LispDataType.Int16, RETCOD))
        Return rb2
    End Function
End Class
