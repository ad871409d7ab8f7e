/*
 * Writes small shapefiles with NetTopologySuite, calls SHPIMPVB.Program.Main in-process through
 * reflection while capturing Console.Out, and checks the text file Main produces. The tests fix
 * the output format record by record. They also fix the default output path: the same folder and
 * base name with a .TXT extension when only the .shp is given. They check that accented DBF text
 * is decoded through the code page named in a .cpg file, and that shapes stay paired with DBF rows
 * when a row is marked deleted. Finally they check the messages for missing files and missing
 * arguments. Each test works in its own new temp folder, so generated files never clash.
 */
using System;
using System.IO;
using System.Text;
using NetTopologySuite.Features;
using NetTopologySuite.Geometries;
using NetTopologySuite.IO.Esri;
using Xunit;

public class ShpImpTests
{
    static readonly GeometryFactory Gf = new GeometryFactory();

    static string NewTemp()
    {
        string d = Path.Combine(Path.GetTempPath(), "shpimp-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(d);
        return d;
    }

    // Runs the program's Main as the command line does and returns what it printed.
    static string RunMain(params string[] args)
    {
        // Main is looked up as a non-public static method and invoked directly; an exception
        // thrown inside it reaches the test wrapped in a TargetInvocationException.
        var main = typeof(SHPIMPVB.ShpFeatureImp).Assembly.GetType("SHPIMPVB.Program")
            .GetMethod("Main", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic);
        var old = Console.Out;
        var sw = new StringWriter();
        // Console.Out is swapped in a try/finally, so the console is restored even when Main
        // throws.
        Console.SetOut(sw);
        try { main.Invoke(null, new object[] { args }); }
        finally { Console.SetOut(old); }
        return sw.ToString();
    }

    /// <summary>
    /// F attaches a string NOME and a numeric VALOR, which the program prints as "** NOME;" and "**
    /// VALOR;" lines after each "** REGISTRO;" line.
    /// </summary>
    static Feature F(Geometry g, string nome, double valor)
    {
        var a = new AttributesTable();
        a.Add("NOME", nome);
        a.Add("VALOR", valor);
        return new Feature(g, a);
    }

    [Fact]
    public void PointsAndPolygonToText()
    {
        string dir = NewTemp();
        string pts = Path.Combine(dir, "marcos.shp");
        Shapefile.WriteAllFeatures(new[] {
            F(Gf.CreatePoint(new Coordinate(762300.5, 7468000.25)), "M1", 1.5),
            F(Gf.CreatePoint(new Coordinate(762310, 7468010)), "M2", 2) }, pts);
        string outPts = Path.Combine(dir, "marcos.txt");
        Assert.Contains("OK. Gerado: " + outPts, RunMain(pts, outPts));
        // The points are reported as shpPointZ with Z printed as 0. Each point line carries a
        // five-digit index, X, Y, Z and 01. Numbers print with a period and without trailing
        // zeros, so 1.5 stays 1.5 and 2.0 prints as 2.
        Assert.Equal(
            "* SHAPE TIPO;shpPointZ\n* REGISTROS;2\n" +
            "** REGISTRO;1\n** NOME;M1\n** VALOR;1.5\n** PARTES;1\n** PARTE;1\n** PONTOS;1\n*** 00001;762300.5;7468000.25;0;01\n" +
            "** REGISTRO;2\n** NOME;M2\n** VALOR;2\n** PARTES;1\n** PARTE;1\n** PONTOS;1\n*** 00001;762310;7468010;0;01\n",
            File.ReadAllText(outPts).Replace("\r\n", "\n"));

        string pol = Path.Combine(dir, "lote.shp");
        // The ring is closed, so all five vertices, including the repeated (0,0), are expected in
        // PONTOS in the order given here.
        var ring = Gf.CreatePolygon(new[] { new Coordinate(0, 0), new Coordinate(0, 10), new Coordinate(10, 10), new Coordinate(10, 0), new Coordinate(0, 0) });
        Shapefile.WriteAllFeatures(new[] { F(ring, "Lote 1", 100) }, pol);
        // With only the .shp path, the output is expected at lote.TXT in the same folder.
        RunMain(pol);
        Assert.Equal(
            "* SHAPE TIPO;shpPolygon\n* REGISTROS;1\n** REGISTRO;1\n** NOME;Lote 1\n** VALOR;100\n** PARTES;1\n** PARTE;1\n** PONTOS;5\n" +
            "*** 00001;0;0;0;01\n*** 00002;0;10;0;01\n*** 00003;10;10;0;01\n*** 00004;10;0;0;01\n*** 00005;0;0;0;01\n",
            File.ReadAllText(Path.Combine(dir, "lote.TXT")).Replace("\r\n", "\n"));
    }

    [Theory]
    [InlineData("1252")]
    [InlineData("ANSI 1252")]
    public void AccentedTextWithCodePageNumberInCpg(string cpg)
    {
        string dir = NewTemp();
        string shp = Path.Combine(dir, "lote.shp");
        // The DBF is written in Windows-1252, so the accented letters are single bytes that decode
        // correctly only through the .cpg. Both the bare number and the "ANSI 1252" form must
        // work, and the output is read back as UTF-8.
        Shapefile.WriteAllFeatures(new[] { F(Gf.CreatePoint(new Coordinate(1, 2)), "Área São João", 1) }, shp, encoding: Encoding.GetEncoding(1252));
        File.WriteAllText(Path.ChangeExtension(shp, ".cpg"), cpg);
        RunMain(shp);
        Assert.Contains("** NOME;Área São João\n", File.ReadAllText(Path.Combine(dir, "lote.TXT"), Encoding.UTF8).Replace("\r\n", "\n"));
    }

    // A .cpg naming a code page the runtime does not know is said; the text is then read as UTF-8.
    [Fact]
    public void UnknownCpgIsReported()
    {
        string dir = NewTemp();
        string shp = Path.Combine(dir, "lote.shp");
        Shapefile.WriteAllFeatures(new[] { F(Gf.CreatePoint(new Coordinate(1, 2)), "Lote", 1) }, shp);
        File.WriteAllText(Path.ChangeExtension(shp, ".cpg"), "CP1252");
        Assert.Contains("Aviso: .cpg", RunMain(shp));
    }

    // A deleted DBF record keeps its place, so the next shape keeps its own attributes.
    [Fact]
    public void DeletedDbfRecordKeepsShapePairing()
    {
        string dir = NewTemp();
        string shp = Path.Combine(dir, "marcos.shp");
        Shapefile.WriteAllFeatures(new[] {
            F(Gf.CreatePoint(new Coordinate(1, 2)), "M1", 1),
            F(Gf.CreatePoint(new Coordinate(3, 4)), "M2", 2) }, shp);
        string dbf = Path.ChangeExtension(shp, ".dbf");
        byte[] b = File.ReadAllBytes(dbf);
        // A dBASE header stores its own length as a 16-bit little-endian value at offset 8, so
        // that offset is the first record's deletion flag; writing '*' there marks M1's row
        // deleted.
        b[BitConverter.ToInt16(b, 8)] = (byte)'*';
        File.WriteAllBytes(dbf, b);
        RunMain(shp);
        string text = File.ReadAllText(Path.Combine(dir, "marcos.TXT")).Replace("\r\n", "\n");
        Assert.DoesNotContain("** NOME;M1\n", text);
        // REGISTRO 2 still carries M2's values, so rows are matched to shapes by position and the
        // numbering keeps the deleted row's slot.
        Assert.Contains("** REGISTRO;2\n** NOME;M2\n** VALOR;2\n", text);
    }

    [Fact]
    public void MissingFilesAreReported()
    {
        string dir = NewTemp();
        Assert.Contains("ERRO: Arquivo .shp não encontrado.", RunMain(Path.Combine(dir, "nada.shp")));
        string shp = Path.Combine(dir, "so.shp");
        Shapefile.WriteAllFeatures(new[] { F(Gf.CreatePoint(new Coordinate(1, 2)), "A", 1) }, shp);
        // With the .dbf removed, the program must stop with an error before any output file is
        // written.
        File.Delete(Path.ChangeExtension(shp, ".dbf"));
        Assert.Contains("ERRO: Arquivo obrigatório ausente: ", RunMain(shp));
        Assert.False(File.Exists(Path.Combine(dir, "so.TXT")));
        // With no arguments, Main must print the usage line rather than throw.
        Assert.Contains("Uso: A-SHPIMPVB.exe", RunMain());
    }
}
