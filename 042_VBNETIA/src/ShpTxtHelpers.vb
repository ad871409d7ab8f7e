' Supports the point branch of the text export and the choice between branches. DetectKind
' classifies the whole file from its first non-null geometry. CountPointRecords supplies the
' header total. AppendPointRecord writes one record per individual point, using the same line
' layout as polygon records but fixed at one part holding one point.
Imports NetTopologySuite.Features
Imports NetTopologySuite.Geometries
Imports System.Globalization
Imports System.Text

Friend Module ShpTxtHelpers

    ' Detecta o tipo pela primeira geometria presente (e só tipos suportados)
    Friend Function DetectKind(feats As IEnumerable(Of Feature)) As String
        For Each f In feats
            Dim g = f.Geometry
            If g Is Nothing Then Continue For
            ' Points always report "shpPointZ", whether or not the coordinates carry a Z value.
            If TypeOf g Is Point OrElse TypeOf g Is MultiPoint Then Return "shpPointZ"
            If TypeOf g Is Polygon OrElse TypeOf g Is MultiPolygon Then Return "shpPolygon"
            ' Only the first non-null geometry is checked, and any type other than point or
            ' polygon stops the export here.
            Throw New IO.InvalidDataException("Tipo de geometria não suportado: " & g.GeometryType)
        Next
        ' This is reached when there are no features or when every geometry is null.
        Throw New IO.InvalidDataException("Shapefile vazio (sem geometria).")
    End Function

    Friend Function CountPointRecords(feats As IEnumerable(Of Feature)) As Integer
        Dim n = 0
        For Each f In feats
            Dim g = f.Geometry
            ' Null and non-point geometries add nothing to the count.
            If TypeOf g Is Point Then
                n += 1
            ElseIf TypeOf g Is MultiPoint Then
                n += DirectCast(g, MultiPoint).NumGeometries
            End If
        Next
        Return n
    End Function

    Friend Sub AppendPointRecord(sb As StringBuilder, reg As Integer, f As Feature, pt As Point)
        sb.AppendLine("** REGISTRO;" & reg.ToString(CultureInfo.InvariantCulture))

        ' Atributos deste feature
        For Each name In f.Attributes.GetNames()
            Dim v = f.Attributes(name)
            sb.AppendLine("** " & name & ";" & Program.FormatDbfValue(v))
        Next

        ' Sempre 1 parte
        sb.AppendLine("** PARTES;1")
        sb.AppendLine("** PARTE;1")

        ' 1 ponto
        sb.AppendLine("** PONTOS;1")

        ' Ponto
        Dim c = pt.Coordinate
        ' As in the polygon branch, a NaN Z is written as 0 and X and Y keep up to ten decimals.
        Dim z = If(Double.IsNaN(c.Z), 0R, c.Z)
        ' Ex.: "*** 00001;12.34;-5678.9;0;01" (indice;X;Y;Z;parte), Z = 0 se não houver
        sb.AppendLine(String.Format(CultureInfo.InvariantCulture,
                                "*** {0};{1};{2};{3};01",
                                "00001", c.X.ToString("0.##########", CultureInfo.InvariantCulture),
                                         c.Y.ToString("0.##########", CultureInfo.InvariantCulture),
                                         z.ToString("0.##########", CultureInfo.InvariantCulture)))
    End Sub
End Module
