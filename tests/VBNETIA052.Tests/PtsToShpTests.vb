Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports NetTopologySuite.IO.Esri
Imports Xunit

Public Class PtsToShpTests
    Private Shared Function NewTemp() As String
        Dim d = Path.Combine(Path.GetTempPath(), "pts2shp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Runs 052's Main as the command line does; returns what it printed.
    Private Shared Function RunMain(ParamArray args As String()) As String
        ' This Main comes from the VBNETIA assembly; exceptions are not unwrapped here because
        ' these tests expect none.
        Dim main = Assembly.Load("VBNETIA").GetType("VBNETIA.Program").GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Dim old = Console.Out
        Dim sw As New StringWriter()
        Console.SetOut(sw)
        Try
            main.Invoke(Nothing, New Object() {args})
        Finally
            Console.SetOut(old)
        End Try
        Return sw.ToString()
    End Function

    ''' <summary>
    ''' Writes a datum line and a zone line, then two polygon blocks, each opened by "*shpPolygon"
    ''' and closed by "*". The first is a 10 by 10 square with ID, AREA and PERIMETRO set by "@"
    ''' lines; the second has none.
    ''' </summary>
    Private Shared Function Pts(dir As String, zona As String) As String
        Dim arq = Path.Combine(dir, "lote.PTS")
        File.WriteAllLines(arq, {"*** SIRGAS2000 ***", "*** UTM " & zona & " ***",
            "*shpPolygon", "@ID=7", "@AREA=100.5", "@PERIMETRO=40", "P1 500000 100000", "P2 500010 100000", "P3 500010 100010", "P4 500000 100010", "*",
            "*shpPolygon", "P5 1 1", "P6 2 1", "P7 2 2", "*"})
        Return arq
    End Function

    <Fact>
    Public Sub PtsToShapefileAndZipWithTheZonesPrj_TwiceInARow()
        Dim dir = NewTemp()
        ' For zone "22 N" the run reports EPSG 31976 and the .prj has central meridian -51 (-180 +
        ' 6 × 22 - 3) with false northing 0.
        Dim arq = Pts(dir, "22 N")
        Dim outText = RunMain(arq)
        Assert.Contains("EPSG detectado: 31976", outText)
        Assert.Contains("Concluído com sucesso: " & Path.Combine(dir, "lote.zip"), outText)
        ' A second run replaces the zip.
        Assert.Contains("Concluído com sucesso", RunMain(arq))

        Dim prj = File.ReadAllText(Path.Combine(dir, "lote.prj"))
        Assert.StartsWith("PROJCS[""SIRGAS 2000 / UTM zone 22N"",GEOGCS[""SIRGAS 2000"",DATUM[", prj)
        Assert.Contains("PARAMETER[""central_meridian"",-51]", prj)
        Assert.Contains("PARAMETER[""false_northing"",0]", prj)
        Assert.Equal("UTF-8", File.ReadAllText(Path.Combine(dir, "lote.cpg")))

        Dim feats = Shapefile.ReadAllFeatures(Path.Combine(dir, "lote.shp")).ToList()
        Assert.Equal(2, feats.Count)
        ' ID 7 and AREA 100.5 come from the "@" lines as written.
        Assert.Equal(7, Convert.ToInt32(feats(0).Attributes("ID")))
        Assert.Equal(100.5, Convert.ToDouble(feats(0).Attributes("AREA")))
        Assert.Equal(40.0, Convert.ToDouble(feats(0).Attributes("PERIMETRO")))
        ' The geometry's own area is 100, while the AREA attribute stays 100.5.
        Assert.Equal(100.0, feats(0).Geometry.Area, 6)
        ' The second block, which has no "@" lines, gets ID 2 and AREA 0.
        Assert.Equal(2, Convert.ToInt32(feats(1).Attributes("ID")))
        Assert.Equal(0.0, Convert.ToDouble(feats(1).Attributes("AREA")))

        Using z = ZipFile.OpenRead(Path.Combine(dir, "lote.zip"))
            ' The zip holds exactly these five files, compared after sorting by name.
            Assert.Equal({"lote.cpg", "lote.dbf", "lote.prj", "lote.shp", "lote.shx"}, z.Entries.Select(Function(e) e.Name).OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SouthernZonePrj()
        Dim dir = NewTemp()
        ' Zone "22 S" gives EPSG 31982, the same meridian and a false northing of 10000000.
        Assert.Contains("EPSG detectado: 31982", RunMain(Pts(dir, "22 S")))
        Dim prj = File.ReadAllText(Path.Combine(dir, "lote.prj"))
        Assert.Contains("UTM zone 22S", prj)
        Assert.Contains("PARAMETER[""central_meridian"",-51]", prj)
        Assert.Contains("PARAMETER[""false_northing"",10000000]", prj)
    End Sub

    <Fact>
    Public Sub MissingOrEmptyInputWritesNothing()
        Dim dir = NewTemp()
        ' A missing input file prints nothing at all.
        Assert.Equal("", RunMain(Path.Combine(dir, "nada.PTS")))
        Dim arq = Path.Combine(dir, "vazio.PTS")
        ' A block with only two points yields no geometry: the run reports that nothing was found
        ' and writes no file beside the .PTS.
        File.WriteAllLines(arq, {"*shpPolygon", "P1 1 1", "P2 2 2", "*"})
        Assert.Contains("Nenhuma geometria encontrada.", RunMain(arq))
        Assert.Empty(Directory.GetFiles(dir, "vazio.*").Where(Function(f) Not f.EndsWith(".PTS")))
    End Sub
End Class
