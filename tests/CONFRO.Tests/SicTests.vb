' CONFRO2000SIC (AutoCAD): each job through ClassCONFRO as the host calls it.
Imports System.IO
Imports System.IO.Compression
Imports Xunit
Imports ADB = Autodesk.AutoCAD.DatabaseServices
Imports AGeo = Autodesk.AutoCAD.Geometry

Public Class SicTests
    ''' <summary>
    ''' xUnit makes a new class instance for each test, so each test gets a fresh ClassCONFRO;
    ''' Host.Ready still does its setup only once.
    ''' </summary>
    Private ReadOnly Cad As New CONFRO2000SIC.ClassCONFRO()

    Public Sub New()
        Host.Ready()
    End Sub

    Private Shared Function A(ParamArray values() As Object) As ADB.ResultBuffer
        ' This builds an AutoCAD ResultBuffer from plain values through the shared Lisp.Args, with
        ' TypedValue as the item type.
        Return Lisp.Args(Of ADB.ResultBuffer, ADB.TypedValue)(Function(c, v) New ADB.TypedValue(c, v), values)
    End Function

    <Fact>
    Public Sub Menu_ButtonWritesItsCode()
        ' VXTIPO is reset to 0 first, so the 7 checked below can only come from this click.
        Host.ClearVxTipo("CONFRO2000SIC")
        ' The clicker must start before NewCmd, because NewCmd blocks in the modal menu until the
        ' button closes it.
        Dim clicker = Host.ClickWhenShown("FRMCONFRO", "Button1")
        Cad.NewCmd()
        ' Join waits up to 5 s for the clicker thread to finish before the registry is read.
        clicker.Join(5000)
        Assert.Equal(7, Host.VxTipo("CONFRO2000SIC"))
    End Sub

    <Fact>
    Public Sub TokenMap_SendsTheStateAndOpensTheReturnedUrl()
        Dim r = Lisp.Tree(Cad.FCUMAPSICAR(A("12.345.678/0001-95", "-18.7562", "-44.4310", "MG")))
        ' On success the result's first list starts with 0, and the browser log's last line is the
        ' opened map URL, token included.
        Assert.Equal(0, CInt(DirectCast(r(0), List(Of Object))(0)))
        Dim url As String = Host.Opened().Last()
        Assert.StartsWith("https://api-mapas.example/mapa?token=", url)
        Assert.EndsWith("&lat=-18.7562&lon=-44.4310&uf=MG", url)

        ' A reply without a url opens nothing and gives 1.
        Dim before As Integer = Host.Opened().Length
        ' The flag is reset in Finally so that later tests get URLs again even if this assert
        ' fails.
        Host.TokenReplyWithoutUrl = True
        Try
            r = Lisp.Tree(Cad.FCUMAPSICAR(A("12.345.678/0001-95", "-18.7562", "-44.4310", "MG")))
            Assert.Equal(1, CInt(DirectCast(r(0), List(Of Object))(0)))
        Finally
            Host.TokenReplyWithoutUrl = False
        End Try
        ' An unchanged count of log lines shows that no browser was started.
        Assert.Equal(before, Host.Opened().Length)
    End Sub

    <Fact>
    Public Sub MapOpeners_AnswerToTheirLispNames()
        Dim dll As String = GetType(CONFRO2000SIC.ClassCONFRO).Assembly.Location
        Dim expected As New Dictionary(Of String, String) From {
            {"FCCONFROSIGEF", "https://mapas-norte.example/"}, {"FCCONFROSICAR", "https://mapas-sicar-nordeste.example/"},
            {"FCCONFROSIGEFWMS", "https://mapas-sigef-sul-wms.example/"}, {"FCCONFROSICARWMS", "https://mapas-sicar-wms.example/"}}
        Dim region As Integer = 0
        For Each e In expected
            ' Each opener runs through HostRunner with the point and a region taken in turn from
            ' "0", "1", "5" and "X"; every one returns 1 and opens its own map.
            Dim r = Lisp.Tree(HostRunner.Program.Run(dll, e.Key, New String() {"s:-18.7562", "s:-44.4310", "s:" & {"0", "1", "5", "X"}(region)}, New String() {}))
            region += 1
            Assert.Equal(1, CInt(r(0)))
            Assert.Equal(e.Value, Host.Opened().Last())
        Next
        ' The clipboard holds "lat,lon" from the last opener that ran.
        Assert.Equal("-18.7562,-44.4310", Clipboard.GetText())
        Assert.Equal(1, CInt(Lisp.Tree(Cad.FCCONFROUMAP(A("-18.7562", "-44.4310")))(0)))
        Assert.StartsWith("https://mapas-arcgis.example/apps/Embed/index.html?webmap=", Host.Opened().Last())
    End Sub

    <Fact>
    Public Sub Sicar_ReturnsTheProperty_NilForAnUnknownCode_ErrorForAnUnknownState()
        ' The first item is the list of features, and Single asserts that exactly one came back.
        Dim feats = DirectCast(Lisp.Tree(Cad.FCCONSULTASICAR(A("MG-3120904-6E1B3A2C9D8F4E7A8B6C5D4E3F2A1B0C")))(0), List(Of Object))
        Dim f = DirectCast(feats.Single(), List(Of Object))
        ' The first eight fields are text, in this order; field 8 is the outline as a list of (lat
        ' lon) pairs.
        Assert.Equal(New Object() {"MG-3120904-6E1B3A2C9D8F4E7A8B6C5D4E3F2A1B0C", "Curvelo", "MG", "152.4120", "5.0803", "IRU", "AT", "Aguardando analise"}, f.Take(8).ToArray())
        Dim pts = DirectCast(f(8), List(Of Object))
        ' Five points make the outline a closed ring of four vertices.
        Assert.Equal(5, pts.Count)
        Assert.Equal(New Object() {-18.768, -44.4195}, DirectCast(pts(2), List(Of Object)).ToArray())
        ' A property of two parts gives the outline of its first part.
        Dim sp = DirectCast(DirectCast(Lisp.Tree(Cad.FCCONSULTASICAR(A("SP-3550308-0F9E8D7C6B5A49382716A5B4C3D2E1F0")))(0), List(Of Object)).Single(), List(Of Object))
        Assert.Equal(5, DirectCast(sp(8), List(Of Object)).Count)

        ' An unknown code of a known state gives one nil, which Tree turns into Nothing.
        Assert.Equal(New Object() {Nothing}, Lisp.Tree(Cad.FCCONSULTASICAR(A("MG-3120904-0000"))).ToArray())
        ' An unknown state gives an error string, not nil.
        Assert.StartsWith("ERRO: FALHA DE CONEXAO", CStr(Lisp.Tree(Cad.FCCONSULTASICAR(A("XX-0000000-1")))(0)))
    End Sub

    <Fact>
    Public Sub ExportShp_WritesAClockwiseClosedRingAndItsFields()
        Dim dir As String = Host.TempDir()
        ' The points come in three shapes (Point3d, a Lisp list and Point2d), all in lat, lon
        ' order; the header text pairs names with values, and TEMA has none.
        Dim r = Lisp.Tree(Cad.FCEXPORTASHP(A(Path.Combine(dir, "car.shp"), "RECIBO" & vbTab & "MG-1" & vbTab & "TEMA",
            New AGeo.Point3d(-18.7, -44.4, 0), "(", -18.8, -44.4, ")", "(", -18.8, -44.3, ")", New AGeo.Point2d(-18.7, -44.3))))
        Assert.Equal(Path.Combine(dir, "car.shp"), r(0))
        Dim s = Shape.Read(Path.Combine(dir, "car"))
        Dim ring = s.Rings.Single()
        ' Four vertices come back as five points, with the first point repeated at the end.
        Assert.Equal(5, ring.Count)
        Assert.Equal(ring(0), ring(4))
        ' A negative Winding means the ring was written clockwise in X/Y.
        Assert.True(Shape.Winding(ring) < 0)
        Assert.Equal("MG-1", s.Fields("RECIBO"))
        ' A field name given without a value is written as empty text.
        Assert.Equal("", s.Fields("TEMA"))
    End Sub

    <Fact>
    Public Sub SicarShp_WritesOnePolygonWithTwoRingsAsGiven()
        Dim dir As String = Host.TempDir()
        ' One outer list holds two rings: the first, of four lists, is open; the second, of
        ' Point2d values, already ends on its start point.
        Dim r = Lisp.Tree(Cad.FCSICARSHP(A(Path.Combine(dir, "imovel"), "RECIBO" & vbTab & "MG-1",
            "(",
                "(", "(", -18.7, -44.4, ")", "(", -18.7, -44.3, ")", "(", -18.8, -44.3, ")", "(", -18.8, -44.4, ")", ")",
                "(", New AGeo.Point2d(-18.72, -44.38), New AGeo.Point2d(-18.78, -44.38), New AGeo.Point2d(-18.78, -44.32), New AGeo.Point2d(-18.72, -44.38), ")",
            ")")))
        Assert.Equal(Path.Combine(dir, "imovel.shp"), r(0))
        Dim s = Shape.Read(Path.Combine(dir, "imovel"))
        Assert.Equal(2, s.Rings.Count)
        ' The coordinates are stored as {lon, lat}; for example, input (-18.7, -44.4) reads back
        ' as {-44.4, -18.7}.
        Assert.Equal({-44.4, -18.7}, s.Rings(0)(0))
        Assert.Equal({-44.3, -18.7}, s.Rings(0)(1))
        ' The open ring gains a closing point and has 5 points.
        Assert.Equal(5, s.Rings(0).Count)
        Assert.Equal(s.Rings(0)(0), s.Rings(0)(4))
        ' The already closed ring keeps its 4 points, so no point is added twice.
        Assert.Equal(4, s.Rings(1).Count)
        Assert.Equal({-44.38, -18.72}, s.Rings(1)(0))
        Assert.Equal("MG-1", s.Fields("RECIBO"))
    End Sub

    <Fact>
    Public Sub SicarZip_ReadsEachThemeAndSkipsTheShapesOfDeletedRows()
        Dim dir As String = Host.TempDir()
        Dim zipPath As String = Path.Combine(dir, "MG-3120904-CAR.zip")
        ' The download is a zip that holds an inner theme zip (AREA_IMOVEL.zip, with .shp and
        ' .dbf) next to a text file.
        File.WriteAllBytes(zipPath, Zip(New Dictionary(Of String, Byte()) From {
            {"AREA_IMOVEL.zip", Zip(New Dictionary(Of String, Byte()) From {{"AREA_IMOVEL.shp", Shp()}, {"AREA_IMOVEL.dbf", Dbf()}})},
            {"LEIA-ME.txt", Text.Encoding.ASCII.GetBytes("x")}}))
        Dim feats = DirectCast(Lisp.Tree(Cad.FCSICARZIP(A(zipPath)))(0), List(Of Object))
        ' Three rows minus the deleted one leave two features.
        Assert.Equal(2, feats.Count)
        Dim first = DirectCast(feats(0), List(Of Object))
        ' The area comes back with four decimals ("10.5" becomes "10.5000"), after the theme's
        ' label and an upper-case, underscored form of it.
        Assert.Equal(New Object() {"AREA_IMOVEL", "Área do Imóvel", "AREA_DO_IMOVEL", "10.5000", "A"}, first.Take(5).ToArray())
        Dim last = DirectCast(feats(1), List(Of Object))
        Assert.Equal(New Object() {"AREA_IMOVEL", "Reserva Legal", "RESERVA_LEGAL", "30.1250", "C"}, last.Take(5).ToArray())
        ' Row C goes with the third shape (the second belongs to the deleted row B).
        Dim rings = DirectCast(last(5), List(Of Object))
        Assert.Equal(New Object() {-20.0, -46.0}, DirectCast(DirectCast(rings(0), List(Of Object))(0), List(Of Object)).ToArray())
        ' The first shape keeps its two rings apart.
        Assert.Equal(2, DirectCast(first(5), List(Of Object)).Count)
    End Sub

    <Fact>
    Public Sub BadArguments_ReturnTheirErrorText()
        Dim dir As String = Host.TempDir()
        ' Each bad input gets its own error text back instead of an exception.
        Assert.Equal("ERRO: ARQUIVO NAO ENCONTRADO", Lisp.Tree(Cad.FCSICARZIP(A(Path.Combine(dir, "nada.zip"))))(0))
        File.WriteAllText(Path.Combine(dir, "vazio.zip"), "not a zip")
        Assert.Equal("ERRO: NENHUMA FEICAO ENCONTRADA NO ZIP", Lisp.Tree(Cad.FCSICARZIP(A(Path.Combine(dir, "vazio.zip"))))(0))
        ' Names and values with no geometry give "ARGUMENTOS INSUFICIENTES"; a ring of only two
        ' points gives "GEOMETRIA INSUFICIENTE".
        Assert.Equal("ERRO: ARGUMENTOS INSUFICIENTES", Lisp.Tree(Cad.FCSICARSHP(A(Path.Combine(dir, "a"), "N" & vbTab & "V")))(0))
        Assert.Equal("ERRO: GEOMETRIA INSUFICIENTE", Lisp.Tree(Cad.FCSICARSHP(A(Path.Combine(dir, "a"), "N", "(", "(", "(", 1.0, 2.0, ")", "(", 3.0, 4.0, ")", ")", ")")))(0))
        Assert.Equal("ERRO: CAMINHO NAO INFORMADO", Lisp.Tree(Cad.FCEXPORTASHP(A("", "N", "(", 1.0, 2.0, ")", "(", 3.0, 4.0, ")", "(", 5.0, 1.0, ")")))(0))
        ' A folder that does not exist is an IO error, answered as text too.
        Assert.StartsWith("ERRO: ", CStr(Lisp.Tree(Cad.FCEXPORTASHP(A(Path.Combine(dir, "falta", "x.shp"), "N", "(", 1.0, 2.0, ")", "(", 3.0, 4.0, ")", "(", 5.0, 1.0, ")")))(0)))
        ' An empty code is refused before any request is made.
        Assert.Equal("ERRO: CODIGO NAO INFORMADO", Lisp.Tree(Cad.FCCONSULTASICAR(A("")))(0))
    End Sub

    ' ---- a CAR download as the test makes it: shapes in X/Y, three rows, the second deleted ----

    Private Shared Function Zip(entries As Dictionary(Of String, Byte())) As Byte()
        Using ms As New MemoryStream()
            ' leaveOpen True keeps ms usable; ToArray runs only after the archive is disposed,
            ' because the zip's central directory is written on dispose.
            Using z As New ZipArchive(ms, ZipArchiveMode.Create, True)
                For Each e In entries
                    Using s = z.CreateEntry(e.Key).Open()
                        s.Write(e.Value, 0, e.Value.Length)
                    End Using
                Next
            End Using
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Function Shp() As Byte()
        ' Each shape is a list of parts, each part flat x, y pairs.
        Dim shapes As Double()()() = {
            New Double()() {New Double() {-44.4, -18.7, -44.3, -18.7, -44.3, -18.8, -44.4, -18.7}, New Double() {-44.38, -18.72, -44.32, -18.78, -44.38, -18.78, -44.38, -18.72}},
            New Double()() {New Double() {-45.0, -19.0, -44.9, -19.0, -44.9, -19.1, -45.0, -19.0}},
            New Double()() {New Double() {-46.0, -20.0, -45.9, -20.0, -45.9, -20.1, -46.0, -20.0}}}
        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            ' The 100-byte header is left all zero.
            w.Write(New Byte(99) {})
            For i As Integer = 0 To shapes.Length - 1
                Dim parts = shapes(i)
                ' n is the shape's total number of points; each part stores flat x, y pairs, so a
                ' part of 8 values has 4 points.
                Dim n As Integer = parts.Sum(Function(p) p.Length \ 2)
                ' Record number and content length are big-endian, and the length is in 16-bit
                ' words: the first shape has 2 parts and 8 points, so 44 + 8 + 128 = 180 bytes =
                ' 90.
                BE(w, i + 1) : BE(w, (44 + 4 * parts.Length + 16 * n) \ 2)
                ' After type 5 come the 32 zero bytes of the bounding box, then the part and point
                ' counts.
                w.Write(5) : w.Write(New Byte(31) {}) : w.Write(parts.Length) : w.Write(n)
                Dim start As Integer = 0
                For Each p In parts
                    ' Each part's start is the running point index: 0 and then 4 for the two-part
                    ' first shape.
                    w.Write(start) : start += p.Length \ 2
                Next
                For Each p In parts
                    For Each v In p
                        w.Write(v)
                    Next
                Next
            Next
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Sub BE(w As BinaryWriter, v As Integer)
        ' BitConverter's bytes are reversed, so on a little-endian machine the integer is written
        ' big-endian.
        w.Write(BitConverter.GetBytes(v).Reverse().ToArray())
    End Sub

    Private Shared Function Dbf() As Byte()
        Dim fields = {("TEMA", 20), ("AREA", 10), ("RECIBO", 10)}
        ' The rows hold the deletion flag and then the values; "*" marks row B as deleted, so the
        ' reader must skip the second shape too.
        Dim rows = {(" ", {"Área do Imóvel", "10.5", "A"}), ("*", {"Área do Imóvel", "20.25", "B"}), (" ", {"Reserva Legal", "30.125", "C"})}
        Dim utf8 = Text.Encoding.UTF8
        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            ' The record count follows the version byte and three date bytes.
            w.Write(CByte(3)) : w.Write(New Byte() {124, 1, 1}) : w.Write(rows.Length)
            ' Header length is 32 + 3 x 32 + 1 = 129 bytes (ending with the terminator), and
            ' record length is 1 + 20 + 10 + 10 = 41 (the flag plus the widths).
            w.Write(CShort(32 + 32 * fields.Length + 1)) : w.Write(CShort(1 + fields.Sum(Function(f) f.Item2)))
            w.Write(New Byte(19) {})
            For Each f In fields
                ' Each 32-byte descriptor holds an 11-byte NUL-padded name, type C, 4 zero bytes,
                ' a width byte and 15 zero bytes.
                w.Write(Text.Encoding.ASCII.GetBytes(f.Item1.PadRight(11, ChrW(0)))) : w.Write(CByte(AscW("C"c))) : w.Write(0) : w.Write(CByte(f.Item2)) : w.Write(New Byte(14) {})
            Next
            w.Write(CByte(13))
            For Each r In rows
                w.Write(CByte(AscW(r.Item1)))
                For j As Integer = 0 To fields.Length - 1
                    Dim b() As Byte = utf8.GetBytes(r.Item2(j))
                    ' Each value is UTF-8 padded with spaces to its field width; for example,
                    ' "Área do Imóvel" is 14 characters but 16 bytes, so it gets 4 spaces in its
                    ' 20-byte field.
                    w.Write(b) : w.Write(Enumerable.Repeat(CByte(32), fields(j).Item2 - b.Length).ToArray())
                Next
            Next
            ' Byte 26 closes the table after the last row.
            w.Write(CByte(26))
            Return ms.ToArray()
        End Using
    End Function
End Class
