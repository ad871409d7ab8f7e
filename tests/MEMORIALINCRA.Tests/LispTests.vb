' The Lisp functions of ClassMEMORIALINCRA that start programs, convert files,
' open the map, fill an .ods sheet and read GNSS raw files.
Imports System.IO.Compression
Imports System.Text
Imports System.Xml.Linq

Public Class LispTests

    ' The template functions and XHEADERWRITER start their program with the arguments the Lisp side
    ' gives and return 1; a program that is not there returns 0.
    <Fact>
    Public Sub TemplateFunctionsStartTheirPrograms()
        Dim drv = TempDir()
        CopyProgram(drv, "MEMORIAL-MODELO.exe")
        CopyProgram(drv, "5MEMORIAL-MODELO-DOC.EXE")
        Dim c As New ClassMEMORIALINCRA()
        Assert.Equal(New Object() {1}, Values(c.FCMEMODELOUSU(Args(drv, "/modelos/memorial sigef.docx"))))
        Assert.Equal({"SIGEF" & vbTab & "/modelos/memorial sigef.docx" & vbTab & "DOC"}, Logged(drv, "MEMORIAL-MODELO"))
        Assert.Equal(New Object() {1}, Values(c.FCMEMOMODELOI(Args(drv, "/m/memorial.doc", "/m/dados.xls"))))
        Assert.Equal({"/m/memorial.doc" & vbTab & "/m/dados.xls"}, Logged(drv, "5MEMORIAL-MODELO-DOC"))
        Assert.Equal(New Object() {0}, Values(c.FCMEMODELODOCXRTF(Args(drv, "/m/a.docx", "/m/a.rtf"))))
        ' XHEADERWRITER starts D:\PERFIS2000QMDXLS\HEADERWRITER.EXE (/PERFIS2000QMDXLS under MONO_IOMAP=all) and returns 1.
        Dim hw = "/PERFIS2000QMDXLS"
        If Directory.Exists(hw) Then Directory.Delete(hw, True)
        CopyProgram(hw, "HEADERWRITER.EXE")
        Dialogs.Start()
        Try
            Assert.Equal(New Object() {1}, Values(c.XHEADERWRITER(Args())))
            Assert.Equal({String.Join(vbTab, "RELATO_LISTAS.XLSX", "AAA", "BBB", "CCC", "1")}, Logged(hw, "HEADERWRITER"))
        Finally
            Directory.Delete(hw, True)
        End Try
    End Sub

    ' FCMEMOXML writes the rows of a spreadsheet-XML file to a .csv of the same name (trailing
    ' empty cells dropped, a cell with a comma quoted).
    <Fact>
    Public Sub XmlSpreadsheetToCsv()
        Dim dir = TempDir()
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim row = Function(cells As String()) New XElement(ss + "Row", cells.Select(Function(v) New XElement(ss + "Cell", New XElement(ss + "Data", v))))
        Dim doc As New XDocument(New XElement(ss + "Workbook",
            New XElement(ss + "DocumentProperties"), New XElement(ss + "OfficeDocumentSettings"), New XElement(ss + "ExcelWorkbook"), New XElement(ss + "Styles"),
            New XElement(ss + "Worksheet", New XElement(ss + "Table", New XElement(ss + "Column"),
                row({"PONTO", "E", "N", ""}), row({"M-0001", "500000.00", "7000000.00", ""}), row({"M-0002", "Rua A, 10"})))))
        doc.Save(Path.Combine(dir, "pontos.xml"))
        Assert.Equal(New Object() {1}, Values(New ClassMEMORIALINCRA().FCMEMOMOXML(Args(Path.Combine(dir, "pontos.xml")))))
        Assert.Equal({"PONTO,E,N", "M-0001,500000.00,7000000.00", "M-0002,""Rua A, 10"""}, File.ReadAllLines(Path.Combine(dir, "pontos.csv")))
    End Sub

    ' FCMEMOUMAP opens the map in the browser with a marker at the point given.
    <Fact>
    Public Sub MapOpensAtPoint()
        Dim log = Path.Combine(TempDir(), "browser.log")
        Environment.SetEnvironmentVariable("BROWSER_LOG", log)
        Environment.SetEnvironmentVariable("PATH", Path.Combine(RepoRoot(), "stubs", "browser") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        ShellStandIn.ShellOpen.Install()
        Assert.Equal(New Object() {1}, Values(New ClassMEMORIALINCRA().FCMEMOMOUMAP(Args("-50.123", "-27.456"))))
        WaitUntil(Function() File.Exists(log), "browser started")
        Dim url = File.ReadAllText(log).Trim()
        Assert.StartsWith("https://mapas-a.example/apps/Embed/index.html?webmap=", url)
        Assert.Contains("&marker=-50.123;-27.456;", url)
    End Sub

    ' FCODSVB fills the header cells of the first sheet and the vertex rows (from row 12) of the
    ' sheet named in the text file, and stores the .ods. A vertex line short of fields throws, and
    ' the next call still opens its text file.
    <Fact>
    Public Sub OdsSheetFilledAndReadBack()
        Dim dir = TempDir()
        Dim ods = Path.Combine(dir, "planilha.ods"), txt = Path.Combine(dir, "vertices.txt")
        Using zip = ZipFile.Open(ods, ZipArchiveMode.Create)
            Using w As New StreamWriter(zip.CreateEntry("mimetype", CompressionLevel.NoCompression).Open())
                w.Write("application/vnd.oasis.opendocument.spreadsheet")
            End Using
            Using s = zip.CreateEntry("content.xml").Open()
                Dim t As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:table:1.0"
                Dim o As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:office:1.0"
                Dim sheet = Function(name As String) New XElement(t + "table", New XAttribute(t + "name", name),
                    New XElement(t + "table-row", New XAttribute(t + "number-rows-repeated", 40),
                        New XElement(t + "table-cell", New XAttribute(t + "number-columns-repeated", 20))))
                Call New XDocument(New XElement(o + "document-content", New XAttribute(XNamespace.Xmlns + "table", t),
                    New XElement(o + "body", New XElement(o + "spreadsheet", sheet("Dados"), sheet("Vertices"))))).Save(s)
            End Using
        End Using
        File.WriteAllLines(txt, {"XX1;NM-Fazenda Alfa;MAT-8765;COM-Lages;UF--SC",
                                 "M-0001;A;B;C;D;E;F;G;H;I;J;L", "M-0002;1;2;3;4;5;6;7;8;9;10;11"})
        OfficeStandIn.ProgIds.Install()
        Dim shortTxt = Path.Combine(dir, "curto.txt")
        File.WriteAllLines(shortTxt, {"XX1;NM-A;MAT-1;COM-B;UF--SC", "M-0001;A;B"})
        Assert.ThrowsAny(Of Exception)(Sub() Call New ClassMEMORIALINCRA().FCODSVB(Args(ods, shortTxt)))
        Assert.Equal(New Object() {1}, Values(New ClassMEMORIALINCRA().FCODSVB(Args(ods, txt))))
        Assert.Equal("Fazenda Alfa", OdsCell(ods, 0, 1, 5))
        Assert.Equal("8765", OdsCell(ods, 0, 1, 9))
        Assert.Equal("Lages", OdsCell(ods, 0, 1, 14))
        Assert.Equal("SC", OdsCell(ods, 0, 1, 16))
        Assert.Equal("M-0001", OdsCell(ods, 1, 0, 11))
        Assert.Equal("L", OdsCell(ods, 1, 11, 11))
        Assert.Equal("11", OdsCell(ods, 1, 11, 12))
        Assert.Equal("", OdsCell(ods, 1, 0, 13))
    End Sub

    ' The text of a cell of an .ods file (sheet, column, row zero-based), reading content.xml.
    Private Shared Function OdsCell(ods As String, sheet As Integer, col As Integer, row As Integer) As String
        Dim t As XNamespace = "urn:oasis:names:tc:opendocument:xmlns:table:1.0"
        Using zip = ZipFile.OpenRead(ods)
            Using s = zip.GetEntry("content.xml").Open()
                Dim table = XDocument.Load(s).Descendants(t + "table").ElementAt(sheet)
                Dim expand = Function(items As IEnumerable(Of XElement), rep As XName) items.SelectMany(Function(e) Enumerable.Repeat(e, If(CType(e.Attribute(rep), Integer?), 1)))
                Dim r = expand(table.Elements(t + "table-row"), t + "number-rows-repeated").ElementAt(row)
                Return expand(r.Elements(t + "table-cell"), t + "number-columns-repeated").ElementAt(col).Value
            End Using
        End Using
    End Function

    ' A Hi-Target raw file is checked (serial, product, base) and its position records read
    ' (big-endian radians to degrees, the base named BASE, the others numbered); a file without the
    ' GPS signature is refused.
    <Fact>
    Public Sub GnssRawFileCheckedAndRead()
        Dim dir = TempDir()
        Dim raw = Path.Combine(dir, "rover.raw"), bad = Path.Combine(dir, "bad.raw")
        Dim bytes As New List(Of Byte)(Encoding.ASCII.GetBytes("GPS" & vbNullChar & "set_base" & vbNullChar))
        bytes.AddRange(Hsd(-27.1, -51.2, 812.5))
        bytes.AddRange(Encoding.ASCII.GetBytes("Hi-Target:SN1234" & vbNullChar & "B0V90" & vbNullChar & "lote" & vbNullChar))
        bytes.AddRange(Hsd(-27.2, -51.3, 799.25))
        bytes.AddRange(Hsd(48.8, 2.3, 35.0))
        File.WriteAllBytes(raw, bytes.ToArray())
        File.WriteAllBytes(bad, Encoding.ASCII.GetBytes("XYZ" & vbNullChar & "HSD"))
        Dim c As New ClassMEMORIALINCRA()
        Assert.Equal("OK|Hi-Target:SN1234|B0V90|Base+Rover", c.VALNERORAWCHECK(Args(raw)))
        Assert.StartsWith("ERRO:Assinatura invalida", CStr(c.VALNERORAWCHECK(Args(bad))))
        Dim v = Values(c.VALNERORAWREAD(Args(raw)))
        Assert.Equal(16, v.Length)
        Assert.Equal({"BASE", "BASE", "PT01", "lote"}, {CStr(v(2)), CStr(v(6)), CStr(v(9)), CStr(v(13))})
        Assert.Equal(-27.1, CDbl(v(3)), 9)
        Assert.Equal(-51.2, CDbl(v(4)), 9)
        Assert.Equal(812.5, CDbl(v(5)), 9)
        Assert.Equal(-51.3, CDbl(v(11)), 9)
    End Sub

    ' A position record: "HSD", 10 bytes, then latitude, longitude (radians) and height as big-endian doubles.
    Private Shared Function Hsd(lat As Double, lon As Double, h As Double) As Byte()
        Dim b As New List(Of Byte)(Encoding.ASCII.GetBytes("HSD"))
        b.AddRange(New Byte(9) {})
        For Each d In {lat * Math.PI / 180, lon * Math.PI / 180, h}
            b.AddRange(BitConverter.GetBytes(d).Reverse())
        Next
        Return b.ToArray()
    End Function

    Private Shared Function RepoRoot() As String
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "browser"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return root
    End Function
End Class
