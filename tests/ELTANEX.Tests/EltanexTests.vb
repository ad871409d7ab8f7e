' Tests of the ELTANEX Lisp functions, called as the host calls them: a ResultBuffer in,
' the returned ResultBuffer (or value) read back. Files are made in a temp folder per test.
Imports ELTANEX

Public Class EltanexTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder and its own
    ''' ClassELTANEX.
    ''' </summary>
    Private ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "eltanex-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Cad As New ClassELTANEX

    Public Sub New()
        Directory.CreateDirectory(Temp)
        Dialogs.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' A failed delete, such as a file still held open, is ignored so it cannot fail the
            ' test.
            Directory.Delete(Temp, True)
        Catch
        End Try
    End Sub

    ' Lisp arguments as the host types them: Short -> Int16, Double -> real, String -> text.
    Private Shared Function Rb(ParamArray values() As Object) As ResultBuffer
        Dim buffer As New ResultBuffer()
        For Each v In values
            ' Any value that is neither Short nor Double, a string included, gets the text code.
            ' An Integer literal would also fall through to text, which is why the tests wrap
            ' integer arguments in CShort.
            Dim code As Integer = If(TypeOf v Is Short, 5003, If(TypeOf v Is Double, 5001, 5005))
            buffer.Add(New TypedValue(code, v))
        Next
        Return buffer
    End Function

    Private Shared Function Vals(result As Object) As Object()
        ' Only for results that are a ResultBuffer. Functions that return a single value, such as
        ' FCDEGGMS2, are read directly, since the cast would throw.
        Return CType(result, ResultBuffer).AsArray().Select(Function(t) t.Value).ToArray()
    End Function

    ''' <summary>
    ''' Climbs from the test's bin folder until a folder holding "stubs" is found, then joins the
    ''' parts onto it. Past the root, GetDirectoryName gives Nothing and Path.Combine throws.
    ''' </summary>
    Private Shared Function Repo(ParamArray parts() As String) As String
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c, "\"c))
        Loop
        Return Path.Combine({dir}.Concat(parts).ToArray())
    End Function

    ' Runs the modal dialog that open() shows, and hands the form (once shown) to drive() on its own thread.
    Private Shared Function WithDialog(formName As String, drive As Action(Of Form), open As Func(Of Object)) As Object
        Dim watcher As New Thread(
            Sub()
                For i = 1 To 200
                    Thread.Sleep(50)
                    Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = formName AndAlso Dialogs.Drivable(x))
                    If f IsNot Nothing Then
                        f.Invoke(New MethodInvoker(Sub() drive(f)))
                        Return
                    End If
                Next
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Return open()
    End Function

    Private Shared Sub Near(expected As Double, actual As Object, tolerance As Double)
        Assert.InRange(CDbl(actual), expected - tolerance, expected + tolerance)
    End Sub

    ' A SIRGAS 2000 point (-23.5, -46.6) in UTM 23S is N 7400218.8603, E 336625.1319 (GDAL/PROJ);
    ' in RTM (k0 0.999995, FE 400000, FN 5000000, MC -45) N 2399191.5358, E 236560.5730.
    <Fact>
    Public Sub UtmAndTransverseMercatorForwardAndInverse()
        ' Arguments are datum 3, latitude, longitude and a flag. The third result is 45, the
        ' magnitude of zone 23's central meridian: 6·23 − 183 = −45.
        Dim fwd = Vals(Cad.FCGEOUTM2(Rb(CShort(3), -23.5, -46.6, CShort(0))))
        Near(7400218.8603, fwd(0), 0.001) : Near(336625.1319, fwd(1), 0.001) : Assert.Equal(45.0, CDbl(fwd(2)))
        Dim fwd1 = Vals(Cad.FCGEOUTM(Rb(CShort(3), -23.5, -46.6)))
        Near(7400218.8603, fwd1(0), 0.001) : Near(336625.1319, fwd1(1), 0.001)

        ' The inverse takes easting before northing, then the meridian and hemisphere letters. A
        ' tolerance of 1e-8° is about 1 mm on the ground.
        Dim inv = Vals(Cad.FCUTMGEO2(Rb(CShort(3), 336625.1319, 7400218.8603, CShort(45), "S", "W")))
        Near(-23.5, inv(0), 0.00000001) : Near(-46.6, inv(1), 0.00000001)
        Dim inv1 = Vals(Cad.FCUTMGEO(Rb(CShort(3), 336625.1319, 7400218.8603, CShort(45))))
        Near(-23.5, inv1(0), 0.00000001) : Near(-46.6, inv1(1), 0.00000001)

        Dim rtm = Vals(Cad.FCGEORTM(Rb(CShort(3), -23.5, -46.6, CShort(45), "S", "W")))
        Near(2399191.5358, rtm(0), 0.001) : Near(236560.573, rtm(1), 0.001)
        ' FCRTMGEO hands back the point that FCGEORTM came from, with no message box of its own.
        Dim back = Vals(Cad.FCRTMGEO(Rb(CShort(3), CDbl(rtm(1)), CDbl(rtm(0)), CShort(45), "S", "W")))
        Assert.DoesNotContain(Dialogs.Seen, Function(m) m.StartsWith("E4 = "))
        Near(-23.5, back(0), 0.0000001) : Near(-46.6, back(1), 0.0000001)
        Near(-23.5, back(0), 0.000000001)
        ' With explicit parameters (meridian 45, 500000, 10000000, 0.9996) matching zone 23S, the
        ' general form must reproduce the UTM result.
        Dim tm = Vals(Cad.FCGEORTM2(Rb(CShort(3), -23.5, -46.6, 45.0, 500000.0, 10000000.0, 0.9996, "S", "W")))
        Near(7400218.8603, tm(0), 0.001) : Near(336625.1319, tm(1), 0.001)

        ' Three seconds decimals follow from the Short argument 3, and the sign becomes the letter
        ' S.
        Assert.Equal("23°30'00.000""S", Cad.FCDEGGMS2(Rb(-23.5, "LAT", CShort(3))))
    End Sub

    ' SAD-69 (-23.5, -46.6, 800 m) to SIRGAS 2000 with the IBGE shift (-67.35, 3.88, -38.22) is
    ' (-23.5004892538, -46.6004529357, 793.1237 m).
    <Fact>
    Public Sub DatumShiftOfAKnownPoint()
        Dim geo = Vals(Cad.FCADTUM2(Rb(CShort(0), CShort(3), -23.5, -46.6, 800.0)))
        Near(-23.5004892538, geo(0), 0.000000001) : Near(-46.6004529357, geo(1), 0.000000001)
        Near(793.1237, geo(2), 0.001)
        ' The same shift by FCADTUM is held to looser bounds: 1e-6°, about 0.1 m, and 1 cm in
        ' height.
        Dim molodensky = Vals(Cad.FCADTUM(Rb(CShort(0), CShort(3), -23.5, -46.6, 800.0)))
        Near(-23.5004892538, molodensky(0), 0.000001) : Near(-46.6004529357, molodensky(1), 0.000001)
        Near(793.1237, molodensky(2), 0.01)
    End Sub

    ' The GDAL scripts (stand-ins in stubs/gdal handing on to gdaltransform), through cmd /c and started directly.
    <Fact>
    Public Sub GdalScriptConversions()
        For Each f In Directory.GetFiles(Repo("stubs", "gdal"))
            File.Copy(f, Path.Combine(Temp, Path.GetFileName(f)))
        Next
        ' drv, the temp folder plus "/", is passed first to each function, which runs the copied
        ' scripts from there. PATH is prefixed once per process with the folder holding cmd and
        ' stays that way.
        Directory.CreateDirectory(Path.Combine(Temp, "GDAL"))
        Dim cmdDir = Repo("stubs", "programs", "cmd", "bin", "Debug")
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        If Not oldPath.Contains(cmdDir) Then Environment.SetEnvironmentVariable("PATH", cmdDir & Path.PathSeparator & oldPath)
        Dim drv = Temp & "/"

        ' The easting uses a comma decimal and the northing a dot; both must be read. The results
        ' come back as invariant-format text, with 1 in the third slot on success.
        Dim geo = Vals(Cad.FCUTMGEO4(Rb(drv, CShort(3), "336625,1319", "7400218.8603")))
        Assert.Equal(1S, CShort(geo(2)))
        Near(-23.5, Double.Parse(CStr(geo(0)), CultureInfo.InvariantCulture), 0.00000001)
        Near(-46.6, Double.Parse(CStr(geo(1)), CultureInfo.InvariantCulture), 0.00000001)

        ' Longitude comes before latitude in this function's arguments.
        Dim utm = Vals(Cad.FCGEOUTM3(Rb(drv, CShort(3), -46.6, -23.5)))
        Assert.Equal(1S, CShort(utm(2)))
        Near(7400218.8603, Double.Parse(CStr(utm(0)), CultureInfo.InvariantCulture), 0.001)

        ' PT-TM06/ETRS89 (-87000, -100000) to Datum 73 / Modified Portuguese Grid, read under pt-BR.
        Dim saved = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
            Dim pt = Vals(Cad.FCUTMUTM4(Rb(drv, CShort(5), CShort(4), "-87000.0", "-100000.0")))
            Assert.Equal(1S, CShort(pt(2)))
            ' The output is Y first and X second: −99998.73 sits next to the input Y of −100000,
            ' and −87002.36 next to the input X of −87000.
            Near(-99998.7326, pt(0), 0.001) : Near(-87002.3563, pt(1), 0.001)
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try

        ' No script output (an ID without a code): zeros and code 0.
        Dim bad = Vals(Cad.FCUTMUTM4(Rb(drv, CShort(1), CShort(4), "1", "2")))
        Assert.Equal({0.0, 0.0}, {CDbl(bad(0)), CDbl(bad(1))})
        Assert.Equal(0S, CShort(bad(2)))
    End Sub

    ' The elevation lookup, answered by the web stand-in's grid (at -23.6, -46.6: 790.2 m).
    <Fact>
    Public Sub ElevationLookup()
        ' Web requests from the library are redirected to a local server started here.
        WebStandIn.Redirect.Install(WebStandIn.Server.Start())
        Dim answer = Vals(Cad.IMPALTGH(Rb("-23.6", "-46.6", "KEY")))
        ' On success the results are status, elevation with seven decimals, and no message. An
        ' empty key gives the denial status with the message in the third slot.
        Assert.Equal({"OK", "790.2000000", Nothing}, answer.Select(Function(v) CStr(v)).ToArray())
        Dim denied = Vals(Cad.IMPALTGH(Rb("-23.6", "-46.6", "")))
        Assert.Equal("REQUEST_DENIED", CStr(denied(0)))
        Assert.Equal("The provided API key is invalid.", CStr(denied(2)))
    End Sub

    ' A single-line KML gets a well-formed _FIX.KML with one coordinate tuple a line and a named placemark.
    <Fact>
    Public Sub SingleLineKmlFixed()
        Dim kml = Path.Combine(Temp, "lote.kml")
        File.WriteAllText(kml, "<?xml version=""1.0"" encoding=""UTF-8""?><kml xmlns=""http://www.opengis.net/kml/2.2""><Document><Placemark><Polygon><outerBoundaryIs><LinearRing><coordinates>-46.6,-23.5,0 -46.7,-23.5,0 -46.7,-23.6,0 -46.6,-23.5,0</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark></Document></kml>")
        Dim fix = CStr(Cad.VALNEROKMLFIX(Rb(kml)))
        ' The fixed file sits beside the source, named with "_FIX" and an upper-case extension.
        Assert.Equal(Path.Combine(Temp, "lote_FIX.KML"), fix)
        Dim doc = XDocument.Load(fix)
        Dim ns As XNamespace = "http://www.opengis.net/kml/2.2"
        Assert.Equal("*", doc.Descendants(ns + "name").Single().Value)
        ' One tuple per line means the text splits on LF; the trim drops the indentation.
        Dim lines = doc.Descendants(ns + "coordinates").Single().Value.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({"-46.6,-23.5,0", "-46.7,-23.5,0", "-46.7,-23.6,0", "-46.6,-23.5,0"}, lines.Select(Function(l) l.Trim()).ToArray())

        ' A KML already on many lines is handed back as it is.
        Dim multi = Path.Combine(Temp, "multi.kml")
        File.WriteAllText(multi, "<?xml version=""1.0""?>" & vbLf & "<kml><Document><coordinates>1,2</coordinates></Document></kml>")
        ' The input path itself comes back for a file that already has more than one line.
        Assert.Equal(multi, CStr(Cad.VALNEROKMLFIX(Rb(multi))))
    End Sub

    ' Image info and conversion on a GeoTIFF the test makes (deflate, EPSG:31983, 2 m pixels), and a rotation.
    <Fact>
    Public Sub ImageInfoConversionAndRotation()
        Dim png = Path.Combine(Temp, "foto.png")
        Using bmp As New Bitmap(40, 30)
            bmp.SetResolution(96, 96)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.SeaGreen)
            End Using
            bmp.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim tif = Path.Combine(Temp, "orto.tif")
        ' 80 m across 40 pixels and 60 m down 30 pixels give the 2 m square pixels checked below.
        ' The upper-left corner is 333000, 7400000.
        Dim p = Process.Start(New ProcessStartInfo("gdal_translate", "-q -of GTiff -co COMPRESS=DEFLATE -a_srs EPSG:31983 -a_ullr 333000 7400000 333080 7399940 """ & png & """ """ & tif & """") With {.UseShellExecute = False})
        p.WaitForExit()

        Dim img As New ClassFCIMG
        Dim info = Vals(img.FCIMGINFO(Rb(tif, CShort(2007))))
        Assert.Equal(1S, CShort(info(0)))
        Assert.Equal({"TIFF", "DEFLATE"}, {CStr(info(1)), CStr(info(6))})
        Assert.Equal({40.0, 30.0, 2.0, 2.0, 333000.0, 7400000.0}, {info(2), info(3), info(8), info(9), info(10), info(11)}.Select(Function(v) CDbl(v)).ToArray())
        Assert.Equal(2S, CShort(info(12)))
        Assert.Equal("SIRGAS 2000 / UTM 23S, MC=-45", CStr(info(16)))

        ' The output is half size, 20×15. Its pixels are therefore 4 m, and the world file's
        ' origin is the centre of the top-left pixel: 333000 + 4/2 = 333002 and 7400000 − 4/2 =
        ' 7399998.
        Dim conv = Vals(img.FCIMGCONV(Rb(tif, "", "JPG", CShort(20))))
        Assert.Equal(1S, CShort(conv(0)))
        Assert.Equal(Path.Combine(Temp, "orto_TPC.jpg"), CStr(conv(1)))
        Assert.Equal({20.0, 15.0}, {CDbl(conv(2)), CDbl(conv(3))})
        Assert.Equal({"4", "0", "0", "-4", "333002", "7399998"}, File.ReadAllLines(Path.Combine(Temp, "orto_TPC.jgw")).Select(Function(l) l.Trim()).ToArray())
        Using jpg As New Bitmap(CStr(conv(1)))
            Assert.Equal(New Size(20, 15), jpg.Size)
        End Using

        ' The result is the source path, while the rotated image is written as myimg.jpg in the
        ' same folder, where its size is checked.
        Assert.Equal(png, CStr(Vals(Cad.FIMGOLE(Rb(png, 30.0)))(0)))
        Using turned As New Bitmap(Path.Combine(Temp, "myimg.jpg"))
            Assert.Equal(New Size(45, 35), turned.Size)
        End Using
    End Sub

    ' NTS-330 records written here (types 1 and 5 kept, 2 skipped) read back; a non-NTS file refused.
    <Fact>
    Public Sub Nts330RecordsReadBack()
        Dim nts = Path.Combine(Temp, "campo.nts")
        Using w As New BinaryWriter(File.Create(nts))
            For Each r In {Tuple.Create(CByte(1), "P1", CByte(65), 7400000.5, 333000.25, 801.125),
                           Tuple.Create(CByte(2), "X", CByte(66), 1.0, 1.0, 1.0),
                           Tuple.Create(CByte(5), "MARCO-2", CByte(1), 7400010.0, 333010.0, 0.0)}
                ' Each record is 64 bytes. Byte 0 is set to 1, byte 3 holds the record type, byte
                ' 14 a code byte, the ASCII name starts at byte 4, and three doubles sit at bytes
                ' 24, 32 and 40.
                Dim rec(63) As Byte
                rec(0) = 1 : rec(3) = r.Item1 : rec(14) = r.Item3
                Text.Encoding.ASCII.GetBytes(r.Item2).CopyTo(rec, 4)
                BitConverter.GetBytes(r.Item4).CopyTo(rec, 24)
                BitConverter.GetBytes(r.Item5).CopyTo(rec, 32)
                BitConverter.GetBytes(r.Item6).CopyTo(rec, 40)
                w.Write(rec)
            Next
        End Using
        ' The check counts all three records, the skipped type 2 included. Reading returns only
        ' the type 1 and 5 records, with numbers as text to three decimals.
        Assert.Equal(3, CInt(Cad.VALNERONTS330CHECK(Rb(nts))))
        Dim read = CType(Cad.VALNERONTS330READ(Rb(nts)), ResultBuffer).AsArray()
        Assert.Equal("(5016,)(5016,)(5005,P1)(5005,7400000.500)(5005,333000.250)(5005,801.125)(5005,A)(5017,)" &
                     "(5016,)(5005,MARCO-2)(5005,7400010.000)(5005,333010.000)(5005,0.000)(5005,V)(5017,)(5017,)",
                     String.Concat(read.Select(Function(t) t.ToString())))

        Dim other = Path.Combine(Temp, "outro.bin")
        File.WriteAllBytes(other, Enumerable.Repeat(CByte(7), 128).ToArray())
        ' A file of the same bytes repeated is not accepted, so the check returns Nothing instead
        ' of a count.
        Assert.Null(Cad.VALNERONTS330CHECK(Rb(other)))
    End Sub

    ' Each dialog returns what was entered.
    <Fact>
    Public Sub DialogsReturnWhatWasEntered()
        Dim sicar = Vals(WithDialog("FormRIDIGITALX",
            Sub(f)
                ' The code is typed with spaces around it and must come back trimmed, after "1".
                f.Controls.Find("TXTCODSICAR", True)(0).Text = "  SP-3550308-ABC123  "
                CType(f.Controls.Find("BTCONSULTAR", True)(0), Button).PerformClick()
            End Sub, Function() Cad.FCRIDIGITALSICAR(Nothing)))
        Assert.Equal({"1", "SP-3550308-ABC123"}, sicar.Select(Function(v) CStr(v)).ToArray())

        Dim code As String = Nothing
        Dim recibo = Vals(WithDialog("FormReciboCAR",
            Sub(f)
                ' The form fills the code box itself, and it is captured before the exit button
                ' closes the dialog.
                code = f.Controls.Find("TXTCODIGO", True)(0).Text
                CType(f.Controls.Find("BTSAIR", True)(0), Button).PerformClick()
            End Sub, Function() Cad.FCRECIBOCAR(Nothing)))
        Assert.Equal("OK", CStr(recibo(0)))
        Assert.Equal("RJ-3300000-0123456789ABCDEF0123456789ABCDEF", code)
    End Sub

    ' SIGCAR.ZIP is deleted in the folder given; the registry lookup module is started with "x, y" and the type.
    <Fact>
    Public Sub DeleteZipAndStartRegistryLookup()
        Dim zip = Path.Combine(Temp, "SIGCAR.ZIP")
        File.WriteAllText(zip, "zip")
        ' FCDELDIR returns 0 and the zip file must be gone.
        Assert.Equal(0S, CShort(Vals(Cad.FCDELDIR(Rb(Temp)))(0)))
        Assert.False(File.Exists(zip))

        Dim modulos = Path.Combine(Path.GetDirectoryName(GetType(ClassELTANEX).Assembly.Location), "MODULOS")
        Directory.CreateDirectory(modulos)
        File.Delete(Path.Combine(modulos, "ONR-CONSULTA.exe"))
        ' Without the program in MODULOS beside the assembly, the call reports "ERRO".
        Assert.Equal("ERRO", CStr(Vals(Cad.FCCONSULTAONR(Rb(-46.6, -23.5, "imovel")))(0)))
        File.Copy(Repo("stubs", "programs", "ONR-CONSULTA", "bin", "Debug", "ONR-CONSULTA.exe"), Path.Combine(modulos, "ONR-CONSULTA.exe"), True)
        Dim log = Path.Combine(modulos, "ONR-CONSULTA.log")
        File.Delete(log)
        Assert.Equal("OK", CStr(Vals(Cad.FCCONSULTAONR(Rb(-46.6, -23.5, "imovel")))(0)))
        ' The started program writes its log on its own schedule, so the test waits up to about 10
        ' s for the file.
        For i = 1 To 100
            If File.Exists(log) Then Exit For
            Thread.Sleep(100)
        Next
        ' The log holds x and y to six decimals, separated by ", ", then a tab and the type in
        ' upper case.
        Assert.Equal("-46.600000, -23.500000" & vbTab & "IMOVEL", File.ReadAllText(log).TrimEnd())
    End Sub
End Class
