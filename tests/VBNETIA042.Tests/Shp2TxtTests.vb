Imports System.IO
Imports System.Reflection
Imports NetTopologySuite.Features
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO.Esri
Imports Xunit

Public Class Shp2TxtTests
    ''' <summary>
    ''' One shared factory builds every test geometry.
    ''' </summary>
    Private Shared ReadOnly Gf As New GeometryFactory()

    ''' <summary>
    ''' Each call makes a fresh folder, so tests never see each other's files.
    ''' </summary>
    Private Shared Function NewTemp() As String
        Dim d = Path.Combine(Path.GetTempPath(), "shp2txt-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Runs Shp2Txt's Main as the command line does; returns what it printed.
    Private Shared Function RunMain(ParamArray args As String()) As String
        ' Main is found by name in the Shp2Txt assembly, whatever its visibility, and called with
        ' the args array as one argument.
        Dim main = Assembly.Load("Shp2Txt").GetType("VBNETIA.Program").GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Dim old = Console.Out
        Dim sw As New StringWriter()
        ' Console output is redirected for the run and restored in Finally, even when Main throws.
        Console.SetOut(sw)
        Try
            main.Invoke(Nothing, New Object() {args})
        Catch ex As TargetInvocationException
            ' Reflection wraps what Main throws, so the inner exception is rethrown and
            ' Assert.Throws sees the real type.
            Throw ex.InnerException
        Finally
            Console.SetOut(old)
        End Try
        Return sw.ToString()
    End Function

    ''' <summary>
    ''' Gives each feature the attributes NOME and VALOR, which the output lists in that order after
    ''' each REGISTRO line.
    ''' </summary>
    Private Shared Function F(g As Geometry, nome As String, valor As Double) As Feature
        Dim a As New AttributesTable()
        a.Add("NOME", nome)
        a.Add("VALOR", valor)
        Return New Feature(g, a)
    End Function

    <Fact>
    Public Sub PointsAndPolygonToText()
        Dim dir = NewTemp()
        Dim pts = Path.Combine(dir, "marcos.shp")
        ' The names carry non-ASCII letters, and the expected text must keep them unchanged.
        Shapefile.WriteAllFeatures({F(Gf.CreatePoint(New Coordinate(762300.5, 7468000.25)), "Marco Nº1 São", 1.5),
                                    F(Gf.CreatePoint(New Coordinate(1, 2)), "M2", 2)}, pts)
        Dim outPts = Path.Combine(dir, "marcos.txt")
        ' With two arguments, the second is the output path, and the run reports it.
        Assert.Contains("OK. Gerado: " & outPts, RunMain(pts, outPts))
        ' Line endings are normalised before comparing. Points are reported as shpPointZ with Z
        ' written as 0, and the last field is the part number as two digits.
        Assert.Equal(
            "* SHAPE TIPO;shpPointZ" & vbLf & "* REGISTROS;2" & vbLf &
            "** REGISTRO;1" & vbLf & "** NOME;Marco Nº1 São" & vbLf & "** VALOR;1.5" & vbLf & "** PARTES;1" & vbLf & "** PARTE;1" & vbLf & "** PONTOS;1" & vbLf & "*** 00001;762300.5;7468000.25;0;01" & vbLf &
            "** REGISTRO;2" & vbLf & "** NOME;M2" & vbLf & "** VALOR;2" & vbLf & "** PARTES;1" & vbLf & "** PARTE;1" & vbLf & "** PONTOS;1" & vbLf & "*** 00001;1;2;0;01" & vbLf,
            File.ReadAllText(outPts).Replace(vbCrLf, vbLf))

        Dim pol = Path.Combine(dir, "lote.shp")
        ' The outer ring and the hole become parts 1 and 2. Each has five vertices (the first is
        ' repeated at the end), and each vertex line ends in 01 or 02.
        Dim shell = Gf.CreateLinearRing({New Coordinate(0, 0), New Coordinate(0, 10), New Coordinate(10, 10), New Coordinate(10, 0), New Coordinate(0, 0)})
        Dim hole = Gf.CreateLinearRing({New Coordinate(2, 2), New Coordinate(4, 2), New Coordinate(4, 4), New Coordinate(2, 4), New Coordinate(2, 2)})
        Shapefile.WriteAllFeatures({F(Gf.CreatePolygon(shell, {hole}), "Área", 96)}, pol)
        ' With one argument, the output is written next to the input as lote.TXT.
        RunMain(pol)
        Assert.Equal(
            "* SHAPE TIPO;shpPolygon" & vbLf & "* REGISTROS;1" & vbLf & "** REGISTRO;1" & vbLf & "** NOME;Área" & vbLf & "** VALOR;96" & vbLf & "** PARTES;2" & vbLf &
            "** PARTE;1" & vbLf & "** PONTOS;5" & vbLf & "*** 00001;0;0;0;01" & vbLf & "*** 00002;0;10;0;01" & vbLf & "*** 00003;10;10;0;01" & vbLf & "*** 00004;10;0;0;01" & vbLf & "*** 00005;0;0;0;01" & vbLf &
            "** PARTE;2" & vbLf & "** PONTOS;5" & vbLf & "*** 00001;2;2;0;02" & vbLf & "*** 00002;4;2;0;02" & vbLf & "*** 00003;4;4;0;02" & vbLf & "*** 00004;2;4;0;02" & vbLf & "*** 00005;2;2;0;02" & vbLf,
            File.ReadAllText(Path.Combine(dir, "lote.TXT")).Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub LinesAndMissingFilesStopTheRun()
        Dim dir = NewTemp()
        ' A missing .shp throws FileNotFoundException out of Main.
        Assert.Throws(Of FileNotFoundException)(Sub() RunMain(Path.Combine(dir, "nada.shp")))
        Dim lin = Path.Combine(dir, "linha.shp")
        Shapefile.WriteAllFeatures({F(Gf.CreateLineString({New Coordinate(0, 0), New Coordinate(1, 1)}), "L", 1)}, lin)
        ' A line-string file is rejected with InvalidDataException.
        Assert.Throws(Of InvalidDataException)(Sub() RunMain(lin))
        File.Delete(Path.ChangeExtension(lin, ".shx"))
        ' Without its .shx the same file raises FileNotFoundException, and no TXT is left behind
        ' by any of these runs.
        Assert.Throws(Of FileNotFoundException)(Sub() RunMain(lin))
        Assert.False(File.Exists(Path.Combine(dir, "linha.TXT")))
    End Sub
End Class
