' CONFRO2000SIG (GstarCAD): each job through ClassCONFRO as the host calls it.
Imports System.IO
Imports Xunit
Imports GDB = Gssoft.Gscad.DatabaseServices
Imports GGeo = Gssoft.Gscad.Geometry

Public Class SigTests
    Private ReadOnly Cad As New CONFRO2000SIG.ClassCONFRO()

    Public Sub New()
        Host.Ready()
    End Sub

    Private Shared Function G(ParamArray values() As Object) As GDB.ResultBuffer
        ' This builds a GstarCAD ResultBuffer through the same Lisp.Args the AutoCAD tests use.
        Return Lisp.Args(Of GDB.ResultBuffer, GDB.TypedValue)(Function(c, v) New GDB.TypedValue(c, v), values)
    End Function

    <Fact>
    Public Sub Menu_ButtonWritesItsCode()
        Host.ClearVxTipo("CONFRO2000SIG")
        ' The clicker must start before NewCmd1, which blocks in the menu form until BTCONFRO31
        ' closes it.
        Dim clicker = Host.ClickWhenShown("FRMCONFRO", "BTCONFRO31")
        Cad.NewCmd1()
        clicker.Join(5000)
        Assert.Equal(31, Host.VxTipo("CONFRO2000SIG"))
    End Sub

    <Fact>
    Public Sub TokenMap_OpensTheReturnedUrl_OrReturns1WhenRefused()
        Dim ok = Lisp.Tree(Cad.FCCONFROUMAPX(G("123.456.789-09", "-18.7562", "-44.4310")))
        ' On success the first list starts with 0, and the opened URL carries the token followed
        ' by the point.
        Assert.Equal(0, CInt(DirectCast(ok(0), List(Of Object))(0)))
        Dim url As String = Host.Opened().Last()
        Assert.StartsWith("https://api.example/mapa?token=", url)
        Assert.EndsWith("&lat=-18.7562&lon=-44.4310", url)

        ' An empty CPF is refused: the result is 1, and an "ERRO WEB:" message is shown.
        Dim refused = Lisp.Tree(Cad.FCCONFROUMAPX(G("", "-18.7562", "-44.4310")))
        Assert.Equal(1, CInt(DirectCast(refused(0), List(Of Object))(0)))
        Assert.Contains(Dialogs.Seen.ToList(), Function(t) t.StartsWith("ERRO WEB:"))

        ' A reply without a url opens nothing and gives 1.
        Dim before As Integer = Host.Opened().Length
        ' The flag is reset in Finally so that a failing assert cannot leave the token hosts
        ' answering without a URL.
        Host.TokenReplyWithoutUrl = True
        Try
            Dim none = Lisp.Tree(Cad.FCCONFROUMAPX(G("123.456.789-09", "-18.7562", "-44.4310")))
            Assert.Equal(1, CInt(DirectCast(none(0), List(Of Object))(0)))
        Finally
            Host.TokenReplyWithoutUrl = False
        End Try
        Assert.Equal(before, Host.Opened().Length)
    End Sub

    <Fact>
    Public Sub MapOpeners_CopyThePointAndOpenTheRegionsMap()
        ' Region "4" picks this map; each opener also copies "lat,lon" to the clipboard.
        Assert.Equal(1, CInt(Lisp.Tree(Cad.FCCONFROTOPO(G("-18.7562", "-44.4310", "4")))(0)))
        Assert.Equal("-18.7562,-44.4310", Clipboard.GetText())
        Assert.Equal("https://mapa-geral-sudeste-mg.example/", Host.Opened().Last())

        Assert.Equal(1, CInt(Lisp.Tree(Cad.FCCONFROSICARMICROWMS(G("-23.5", "-46.6", "9")))(0)))
        Assert.Equal("https://mapa-sicar-wms.example/", Host.Opened().Last())

        ' This opener takes a Short option instead of a point: option 2 opens the geoserver page,
        ' and option 3 has no map.
        Assert.Equal(1, CInt(Lisp.Tree(Cad.FCCONFROGEOSERVER(G(CShort(2))))(0)))
        Assert.StartsWith("https://geoserver.car.gov.br/geoserver/web/", Host.Opened().Last())

        Assert.Equal(1, CInt(Lisp.Tree(Cad.FCCONFROUMAP(G("-18.7562", "-44.4310")))(0)))
        ' The UMAP link marks the point with lat;lon in its marker parameter.
        Assert.Contains("&marker=-18.7562;-44.4310;;Ponto%20Indicado;;TOPOCAD2000", Host.Opened().Last())

        ' An option with no map: nothing opens, 0 comes back after the message.
        Dim before As Integer = Host.Opened().Length
        ' Option 3 opens nothing and returns 0, after the "cannot be opened" message.
        Assert.Equal(0, CInt(Lisp.Tree(Cad.FCCONFROGEOSERVER(G(CShort(3))))(0)))
        Assert.Equal(before, Host.Opened().Length)
        Assert.Contains("***MAPA NÃO PODE SER ABERTO***", Dialogs.Seen.ToList())
    End Sub

    <Fact>
    Public Sub Snci_ReturnsTheParcel_ByCodeOrCertificate_AndNilForAnUnknownCode()
        Dim r = Lisp.Tree(Cad.FCCONSULTASNCI(G("950.068.477.494-0")))
        Dim feats = DirectCast(r(0), List(Of Object))
        ' Single asserts that exactly one parcel matched the code.
        Assert.Single(feats)
        Dim f = DirectCast(feats(0), List(Of Object))
        ' The first eight fields are text; field 8 holds the outline as (lat lon) pairs.
        Assert.Equal(New Object() {"FAZENDA BOA VISTA", "950.068.477.494-0", "080102000024-13", "54170.001234/2004-11", "2004-07-15", "152.3471", "SR-06", "MG-CURVELO"}, f.Take(8).ToArray())
        Dim pts = DirectCast(f(8), List(Of Object))
        Assert.Equal(5, pts.Count)
        Assert.Equal(New Object() {-18.7571, -44.4188}, DirectCast(pts(1), List(Of Object)).ToArray())

        ' Not a cod_imovel: the certificate number (second field tried) finds the other parcel.
        Dim byCert = DirectCast(DirectCast(Lisp.Tree(Cad.FCCONSULTASNCI(G("080102000031-07")))(0), List(Of Object))(0), List(Of Object))
        Assert.Equal("SITIO SANTA LUZIA", byCert(0))
        ' That parcel has a hole: its outline is the outer ring alone.
        Assert.Equal(5, DirectCast(byCert(8), List(Of Object)).Count)

        Dim none = Lisp.Tree(Cad.FCCONSULTASNCI(G("999.999.999.999-9")))
        ' An unknown code gives one nil.
        Assert.Equal(New Object() {Nothing}, none.ToArray())
    End Sub

    <Fact>
    Public Sub Sigef_ReturnsEveryParcelOfTheProperty_With3DPoints()
        Dim feats = DirectCast(Lisp.Tree(Cad.FCCONSULTASIGEF(G("950.068.477.494-0")))(0), List(Of Object))
        ' One property code returns all of its parcels, two here.
        Assert.Equal(2, feats.Count)
        Dim a = DirectCast(feats(0), List(Of Object))
        Assert.Equal("FAZENDA BOA VISTA - GLEBA A", a(0))
        Assert.Equal("3f6b2a10-8c4e-4d7a-9b1e-2a5c7d9e0f11", a(2))
        Assert.Equal("3120904", a(8))
        Dim pts = DirectCast(a(10), List(Of Object))
        Assert.Equal(5, pts.Count)
        ' SIGEF points carry altitude as a third value, here 718.0.
        Assert.Equal(New Object() {-18.7566, -44.425, 718.0}, DirectCast(pts(1), List(Of Object)).ToArray())

        Dim byParcel = DirectCast(Lisp.Tree(Cad.FCCONSULTASIGEF(G("9a0c4e21-1b7d-4f3a-8e6c-5d2b1a0f9e33")))(0), List(Of Object))
        Assert.Equal("FAZENDA BOA VISTA - GLEBA B", DirectCast(byParcel.Single(), List(Of Object))(0))
        ' A parcel id also works as the code, giving a single feature; "000" matches nothing and
        ' gives nil.
        Assert.Equal(New Object() {Nothing}, Lisp.Tree(Cad.FCCONSULTASIGEF(G("000"))).ToArray())
    End Sub

    <Fact>
    Public Sub ExportShp_WritesAClockwiseClosedRingAndItsFields()
        Dim dir As String = Host.TempDir()
        ' The upper-case extension shows how the path is normalised: the returned path ends in
        ' lower-case ".shp".
        Dim target As String = Path.Combine(dir, "imovel.SHP")
        ' Counter-clockwise in X/Y, given as Lisp lists and as points (lat lon).
        Dim r = Lisp.Tree(Cad.FCEXPORTASHP(G(target, "NOME" & vbTab & "FAZENDA SÃO JOÃO" & vbTab & "AREA" & vbTab & "152.3471",
            "(", -18.7, -44.4, ")", New GGeo.Point3d(-18.8, -44.4, 0), "(", -18.8, -44.3, 0.0, ")", New GGeo.Point2d(-18.7, -44.3))))
        Assert.Equal(Path.Combine(dir, "imovel.shp"), r(0))
        Dim s = Shape.Read(Path.Combine(dir, "imovel"))
        Assert.Equal(5, s.ShapeType)
        Dim ring = s.Rings.Single()
        Assert.Equal(5, ring.Count)
        Assert.Equal(ring(0), ring(4))
        ' The input ring is counter-clockwise in X/Y; a negative Winding shows it was written
        ' clockwise.
        Assert.True(Shape.Winding(ring) < 0)
        ' Point (lat -18.8, lon -44.3) is stored as x = -44.3, y = -18.8.
        Assert.Contains(ring, Function(p) p(0) = -44.3 AndAlso p(1) = -18.8)
        ' Accented text survives the round trip through the ISO-8859-1 .dbf.
        Assert.Equal("FAZENDA SÃO JOÃO", s.Fields("NOME"))
        Assert.Equal("152.3471", s.Fields("AREA"))
    End Sub

    <Fact>
    Public Sub BadArguments_ReturnTheirErrorText()
        Dim dir As String = Host.TempDir()
        Assert.Equal("ERRO: ARGUMENTOS INSUFICIENTES", Lisp.Tree(Cad.FCEXPORTASHP(G(Path.Combine(dir, "a"), "N" & vbTab & "V")))(0))
        ' A ring of only two points is refused.
        Assert.Equal("ERRO: GEOMETRIA INSUFICIENTE", Lisp.Tree(Cad.FCEXPORTASHP(G(Path.Combine(dir, "a"), "N" & vbTab & "V", "(", 1.0, 2.0, ")", "(", 3.0, 4.0, ")")))(0))
        ' An empty folder shows that neither refusal wrote any file.
        Assert.Empty(Directory.GetFiles(dir))
        ' A code made only of spaces counts as not given.
        Assert.Equal("ERRO: CODIGO NAO INFORMADO", Lisp.Tree(Cad.FCCONSULTASNCI(G(" ")))(0))
    End Sub
End Class
