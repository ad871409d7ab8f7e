Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports Xunit

' One class: the forms share the module's globals and the registry, so the tests run one by one.
Public Class ConvUtmGeoTests
    ''' <summary>
    ''' Invariant culture makes dotted decimals in the RTCONV report and output files parse the same
    ''' way on a machine of any locale.
    ''' </summary>
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ''' <summary>
    ''' Latin-1 is used both to write the municipality table and to read the STL output, so accented
    ''' names such as "São Teste" keep the same bytes in both directions.
    ''' </summary>
    Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

    ''' <summary>
    ''' Starts both dialog watchers once, before any test opens a dialog; Ui.Start returns at once
    ''' if its thread already exists.
    ''' </summary>
    Shared Sub New()
        Dialogs.Start()
        Ui.Start()
    End Sub

    ''' <summary>
    ''' Each call gets its own GUID-named folder, so output files such as PTS-CONV.TXT from one test
    ''' never meet another test's. The folders are left on disk afterwards.
    ''' </summary>
    Private Shared Function NewTemp() As String
        Dim d = Path.Combine(Path.GetTempPath(), "convutmgeo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Trim lets padded fields such as "  763300" parse.
    ''' </summary>
    Private Shared Function Num(s As String) As Double
        Return Double.Parse(s.Trim(), Inv)
    End Function

    ' Decimal values on the RTCONV lines that begin with dots ("........ = -42.44345199").
    Private Shared Function DotValues(text As String) As List(Of Double)
        ' Multiline makes ^ match at every line start, so only lines that open with a run of dots
        ' count. Group 1 is the first token after "= ". Matches come in report order, so v(0) and
        ' v(1) are the first and second such lines.
        Return Regex.Matches(text, "^\.+\s*= (\S+)", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) Num(m.Groups(1).Value)).ToList()
    End Function

    ''' <summary>
    ''' VXTIPO is written as 0 before the form is built, so the form opens in its plain start mode.
    ''' A hand-off code left by an earlier test would otherwise change that mode, as HandOffButtons
    ''' shows for code 2. Show and DoEvents let Load finish before the combos are set, and the combo
    ''' indices fix the datum, zone, hemisphere and format that the expected numbers assume.
    ''' </summary>
    Private Shared Function OpenUtmGeo() As FormCONVUTMGEO
        Registry.CurrentUser.CreateSubKey("Software\Valnero").SetValue("VXTIPO", 0)
        Dim f As New FormCONVUTMGEO
        f.Show()
        Application.DoEvents()
        Ui.C(Of ComboBox)(f, "ComboBox1").SelectedIndex = 1
        Ui.C(Of ComboBox)(f, "ComboBox2").SelectedIndex = 3   ' SIRGAS2000
        Ui.C(Of ComboBox)(f, "ComboBox3").SelectedIndex = 6   ' 23-45W
        Ui.C(Of ComboBox)(f, "ComboBox4").SelectedIndex = 1   ' S
        Ui.C(Of ComboBox)(f, "ComboBox5").SelectedIndex = 0   ' PT,X,Y
        Return f
    End Function

    ''' <summary>
    ''' PerformClick runs the handler synchronously. A file dialog it opens is answered by Ui's
    ''' watcher thread with FileToOpen. Hand-off buttons dispose the form, so the report is read
    ''' only when the form is still alive; otherwise the result is "".
    ''' </summary>
    Private Shared Function Click(f As Form, name As String) As String
        Ui.C(Of Button)(f, name).PerformClick()
        Application.DoEvents()
        Return If(f.IsDisposed, "", Ui.C(Of TextBox)(f, "RTCONV").Text)
    End Function

    <Fact>
    Public Sub CommandThroughRunnerOpensFormOnMachineWithoutValneroKey()
        ' The runner runs in its own process with HOME set to an empty folder. The runtime keeps
        ' its registry under HOME, so the child starts with no program key, and the last assert
        ' finds the key that Load created there.
        Dim home = NewTemp()
        Dim bin = AppDomain.CurrentDomain.BaseDirectory
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(bin, "HostRunner.exe") & """ """ & Path.Combine(bin, "CONVUTMGEO.dll") & """ CONVUTMGEO --autoclose 2")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.EnvironmentVariables("HOME") = home
        Using p = Process.Start(psi)
            ' Standard output is read to the end before WaitForExit, so a child that fills the
            ' pipe cannot block both processes.
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Assert.Contains("RESULT: nil", out)
            Assert.DoesNotContain("ERROR", out)
        End Using
        ' Load ran and made the key the fresh machine lacked.
        Assert.True(Directory.Exists(Path.Combine(home, ".mono", "registry", "CurrentUser", "software", "valnero")))
    End Sub

    <Fact>
    Public Sub UtmToGeographicOnePoint()
        Dim f = OpenUtmGeo()
        ' E 762300 lies 262300 m east of the 500000 m false easting. That is why the scale factor
        ' comes out above 1, near 1.00045, and the convergence is a little under one degree.
        Ui.C(Of TextBox)(f, "TXTUTMX").Text = "762300"
        Ui.C(Of TextBox)(f, "TXTUTMY").Text = "7468000"
        Dim text = Click(f, "CMDCALCULA")
        Dim v = DotValues(text)
        ' The first dotted value is longitude and the second is latitude, each checked to 6
        ' decimal places.
        Assert.Equal(-42.44345199, v(0), 6)
        Assert.Equal(-22.875377134, v(1), 6)
        Assert.Contains("Convergência Meridiana = -0°59'", text)
        Dim k = Num(Regex.Match(text, "Fator de Escala K = (\S+)").Groups(1).Value)
        Assert.InRange(k, 1.00044, 1.00046)
        f.Close()
    End Sub

    <Fact>
    Public Sub UtmToGeographicFile_SkipsStarredAndShortLines()
        Dim dir = NewTemp()
        Dim arq = Path.Combine(dir, "PTS.TXT")
        ' P1 keeps its elevation as a fourth field, and P2's padded easting must still parse. The
        ' starred P3 and the two-field P4 are dropped, which leaves exactly 2 output rows.
        File.WriteAllLines(arq, {"P1,762300,7468000,850.5", "P2,  763300,7468500", "*P3,762300,7468000", "P4,762300"})
        Dim f = OpenUtmGeo()
        Ui.C(Of ComboBox)(f, "ComboBox8").SelectedIndex = 2   ' LON dec, LAT dec
        ' Must be set before the click, because the watcher reads it only when the open dialog
        ' appears.
        Ui.FileToOpen = arq
        Click(f, "CMDSELECIONA")
        f.Close()
        ' The output file is written beside the input, with "-CONV" added before the extension.
        Dim rows = File.ReadAllLines(Path.Combine(dir, "PTS-CONV.TXT")).Select(Function(l) l.Split(","c)).ToList()
        Assert.Equal(2, rows.Count)
        Assert.Equal("P1", rows(0)(0))
        Assert.Equal(-42.44345199, Num(rows(0)(1)), 6)
        Assert.Equal(-22.875377134, Num(rows(0)(2)), 6)
        ' Fields after X and Y are copied through as text, unchanged.
        Assert.Equal("850.5", rows(0)(3))
        Assert.Equal("P2", rows(1)(0))
        Assert.Equal(-42.43379768, Num(rows(1)(1)), 6)
        Assert.Equal(-22.87070795, Num(rows(1)(2)), 6)
        ' The path of the last converted file is saved under the CONVUTMGEO subkey.
        Assert.Equal(arq, Registry.CurrentUser.OpenSubKey("Software\Valnero\CONVUTMGEO").GetValue("VXARQR"))
    End Sub

    <Fact>
    Public Sub UtmToGeographicFile_AFailedRunLeavesTheNextRunWorking()
        Dim dir = NewTemp()
        Dim bad = Path.Combine(dir, "BAD.TXT")
        ' An easting far off the grid stops the conversion with an arithmetic error at the second line.
        File.WriteAllLines(bad, {"P1,762300,7468000", "P2,1000000000,7468000"})
        Dim arq = Path.Combine(dir, "PTS.TXT")
        File.WriteAllLines(arq, {"P1,762300,7468000"})
        Dim f = OpenUtmGeo()
        Ui.C(Of ComboBox)(f, "ComboBox8").SelectedIndex = 2
        Ui.FileToOpen = bad
        ' The exception escapes PerformClick and therefore Click. The next run on the same form
        ' must still write a file with only its one point.
        Assert.ThrowsAny(Of ArithmeticException)(Sub() Click(f, "CMDSELECIONA"))
        Ui.FileToOpen = arq
        Click(f, "CMDSELECIONA")
        f.Close()
        Assert.Single(File.ReadAllLines(Path.Combine(dir, "PTS-CONV.TXT")))
    End Sub

    ''' <summary>
    ''' Only the mode combo changes after OpenUtmGeo, so the datum, zone and hemisphere chosen there
    ''' still apply in STL/PTL mode.
    ''' </summary>
    Private Shared Function OpenStl(arqPontos As String) As FormCONVUTMGEO
        Dim f = OpenUtmGeo()
        Ui.C(Of ComboBox)(f, "ComboBox1").SelectedIndex = 2   ' UTM -> STL / PTL
        Ui.FileToOpen = arqPontos
        Return f
    End Function

    <Fact>
    Public Sub UtmToStlFileWithMunicipalityTable()
        Dim dll = GetType(FormCONVUTMGEO).Assembly.Location
        ' The table goes beside the assembly, where BTRECMUN loads it. Its single row has as
        ' origin the exact geographic point of P1 (E 762300, N 7468000), so P1 must land on X0, Y0
        ' = 150000, 250000.
        Dim tabela = Path.Combine(Path.GetDirectoryName(dll), "MUNICIPIOS_STL.TXT")
        File.WriteAllLines(tabela, {"MUNICIPIO;UF;LAT_ORIGEM;LON_ORIGEM;HT;X0;Y0;FONTE;DATA", "São Teste;RJ;-22.875377134;-42.443451990;0;150000;250000;teste;01/01/2026"}, Latin1)
        Dim dir = NewTemp()
        Dim arq = Path.Combine(dir, "lev.txt")
        ' LONGE lies 100 km east of the origin and is the one rejected point. The "; comentario"
        ' line and the short "X,1" line produce neither an output row nor a rejection.
        File.WriteAllLines(arq, {"P1,762300,7468000", "P2,763300,7468000,0.5,MARCO", "LONGE,862300,7468000", "; comentario", "X,1"})
        Dim f = OpenStl(arq)
        Ui.C(Of RadioButton)(f, "RBSTL").Checked = True
        Click(f, "BTRECMUN")
        Dim cb = Ui.C(Of ComboBox)(f, "CBMUNIC")
        ' Item 0 holds something other than a table row; the row appears as "name - UF". Selecting
        ' it copies the longitude text exactly as written, all nine decimals included.
        Assert.Equal("São Teste - RJ", cb.Items(1))
        cb.SelectedIndex = 1
        Assert.Equal("-42.443451990", Ui.C(Of TextBox)(f, "TXTLON0").Text)
        Dim text = Click(f, "CMDSELECIONA")
        f.Close()
        Assert.Contains("Rejeitadas ....... 1", text)
        ' Lines that start with "*" are headers or comments in the STL output, so only point rows
        ' remain.
        Dim rows = File.ReadAllLines(Path.Combine(dir, "lev-STL.txt"), Latin1).Where(Function(l) Not l.StartsWith("*")).Select(Function(l) l.Split(","c)).ToList()
        Assert.Equal(2, rows.Count)
        Assert.Equal(150000.0, Num(rows(0)(1)), 2)
        Assert.Equal(250000.0, Num(rows(0)(2)), 2)
        ' 1000 m of UTM grid east is 1000 / k on the local plane (k = 1.00045 here).
        Dim dx = Num(rows(1)(1)) - 150000.0, dy = Num(rows(1)(2)) - 250000.0
        ' 1000 / 1.00045 ≈ 999.55, so the distance must fall between 999.5 and 999.6.
        Assert.InRange(Math.Sqrt(dx * dx + dy * dy), 999.5, 999.6)
        Assert.Equal({"0.5", "MARCO"}, rows(1).Skip(3).ToArray())
        ' The rejected point is one comment line, whatever the platform's line end.
        Assert.Contains(File.ReadAllLines(Path.Combine(dir, "lev-STL.txt"), Latin1), Function(l) l.StartsWith("*REJEITADO LONGE") AndAlso l.Contains("excede o limite"))
        ' A second file with "-CONV" added is also written beside the first.
        Assert.True(File.Exists(Path.Combine(dir, "lev-STL-CONV.txt")))
        ' Seconds that round up at the given places carry into the minutes.
        Assert.Equal("+0°01'00.000""", ModSTL.STL_GMS(59.9996, 3))
        ' The sign stands before the degrees even when the degrees are 0.
        Assert.Equal("-0°00'10.000""", ModSTL.STL_GMS(-9.9996, 3))
    End Sub

    <Fact>
    Public Sub UtmToPtlFile()
        Dim dir = NewTemp()
        Dim arq = Path.Combine(dir, "lev.txt")
        File.WriteAllLines(arq, {"P1,762300,7468000", "P2,763300,7468000"})
        Dim f = OpenStl(arq)
        Ui.C(Of RadioButton)(f, "RBPTL").Checked = True
        ' The reference point is P1's own UTM position, placed at local 1000, 1000 with height 0.
        ' P1 must therefore come out exactly there.
        Ui.C(Of TextBox)(f, "TXTEAM").Text = "762300"
        Ui.C(Of TextBox)(f, "TXTNAM").Text = "7468000"
        Ui.C(Of TextBox)(f, "TXTXLOC").Text = "1000"
        Ui.C(Of TextBox)(f, "TXTYLOC").Text = "1000"
        Ui.C(Of TextBox)(f, "TXTHTA").Text = "0"
        Click(f, "CMDSELECIONA")
        f.Close()
        Dim rows = File.ReadAllLines(Path.Combine(dir, "lev-PTL.txt")).Where(Function(l) Not l.StartsWith("*")).Select(Function(l) l.Split(","c)).ToList()
        Assert.Equal({"P1", "1000.000", "1000.000"}, rows(0))
        ' P2 is 1000 grid metres east, which is about 999.55 local metres after the scale factor:
        ' 1000 + 999.55.
        Assert.InRange(Num(rows(1)(1)), 1999.5, 1999.6)
        ' Both points share one northing, so Y stays 1000.000 to three places.
        Assert.Equal("1000.000", rows(1)(2))
    End Sub

    ''' <summary>
    ''' Latitude and longitude are passed as degree, minute and second text triples. VXTIPO is reset
    ''' for the same reason as in OpenUtmGeo.
    ''' </summary>
    Private Shared Function GeoUtm(lat As String(), lon As String()) As FormCONVGEOUTM
        Registry.CurrentUser.CreateSubKey("Software\Valnero").SetValue("VXTIPO", 0)
        Dim f As New FormCONVGEOUTM
        f.Show()
        Application.DoEvents()
        Ui.C(Of TextBox)(f, "TXTLAG").Text = lat(0)
        Ui.C(Of TextBox)(f, "TXTLAM").Text = lat(1)
        Ui.C(Of TextBox)(f, "TXTLAS").Text = lat(2)
        Ui.C(Of TextBox)(f, "TXTLOG").Text = lon(0)
        Ui.C(Of TextBox)(f, "TXTLOM").Text = lon(1)
        Ui.C(Of TextBox)(f, "TXTLOS").Text = lon(2)
        Ui.C(Of ComboBox)(f, "ComboBox5").SelectedIndex = 1   ' W
        Ui.C(Of ComboBox)(f, "ComboBox6").SelectedIndex = 1   ' S
        Return f
    End Function

    <Fact>
    Public Sub GeographicToUtmOnePoint()
        Dim f = GeoUtm({"22", "45", "0"}, {"42", "30", "0"})
        Dim text = Click(f, "CMDCALCULA")
        Assert.Equal(756730.702, Num(Ui.C(Of TextBox)(f, "TXTUTMX").Text), 2)
        Assert.Equal(7481987.822, Num(Ui.C(Of TextBox)(f, "TXTUTMY").Text), 2)
        ' The report line must carry the same text as the box, so box and report share one format.
        Assert.Contains("UTM Y  = " & Ui.C(Of TextBox)(f, "TXTUTMY").Text, text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ZeroDegreesKeepsMinutesAndHemisphere()
        ' 0°30'S 51°30'W: N 9944732.844 is 55267 m below the 10000000 m false northing, about half
        ' a degree south. If the hemisphere were lost with the 0 degrees, N would be near 55267. E
        ' below 500000 puts the point half a degree west of its zone's -51 meridian.
        Dim f = GeoUtm({"0", "30", "0"}, {"51", "30", "0"})
        Click(f, "CMDCALCULA")
        Assert.Equal(444363.912, Num(Ui.C(Of TextBox)(f, "TXTUTMX").Text), 2)
        Assert.Equal(9944732.844, Num(Ui.C(Of TextBox)(f, "TXTUTMY").Text), 2)
        f.Close()
    End Sub

    <Fact>
    Public Sub BlankDegreesGiveNoUtm()
        Dim f = GeoUtm({"", "45", "0"}, {"42", "30", "0"})
        ' An empty degrees field fails in VB's string-to-number conversion, and the
        ' InvalidCastException escapes through Click.
        Assert.Throws(Of InvalidCastException)(Sub() Click(f, "CMDCALCULA"))
        f.Close()
    End Sub

    <Fact>
    Public Sub HandOffButtonsRecordExitCodeAndSettings()
        Dim f = OpenUtmGeo()
        Ui.C(Of ComboBox)(f, "ComboBox5").SelectedIndex = 1
        ' The hand-off button disposes the form and writes its exit code and settings to the
        ' registry. VXIARQU follows the ComboBox5 index set just before.
        Click(f, "BTINDIPT")
        Assert.True(f.IsDisposed)
        Dim k = Registry.CurrentUser.OpenSubKey("Software\Valnero")
        Assert.Equal(2, k.GetValue("VXTIPO"))
        Assert.Equal(1, k.GetValue("VXIARQU"))
        Assert.Equal(1, k.GetValue("VXIEW"))
        Assert.Equal(0, k.GetValue("VXIEXT"))
        ' Code 2 brings the form back in UTM -> Geographic mode with the saved point.
        Dim f2 As New FormCONVUTMGEO
        f2.Show()
        Application.DoEvents()
        Assert.Equal(1, Ui.C(Of ComboBox)(f2, "ComboBox5").SelectedIndex)
        Click(f2, "CMDVIDEO2")
        Assert.Equal(4, Registry.CurrentUser.OpenSubKey("Software\Valnero").GetValue("VXTIPO"))

        ' This uses the same point as GeographicToUtmOnePoint, so the saved easting is the same
        ' 756730.702, stored as text.
        Dim g = GeoUtm({"22", "45", "0"}, {"42", "30", "0"})
        Click(g, "CMDCALCULA")
        Click(g, "BTMARCAPT")
        k = Registry.CurrentUser.OpenSubKey("Software\Valnero")
        Assert.Equal(3, k.GetValue("VXTIPO"))
        Assert.Equal("756730.702", k.GetValue("VXUTMX"))
    End Sub

    <Fact>
    Public Sub NonNumericCoordinateIsRejected()
        ' Bad input in the file: a non-numeric coordinate gives 0 and the point is rejected.
        Dim dir = NewTemp()
        Dim arq = Path.Combine(dir, "bad.txt")
        File.WriteAllLines(arq, {"P1,abc,7468000"})
        Dim f = OpenStl(arq)
        Ui.C(Of RadioButton)(f, "RBSTL").Checked = True
        ' The origin is typed in by hand here instead of taken from the table. It is the same
        ' point the table test uses.
        Ui.C(Of TextBox)(f, "TXTLAT0").Text = "-22.875377134"
        Ui.C(Of TextBox)(f, "TXTLON0").Text = "-42.443451990"
        Dim text = Click(f, "CMDSELECIONA")
        f.Close()
        Assert.Contains("Rejeitadas ....... 1", text)
    End Sub
End Class
