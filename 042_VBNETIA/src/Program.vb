' Converts an ESRI shapefile into a semicolon-delimited text file. Main resolves the input and
' output paths, and ExportShpToTxt checks the companion files and reads every feature. DetectKind
' then chooses either the point branch or the polygon branch. Both branches write a header with
' the shape kind and record count, then one "** REGISTRO" block per record, holding the
' attributes, the part counts and "***" coordinate lines. The whole text is built in one
' StringBuilder and written once at the end. FormatDbfValue is shared with the helper module so
' that attributes look the same in both branches.
Imports System
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text
Imports NetTopologySuite.IO.Esri
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Features

Module Program

    Sub Main(args As String())
        If args.Length < 1 Then
            Console.WriteLine("Uso: Shp2Txt <arquivo.shp> [arquivo_saida.txt]")
            Exit Sub
        End If

        Dim shpPath = args(0)
        ' The default output keeps the input's folder and base name and swaps the extension, so
        ' "C:\dados\lotes.shp" becomes "C:\dados\lotes.TXT".
        Dim outPath = If(args.Length >= 2, args(1), Path.ChangeExtension(shpPath, ".TXT"))

        ExportShpToTxt(shpPath, outPath)
        Console.WriteLine("OK. Gerado: " & outPath)
    End Sub

    Private Sub ExportShpToTxt(shpPath As String, outPath As String)
        ' Valida .shx e .dbf
        ValidateShapefileSet(shpPath)

        ' Registra as code pages legadas ANTES de ler o SHP (texto do DBF).
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)

        ' Lê o shapefile
        Dim feats = NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(shpPath).ToList()

        ' The file is only written after every feature passes its geometry check, so an exception
        ' partway through leaves no new output file.
        Dim sb = New StringBuilder(4096)

        ' Detecta tipo
        Dim shapeKind = ShpTxtHelpers.DetectKind(feats)

        ' Para pontos, REGISTROS = total de coordenadas de ponto (soma dos MultiPoints)
        Dim regCount As Integer =
            If(shapeKind.StartsWith("shpPoint", StringComparison.OrdinalIgnoreCase),
            ShpTxtHelpers.CountPointRecords(feats),
            feats.Count)

        ' The kind comes from the first non-null geometry only, so a later feature of another type
        ' still throws inside the loops below.
        sb.AppendLine("* SHAPE TIPO;" & shapeKind)
        ' For points this counts individual points: one Point plus a MultiPoint of 3 gives 4. That
        ' total must match the final value of reg in the point loop.
        sb.AppendLine("* REGISTROS;" & regCount.ToString(CultureInfo.InvariantCulture))

        Dim reg As Integer = 0

        If shapeKind.StartsWith("shpPoint", StringComparison.OrdinalIgnoreCase) Then
            ' PONTO / MULTIPONTO
            For Each f In feats
                Dim g = f.Geometry

                ' A null geometry fails both TypeOf tests and reaches the Else, so it throws here.
                If TypeOf g Is Point Then
                    reg += 1
                    ShpTxtHelpers.AppendPointRecord(sb, reg, f, DirectCast(g, Point))

                ElseIf TypeOf g Is MultiPoint Then
                    Dim mp = DirectCast(g, MultiPoint)
                    ' Each member point becomes its own record and repeats the attributes of the
                    ' feature that owns it.
                    For i = 0 To mp.NumGeometries - 1
                        reg += 1
                        Dim subPt = DirectCast(mp.GetGeometryN(i), Point)
                        ShpTxtHelpers.AppendPointRecord(sb, reg, f, subPt)
                    Next

                Else
                    Throw New InvalidDataException("O shapefile não contém somente pontos. Encontrado: " & If(g?.GeometryType, "NULL"))
                End If
            Next

            ' UTF8Encoding(False) writes no byte-order mark, and Exit Sub keeps the polygon loop
            ' from running.
            IO.File.WriteAllText(outPath, sb.ToString(), New UTF8Encoding(False))
            Exit Sub
        End If

        ' Escreve cada feature (registro) - POLÍGONO / MULTIPOLÍGONO
        For Each f In feats
            ' Here reg counts features, not parts, so a MultiPolygon is one record that holds
            ' several parts.
            reg += 1
            Dim g = f.Geometry
            If g Is Nothing OrElse (Not TypeOf g Is Polygon AndAlso Not TypeOf g Is MultiPolygon) Then
                Throw New InvalidDataException("O shapefile não contém somente polígonos. Encontrado: " & If(g?.GeometryType, "NULL"))
            End If

            sb.AppendLine("** REGISTRO;" & reg.ToString(CultureInfo.InvariantCulture))

            ' Atributos deste feature
            For Each name In f.Attributes.GetNames()
                Dim v = f.Attributes(name)
                sb.AppendLine("** " & name & ";" & FormatDbfValue(v))
            Next

            ' Partes (exterior + interiores)
            Dim parts = ExtractParts(g)
            sb.AppendLine("** PARTES;" & parts.Count.ToString(CultureInfo.InvariantCulture))

            For p = 0 To parts.Count - 1
                Dim nPart = p + 1
                Dim coords = parts(p)

                ' Part numbers are 1-based and follow the order ExtractParts returns: each
                ' polygon's exterior ring first, then its holes.
                sb.AppendLine("** PARTE;" & nPart.ToString(CultureInfo.InvariantCulture))
                sb.AppendLine("** PONTOS;" & coords.Count.ToString(CultureInfo.InvariantCulture))

                ' Coordenadas: "XXXXX" é sequência exata das coordenadas dentro da PARTE
                For i = 0 To coords.Count - 1
                    Dim c = coords(i)
                    ' A missing Z is read as NaN and written as 0, so every coordinate line always
                    ' has five fields.
                    Dim z = If(Double.IsNaN(c.Z), 0.0, c.Z)  ' fallback se não houver Z
                    ' Ex.: "*** 00001;12.34;-5678.9;4.27;01" (indice;X;Y;Z;Nº da parte)
                    sb.AppendLine(String.Format(CultureInfo.InvariantCulture,
                                            "*** {0};{1};{2};{3};{4}",
                                            (i + 1).ToString("00000", CultureInfo.InvariantCulture),
                                            c.X.ToString("0.##########", CultureInfo.InvariantCulture),
                                            c.Y.ToString("0.##########", CultureInfo.InvariantCulture),
                                            z.ToString("0.##########", CultureInfo.InvariantCulture),
                                            nPart.ToString("00", CultureInfo.InvariantCulture)))
                Next
            Next
        Next

        IO.File.WriteAllText(outPath, sb.ToString(), New UTF8Encoding(False))
    End Sub

    Private Sub ValidateShapefileSet(shpPath As String)
        If Not IO.File.Exists(shpPath) Then
            Throw New FileNotFoundException("Arquivo .shp não encontrado.", shpPath)
        End If

        Dim dir = IO.Path.GetDirectoryName(shpPath)
        Dim baseNoExt = IO.Path.GetFileNameWithoutExtension(shpPath)
        ' The extension is dropped and lowercase ".shx" and ".dbf" are appended, so on a
        ' case-sensitive file system companion files with uppercase extensions are not found.
        Dim basePath = IO.Path.Combine(dir, baseNoExt)

        For Each ext In {".shx", ".dbf"}
            Dim f = basePath & ext
            If Not IO.File.Exists(f) Then
                Throw New FileNotFoundException("Arquivo obrigatório ausente: " & f, f)
            End If
        Next
    End Sub

    Friend Function FormatDbfValue(value As Object) As String
        ' Null and DBNull both become an empty field after the semicolon.
        If value Is Nothing OrElse value Is DBNull.Value Then Return ""
        Select Case True
            Case TypeOf value Is Double
                ' Ten decimals at most: 1234.5 gives "1234.5", while 0.00000000001 rounds to "0".
                Return CDbl(value).ToString("0.##########", CultureInfo.InvariantCulture)
            Case TypeOf value Is Single
                ' Widening to Double exposes the Single's binary error, so 0.1F prints as
                ' "0.1000000015".
                Return CDbl(CSng(value)).ToString("0.##########", CultureInfo.InvariantCulture)
            Case TypeOf value Is Decimal
                ' The Decimal goes through Double, so any digits beyond Double precision are lost
                ' before formatting.
                Return Convert.ToDouble(CDec(value)).ToString("0.##########", CultureInfo.InvariantCulture)
            Case TypeOf value Is Integer
                Return CInt(value).ToString(CultureInfo.InvariantCulture)
            Case TypeOf value Is Long
                Return CLng(value).ToString(CultureInfo.InvariantCulture)
            Case TypeOf value Is Boolean
                ' Booleans are written as "1" or "0", not True or False.
                Return If(CBool(value), "1", "0")
            Case TypeOf value Is DateTime
                ' Ajuste o formato se seu importador esperar outro padrão
                Return DirectCast(value, DateTime).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            Case Else
                ' Strings and any other types use ToString with surrounding whitespace trimmed.
                Return value.ToString().Trim()
        End Select
    End Function

    Private Function ExtractParts(geom As Geometry) As List(Of List(Of Coordinate))
        Dim parts As New List(Of List(Of Coordinate))

        ' Any other geometry returns an empty list, but the caller has already rejected
        ' non-polygons.
        If TypeOf geom Is Polygon Then
            AddPolygonParts(DirectCast(geom, Polygon), parts)

        ElseIf TypeOf geom Is MultiPolygon Then
            Dim mp = DirectCast(geom, MultiPolygon)
            For i = 0 To mp.NumGeometries - 1
                AddPolygonParts(DirectCast(mp.GetGeometryN(i), Polygon), parts)
            Next
        End If

        Return parts
    End Function

    Private Sub AddPolygonParts(poly As Polygon, parts As List(Of List(Of Coordinate)))
        ' Exterior
        parts.Add(New List(Of Coordinate)(poly.ExteriorRing.Coordinates))

        ' Interiores (buracos)
        For i = 0 To poly.NumInteriorRings - 1
            Dim hole = poly.GetInteriorRingN(i)
            parts.Add(New List(Of Coordinate)(hole.Coordinates))
        Next
    End Sub

End Module
