' Converts a text .PTS survey file into a zipped shapefile. Main first reads the header to pick a
' SIRGAS 2000 EPSG code, then parses the body into point or polygon features carrying ID, AREA and
' PERIMETRO attributes. It writes the shapefile together with a .cpg file and a .prj file built by
' WktPorEpsg for that code, and packs them into one .zip next to the input. The helpers
' TryParseDoubleAny and TryReadAreaPerimetroFromAtLine offer a more lenient way to read numbers
' and area or perimeter values from "@" lines.
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.IO.Compression
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Features
Imports NetTopologySuite.IO.Esri

Module Program

  Sub Main(args As String())

    Try
      ' Registers the code-page encodings so that they are available to everything that runs after
      ' it in this process.
      Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)

    Dim PTS_PATH As String =
   If(args.Length > 0, args(0), "D:\TESTE_05.PTS")

    ' A missing input file ends the run silently, with no message and no output.
    If Not File.Exists(PTS_PATH) Then Return

      Dim dir = Path.GetDirectoryName(PTS_PATH)
      Dim baseName = Path.GetFileNameWithoutExtension(PTS_PATH)
      Dim outBase = Path.Combine(dir, baseName)

      Console.WriteLine("Processando: " & PTS_PATH)

      ' The header is read on its own pass before the body is parsed. The resulting code is used
      ' again below to build the .prj text.
      Dim epsg As Integer = DetectEpsgFromHeader(PTS_PATH)
      Console.WriteLine("EPSG detectado: " & epsg)

      Dim features As List(Of IFeature) = ParsePtsFile(PTS_PATH)
      If features.Count = 0 Then
        Console.WriteLine("Nenhuma geometria encontrada.")
        Return
      End If

      ' Salva shapefile
      Shapefile.WriteAllFeatures(features, outBase & ".shp")

      ' CPG + PRJ
      File.WriteAllText(outBase & ".cpg", "UTF-8", Encoding.ASCII)
      ' TrimStart drops a leading U+FEFF from the WKT, and UTF8Encoding(False) writes no
      ' byte-order mark, so the .prj file starts directly with its WKT text.
      File.WriteAllText(outBase & ".prj", WktPorEpsg(epsg).TrimStart(ChrW(&HFEFF)), New UTF8Encoding(False))

      ' Compactação em .ZIP
      If File.Exists(outBase & ".zip") Then File.Delete(outBase & ".zip")
      ' ZipArchiveMode.Create fails on an existing archive, which is why any old .zip is deleted
      ' just above. Only the companion files that actually exist are added, each under its bare
      ' file name.
      Using zip As ZipArchive = ZipFile.Open(outBase & ".zip", ZipArchiveMode.Create)
        For Each ext In {".shp", ".shx", ".dbf", ".prj", ".cpg"}
          Dim fileName = outBase & ext
          If File.Exists(fileName) Then
            ZipFileExtensions.CreateEntryFromFile(zip, fileName, Path.GetFileName(fileName))
          End If
        Next
      End Using

      Console.WriteLine("Concluído com sucesso: " & outBase & ".zip")
    Catch ex As Exception
      ' Any failure in the steps above ends the run with just the exception message on the
      ' console.
      Console.WriteLine("ERRO: " & ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Reads up to two leading lines that start with "***". The first becomes the datum and the
  ''' second the region, upper-cased with spaces removed. Blank lines and "@" lines are skipped, and
  ''' any other line ends the scan. File.ReadLines reads lazily, so the file is read only as far as
  ''' that stopping point. Any header it cannot resolve falls back to geographic 4674. For example,
  ''' "*** SIRGAS 2000 ***" then "*** UTM 23S ***" gives "SIRGAS2000" and "UTM23S".
  ''' </summary>
  Private Function DetectEpsgFromHeader(ptsPath As String) As Integer
    Const EPSG_GEO_SIRGAS2000 As Integer = 4674
    Const EPSG_UTM_N_BASE As Integer = 31971
    Const EPSG_UTM_S_BASE As Integer = 31977

    Dim datumToken As String = Nothing
    Dim regionToken As String = Nothing

    For Each line In File.ReadLines(ptsPath, Encoding.UTF8)
      Dim t = line.Trim()
      If t = "" Then Continue For
      If t.StartsWith("@") Then Continue For

      If t.StartsWith("***") Then
        Dim payload As String = t.Trim("*"c).Trim()
        Dim up As String = payload.ToUpperInvariant().Replace(" ", "")

        If datumToken Is Nothing Then
          datumToken = up
        ElseIf regionToken Is Nothing Then
          regionToken = up
        End If

        If datumToken IsNot Nothing AndAlso regionToken IsNot Nothing Then Exit For
      Else
        Exit For
      End If
    Next

    If datumToken Is Nothing OrElse Not datumToken.StartsWith("SIRGAS200") Then
      Return EPSG_GEO_SIRGAS2000
    End If

    If regionToken Is Nothing Then Return EPSG_GEO_SIRGAS2000
    If regionToken = "GEO" Then Return EPSG_GEO_SIRGAS2000

    If regionToken.StartsWith("UTM") Then
      Dim core As String = regionToken.Substring(3)

      ' Collects the leading digits of the zone. For "23S" this gives "23", and the character
      ' right after them, 'S', is taken as the hemisphere.
      Dim dstr As String = New String(core.TakeWhile(Function(ch) Char.IsDigit(ch)).ToArray())

      Dim zoneNum As Integer
      Dim hemSym As Char = If(core.Length > dstr.Length, core(dstr.Length), ChrW(0))

      If Integer.TryParse(dstr, zoneNum) AndAlso (hemSym = "S"c OrElse hemSym = "N"c) Then
        Dim hemi = Char.ToUpperInvariant(hemSym)

        If hemi = "S"c Then
          If zoneNum >= 17 AndAlso zoneNum <= 25 Then
            ' For example, zone 23S gives 31977 + (23 - 17) = 31983.
            Return EPSG_UTM_S_BASE + (zoneNum - 17)  ' 31977..31985
          ElseIf zoneNum = 26 Then
            Return 5396 ' UTM 26S SIRGAS 2000
          End If
        ElseIf hemi = "N"c Then
          If zoneNum >= 17 AndAlso zoneNum <= 22 Then
            ' 22N gives 31971 + (22 - 17) = 31976.
            Return EPSG_UTM_N_BASE + (zoneNum - 17)  ' 31971..31976
          ElseIf zoneNum = 23 OrElse zoneNum = 24 Then
            ' Zone 23N maps to 6210 and zone 24N to 6211. A zone outside every listed range falls
            ' through to the geographic code.
            Return 6210 + (zoneNum - 23) ' UTM 23N/24N SIRGAS 2000
          End If
        End If
      End If
    End If

    Return EPSG_GEO_SIRGAS2000
  End Function

  ''' <summary>
  ''' Builds features by streaming lines into shared per-geometry state. Coordinate lines add to the
  ''' list, and "@" lines set ID, AREA or PERIMETRO. A "*" line, or the end of the file, hands that
  ''' state to finalizarFornecerGeometria, which may emit a feature, and then flushGeometry clears
  ''' it.
  ''' </summary>
  Private Function ParsePtsFile(path As String) As List(Of IFeature)
    Dim features = New List(Of IFeature)()
    Dim coordinates As New List(Of Coordinate)()
    Dim culture = CultureInfo.InvariantCulture

    Dim currentSHP As String = Nothing
    Dim idAtual As Integer = 0
    Dim idAtualInformado As Boolean = False
    Dim areaAtual As Double = 0.0
    Dim areaValida As Boolean = False
    Dim perimetroAtual As Double = 0.0
    Dim perimetroValido As Boolean = False

    Dim geomFactory = NtsGeometryServices.Instance.CreateGeometryFactory()

    ' Fixed by the first "*shp" line that names a type and never reset afterwards. Later
    ' geometries of a different type are dropped, so the output holds only one geometry type.
    Dim tipoPrevisto As String = Nothing

    Dim flushGeometry As Action

    ' Clears only per-geometry state. tipoPrevisto and the features list carry over from one
    ' geometry to the next.
    flushGeometry =
      Sub()
        coordinates.Clear()
        currentSHP = Nothing
        idAtual = 0
        idAtualInformado = False
        areaAtual = 0.0
        areaValida = False
        perimetroAtual = 0.0
        perimetroValido = False
      End Sub

    Dim finalizarFornecerGeometria As Action =
      Sub()
        If coordinates.Count = 0 Then flushGeometry() : Exit Sub

        Dim tipo As String = If(currentSHP, "").ToUpperInvariant()
        ' Polylines are always discarded. A geometry with no "*shp" line gives an empty tipo and
        ' falls through to the polygon branch further down.
        If tipo.Contains("POLYLINE") Then flushGeometry() : Exit Sub

        Dim expectedTipo As String =
          If(tipo.Contains("POINT"), "POINT",
          If(tipo.Contains("POLYGON"), "POLYGON", ""))

        If tipoPrevisto IsNot Nothing AndAlso expectedTipo <> "" AndAlso expectedTipo <> tipoPrevisto _
           Then flushGeometry() : Exit Sub

        Dim geom As Geometry
        Dim attrs As AttributesTable

        If tipo.Contains("POINT") Then
          ' Only the first coordinate is used for a point, and any other coordinates are ignored.
          geom = geomFactory.CreatePoint(coordinates(0))
          attrs = New AttributesTable()
          ' When no valid "@ID" line was given, the ID is the feature's 1-based position: after
          ' two features, the next one gets 3. Explicit IDs are not checked for duplicates.
          attrs.Add("ID", If(idAtualInformado, CType(idAtual, Object), CType(features.Count + 1, Object)))
          attrs.Add("AREA", If(areaValida, CType(areaAtual, Object), CType(0.0R, Object)))
          attrs.Add("PERIMETRO", If(perimetroValido, CType(perimetroAtual, Object), CType(0.0R, Object)))
          features.Add(New Feature(geom, attrs))
          flushGeometry()
          Exit Sub
        End If

        ' Closes an open ring by repeating the first coordinate. Three points A, B, C become A, B,
        ' C, A, which is four coordinates and a valid ring. Two points are not closed and are then
        ' dropped by the count check below.
        If coordinates.Count >= 3 AndAlso Not coordinates(0).Equals2D(coordinates(coordinates.Count - 1)) Then
          coordinates.Add(coordinates(0))
        End If
        If coordinates.Count < 4 Then flushGeometry() : Exit Sub

        geom = New Polygon(New LinearRing(coordinates.ToArray()))
        attrs = New AttributesTable()
        attrs.Add("ID", If(idAtualInformado, CType(idAtual, Object), CType(features.Count + 1, Object)))
        attrs.Add("AREA", If(areaValida, CType(areaAtual, Object), CType(0.0R, Object)))
        attrs.Add("PERIMETRO", If(perimetroValido, CType(perimetroAtual, Object), CType(0.0R, Object)))
        features.Add(New Feature(geom, attrs))
        flushGeometry()
      End Sub

    For Each linha As String In File.ReadAllLines(path, Encoding.UTF8)
      Dim line = linha.Trim()

      ' Blank lines and "***" header lines are ignored. Comparing line with "*" exactly keeps the
      ' terminator apart from "*shp" and "***" lines.
      If line = "" Then
      ElseIf line = "*" Then
        finalizarFornecerGeometria()
      ElseIf line.StartsWith("***") Then
      ElseIf line.StartsWith("*shp", StringComparison.OrdinalIgnoreCase) Then
        currentSHP = line.Substring(1).Trim()

        If tipoPrevisto Is Nothing Then
          Dim up = currentSHP.ToUpperInvariant()
          If up.Contains("POINT") Then
            tipoPrevisto = "POINT"
          ElseIf up.Contains("POLYGON") Then
            tipoPrevisto = "POLYGON"
          ElseIf up.Contains("POLYLINE") Then
            tipoPrevisto = "POLYLINE"
          End If
        End If
      ElseIf line.StartsWith("@") Then

        Dim dados = line.Substring(1).Trim()
        ' The split limit of 2 keeps any later separators inside the value. For example,
        ' "@AREA=1.5" gives the key "AREA" and the value "1.5".
        Dim parts = dados.Split(New Char() {"="c, ":"c, "|"c, ";"c}, 2, StringSplitOptions.RemoveEmptyEntries)

        If parts.Length = 2 Then
          Dim chave As String = parts(0).Trim().ToUpperInvariant()
          Dim valorTxt As String = parts(1).Trim()

          If chave = "ID" Then
            Dim value As Integer
            If Integer.TryParse(valorTxt, value) Then
              idAtual = value
              idAtualInformado = True
            End If
          ElseIf chave = "AREA" Then
            Dim value As Double
            ' Parsing uses the invariant culture, so "1,5" fails. The attribute then stays unset
            ' and is written as 0.0.
            If Double.TryParse(valorTxt, NumberStyles.Float, culture, value) Then
              areaAtual = value
              areaValida = True
            End If
          ElseIf chave.StartsWith("PERIMET") Then
            Dim value As Double
            If Double.TryParse(valorTxt, NumberStyles.Float, culture, value) Then
              perimetroAtual = value
              perimetroValido = True
            End If
          End If
        End If
      Else

        ' Any other line is a coordinate record with at least three whitespace-separated tokens.
        ' The first token is skipped, and the second and third are x and y. A line whose numbers
        ' do not parse is silently ignored.
        Dim parts = line.Split(New String() {" ", vbTab}, StringSplitOptions.RemoveEmptyEntries)
        If parts.Length < 3 Then Continue For
        Dim x, y As Double
        If Double.TryParse(parts(1), NumberStyles.Float, culture, x) AndAlso
           Double.TryParse(parts(2), NumberStyles.Float, culture, y) Then
          coordinates.Add(New Coordinate(x, y))
        End If

      End If
    Next

    ' Emits the last geometry even when the file does not end with a "*" line.
    finalizarFornecerGeometria()
    Return features
  End Function

  Private Function WktPorEpsg(epsg As Integer) As String
    If epsg = 4674 Then
      Return "GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_Americas_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]"
    End If
    ' The zone and hemisphere come from the code DetectEpsgFromHeader gave.
    Dim zona As Integer = If(epsg >= 31977, epsg - 31960, If(epsg = 5396, 26, If(epsg >= 31971, epsg - 31954, epsg - 6187)))
    Dim sul As Boolean = (epsg >= 31977 OrElse epsg = 5396)
    ' The central meridian is 6 × zone − 183, so zone 23 gives −45. Southern zones get a false
    ' northing of 10000000, and northern zones get 0.
    Return String.Format(CultureInfo.InvariantCulture, "PROJCS[""SIRGAS 2000 / UTM zone {0}{1}"",GEOGCS[""SIRGAS 2000"",DATUM[""Sistema_de_Referencia_Geocentrico_para_las_Americas_2000"",SPHEROID[""GRS 1980"",6378137,298.257222101]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]],PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0],PARAMETER[""central_meridian"",{2}],PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000],PARAMETER[""false_northing"",{3}],UNIT[""metre"",1]]",
                         zona, If(sul, "S", "N"), 6 * zona - 183, If(sul, 10000000, 0))
  End Function

  ''' <summary>
  ''' Tries the invariant culture first, then pt-BR, then the text with commas replaced by dots. It
  ''' stops at the first attempt that succeeds and returns False for blank input.
  ''' </summary>
  Private Function TryParseDoubleAny(s As String, ByRef value As Double) As Boolean
    If String.IsNullOrWhiteSpace(s) Then Return False
    s = s.Trim()

    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands,
                     CultureInfo.InvariantCulture, value) Then Return True

    Dim ptBr = New CultureInfo("pt-BR")
    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, ptBr, value) Then Return True

    Dim sComPonto = s.Replace(",", ".")
    If Double.TryParse(sComPonto, NumberStyles.Float Or NumberStyles.AllowThousands,
                     CultureInfo.InvariantCulture, value) Then Return True

    Return False
  End Function

  ''' <summary>
  ''' Splits on the separators and on spaces or tabs, then uses the first token as the key and the
  ''' second as the value. The ByRef outputs change only when the value parses and the key is AREA
  ''' or one of the three perimeter spellings.
  ''' </summary>
  Private Sub TryReadAreaPerimetroFromAtLine(atLine As String, ByRef areaVal As Double,
  ByRef perVal As Double, ByRef hasArea As Boolean, ByRef hasPer As Boolean)
    Dim s = atLine.TrimStart("@"c).Trim()
    If s = "" Then Exit Sub

    Dim parts = s.Split(New String() {"=", ":", ";", "|", vbTab, " "}, StringSplitOptions.RemoveEmptyEntries)
    If parts.Length < 2 Then Exit Sub

    Dim chave = parts(0).Trim().ToUpperInvariant()
    Dim valorTxt = parts(1).Trim()

    Dim d As Double
    If Not TryParseDoubleAny(valorTxt, d) Then Exit Sub

    If chave = "AREA" Then
      areaVal = d : hasArea = True
    ElseIf chave = "PERIMETR" OrElse chave = "PERIMETRO" OrElse chave = "PERIMETER" Then
      perVal = d : hasPer = True
    End If
  End Sub

End Module
