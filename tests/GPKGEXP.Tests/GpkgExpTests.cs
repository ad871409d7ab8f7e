/*
 * Drives A-GPKGEXPVB.exe under mono on .PTS text inputs and checks both what it prints and the
 * GeoPackage it writes beside the input, queried through sqlite3. The main test writes two @LAYER
 * blocks with a comment line between them. It expects one features table per layer, with the space
 * in the layer name turned into an underscore, and SRS 4326 for both. Geometry blobs are compared
 * byte for byte against values built by Hex. The error test covers a missing file, a layer with no
 * numeric coordinates and no arguments at all, each ending with exit code 1.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Xunit;

// A-GPKGEXPVB.exe is run as the program it is (its Main ends with Environment.Exit on errors);
// the GeoPackage is read back with the sqlite3 command-line shell.
public class GpkgExpTests
{
    static string NewTemp()
    {
        string d = Path.Combine(Path.GetTempPath(), "gpkgexp-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(d);
        return d;
    }

    static string Run(string file, string args, out int exitCode)
    {
        var psi = new ProcessStartInfo(file, args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
        using (var p = Process.Start(psi))
        {
            // Stderr is appended after all of stdout, so the merged text does not keep the order
            // in which the two streams were written.
            string output = p.StandardOutput.ReadToEnd() + p.StandardError.ReadToEnd();
            p.WaitForExit();
            exitCode = p.ExitCode;
            return output;
        }
    }

    static string Program(string args, out int exitCode)
    {
        return Run("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "A-GPKGEXPVB.exe") + "\" " + args, out exitCode);
    }

    static string Sql(string gpkg, string sql)
    {
        int rc;
        // The SQL goes on the command line inside double quotes, so statements passed here must
        // not contain double quotes; several statements separated by ";" print their results one
        // after another.
        string r = Run("sqlite3", "\"" + gpkg + "\" \"" + sql + "\"", out rc);
        Assert.Equal(0, rc);
        // Normalising line ends and trimming lets multi-row results be compared as "a|b\nc|d",
        // using sqlite3's default "|" column separator.
        return r.Replace("\r\n", "\n").Trim();
    }

    static string Hex(params object[] parts)
    {
        // Each part becomes bytes by its runtime type: a byte gives one byte, an int gives four,
        // and anything else is cast to double and gives eight. All of them come from BitConverter
        // in the machine's byte order, which the asserts expect to match the little-endian blobs.
        var bytes = parts.SelectMany(p => p is byte ? new[] { (byte)p } : p is int ? BitConverter.GetBytes((int)p) : BitConverter.GetBytes((double)p));
        return string.Concat(bytes.Select(b => b.ToString("X2")));
    }

    [Fact]
    public void PtsWithTwoLayersToGeoPackage()
    {
        string dir = NewTemp();
        string pts = Path.Combine(dir, "levantamento.PTS");
        File.WriteAllLines(pts, new[] {
            "@LAYER=Marcos", "*shpPoint", "-42.5 -22.75", "*", "*shpPoint", "-42.4 -22.7", "*",
            "*** comentario", "@LAYER=Divisa lote", "*shpPolygon", "-42.5 -22.75", "-42.4 -22.75", "-42.4 -22.7", "-42.5 -22.75", "*" });
        int rc;
        string output = Program("\"" + pts + "\"", out rc);
        Assert.Equal(0, rc);
        string gpkg = Path.Combine(dir, "levantamento.gpkg");
        Assert.Contains("OK - 3 feicoes gravadas em: " + gpkg, output);

        // 1196444487 is the application_id value the GeoPackage standard assigns to its files.
        Assert.Equal("1196444487", Sql(gpkg, "PRAGMA application_id;"));
        Assert.Equal("Divisa_lote|POLYGON|4326\nMarcos|POINT|4326", Sql(gpkg, "SELECT table_name, geometry_type_name, srs_id FROM gpkg_geometry_columns ORDER BY 1;"));
        Assert.Equal("Divisa_lote|features\nMarcos|features", Sql(gpkg, "SELECT table_name, data_type FROM gpkg_contents ORDER BY 1;"));

        // Header as the GeoPackage standard lays it out: 'G','P', version 0, flags 3
        // (little-endian, envelope minX,maxX,minY,maxY), SRS id 4326 and the four envelope
        // doubles. Then comes WKB with byte order 1, type 1 (Point), X and Y. The point is the
        // second one in file order, hence fid = 2.
        string point2 = Hex((byte)0x47, (byte)0x50, (byte)0, (byte)3, 4326, -42.4, -42.4, -22.7, -22.7, (byte)1, 1, -42.4, -22.7);
        Assert.Equal("2\n" + point2, Sql(gpkg, "SELECT count(*) FROM Marcos; SELECT hex(geom) FROM Marcos WHERE fid = 2;"));
        // WKB type 3 (Polygon) with 1 ring of 4 points, the last repeating the first; the envelope
        // spans -42.5..-42.4 in X and -22.75..-22.7 in Y.
        string polygon = Hex((byte)0x47, (byte)0x50, (byte)0, (byte)3, 4326, -42.5, -42.4, -22.75, -22.7, (byte)1, 3, 1, 4,
            -42.5, -22.75, -42.4, -22.75, -42.4, -22.7, -42.5, -22.75);
        Assert.Equal(polygon, Sql(gpkg, "SELECT hex(geom) FROM Divisa_lote;"));
    }

    [Fact]
    public void MissingOrEmptyInputEndsWithExitCode1()
    {
        string dir = NewTemp();
        int rc;
        Assert.Contains("ERRO: arquivo nao encontrado", Program("\"" + Path.Combine(dir, "nada.PTS") + "\"", out rc));
        Assert.Equal(1, rc);
        string vazio = Path.Combine(dir, "vazio.PTS");
        // The only line under *shpPoint is not numeric, so no feature is read; the program must
        // fail and must not leave vazio.gpkg behind.
        File.WriteAllLines(vazio, new[] { "@LAYER=X", "*shpPoint", "sem coordenadas", "*" });
        Assert.Contains("ERRO: nenhuma feicao encontrada no PTS", Program("\"" + vazio + "\"", out rc));
        Assert.Equal(1, rc);
        Assert.False(File.Exists(Path.Combine(dir, "vazio.gpkg")));
        // An empty argument string starts the program with no arguments, which must also end with
        // exit code 1.
        Program("", out rc);
        Assert.Equal(1, rc);
    }
}
